using System;
using Torravo.DevReport.Manager;

namespace Torravo.DevReport.Manager
{
  public class Category
  {
    /// <summary>
    /// Id -1 marks a category not yet stored in the database, and the creation date is taken from
    /// the current clock.
    /// </summary>
    public Category(string name) :
      this(-1, name, DateTime.Now)
    {

    }

    public Category(long id, string name) :
      this(id, name, DateTime.Now)
    {
    }

    public Category(long id, string name, DateTime creationDate)
    {
      // Every constructor funnels here, so a name with invalid filename characters is rejected
      // before any field is set.
      if (Util.NotFilenameCharValid(name))
      {
        throw new Exception("Nome da categoria contem caracteres inválidos.");
      }

      Id = id;
      Name = name;
      CreationDate = creationDate;
    }


    /// <summary>
    /// Nome da Categoria a que este relatório pertence
    /// </summary>
    public string Name { get; set; }


    /// <summary>
    /// Identificador da categoria no banco de dados. 
    /// É a chave primária da tabela que guarda os dados das categorias.
    /// </summary>
    public long Id { get; set; }
    public DateTime CreationDate { get; private set; }

    /// <summary>
    /// Returns only the name, so lists and combo boxes display the category by name.
    /// </summary>
    public override string ToString()
    {
      return Name;
    }
  }
}
