/*
 * Tracks installer executables and the date last recorded for each, persisted as XML at
 * Util.Instaladores. The constructor seeds two fixed names with DateTime.MinValue. Carregar
 * overlays the dates read from the file onto those entries and adds any other names it finds.
 * Salvar writes the whole dictionary back through ArquivoXml. Dictionary keys are upper-case
 * names, and both the seeding and the loading keep that rule.
 */
using System;
using System.Collections.Generic;
using System.Xml.Linq;

namespace Torravo.Susinc
{
    /// <summary>
    /// Arquivos de instalação
    /// </summary>
    public class Instaladores
    {
        private const string SUREINST_EXE = "SUREINST.EXE";
        private const string COMPONENTES_EXE = "COMPONENTES.EXE";

        /// <summary>
        /// Cria a lista de instaladores conhecidos
        /// </summary>
        public Instaladores()
        {
            // MinValue marks an installer with no recorded date. Program.Forca resets every entry
            // back to this value.
            _instaladores.Add(SUREINST_EXE, new Instalador(SUREINST_EXE, DateTime.MinValue));
            _instaladores.Add(COMPONENTES_EXE, new Instalador(COMPONENTES_EXE, DateTime.MinValue));
        }

        /// <summary>
        /// Lista de instaladores conhecidos
        /// </summary>
        public Dictionary<string, Instalador> Lista
        {
            get { return _instaladores; }
        }
        /// <summary>
        /// Keyed by the upper-case file name. Carregar upper-cases names from the file before
        /// matching them here.
        /// </summary>
        private readonly Dictionary<string, Instalador> _instaladores = new Dictionary<string, Instalador>();

        /// <summary>
        /// Salva as informações dos instaladores
        /// </summary>
        public void Salvar()
        {
            var arquivo = new ArquivoXml();
            // Each assignment moves the cursor one level down, producing Instaladores > Arquivos.
            // Every Instalador below is appended under Arquivos, and its Nome and Data go under
            // the returned node.
            arquivo.Atual = arquivo.Adicionar("Instaladores");
            arquivo.Atual = arquivo.Adicionar("Arquivos");
            foreach (var instalador in _instaladores)
            {
                var node = arquivo.Adicionar("Instalador");
                arquivo.Adicionar(node, "Nome", instalador.Value.Nome);
                // Writes seven fractional digits plus the UTC offset so that DateTime.Parse in
                // Carregar can read the value back.
                arquivo.Adicionar(node, "Data", instalador.Value.Data.ToString("yyyy-MM-ddTHH:mm:ss.fffffffzzzzzz"));
            }
            arquivo.Salvar(Util.Instaladores);
        }

        /// <summary>
        /// Carrega a lista de instaladores
        /// </summary>
        /// <returns>Instâncias dos instaladores</returns>
        public static Instaladores Carregar()
        {
            var instaladores = new Instaladores();
            if (System.IO.File.Exists(Util.Instaladores))
            {
                var lista = instaladores.Lista;
                XElement raiz;
                // With a null resolver, the reader does not fetch external resources referenced by
                // the file.
                var settings = new System.Xml.XmlReaderSettings { XmlResolver = null };
                using (var reader = System.Xml.XmlReader.Create(Util.Instaladores, settings))
                {
                    raiz = XElement.Load(reader);
                }
                // Reads the same Instaladores/Arquivos/Instalador path that Salvar writes.
                var elems = raiz.Elements("Arquivos").Elements("Instalador");
                foreach (var elem in elems)
                {
                    var nome = elem.Element("Nome").Value;
                    var data = DateTime.Parse(elem.Element("Data").Value);
                    Instalador instalador;
                    // Lookup is by upper-cased name, so "sureinst.exe" in the file updates the
                    // seeded SUREINST.EXE entry instead of adding a second one. Unknown names are
                    // added under their upper-case key but keep their original spelling in Nome.
                    if (!lista.TryGetValue(nome.ToUpper(), out instalador))
                    {
                        instalador = new Instalador(nome, data);
                        lista.Add(nome.ToUpper(), instalador);
                    }
                    // For a seeded entry this replaces MinValue with the stored date. For a newly
                    // added one it reassigns the same date.
                    instalador.Data = data;
                }
            }
            return instaladores;
        }
    }

    public class Instalador
    {
        public string Nome { get; set; }
        public DateTime Data { get; set; }

        /// <summary>
        /// Only XmlSerializer honours this attribute. Salvar writes Nome and Data by hand, so
        /// Caminho is not persisted in either case.
        /// </summary>
        [System.Xml.Serialization.XmlIgnore]
        public string Caminho { get; set; }

        public Instalador()
        {
        }

        public Instalador(string nome, DateTime data)
        {
            Nome = nome;
            Data = data;
        }
    }
}
