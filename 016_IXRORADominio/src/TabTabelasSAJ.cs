/*
 * These SAJ reference tables form a tree: a Foro lists Competencia entries, each Competencia lists
 * Classe entries, and each Classe lists AssuntoSAJ entries. The Adicionar methods create these
 * lists on demand and skip any child whose Codigo is already present, so loading the same data
 * again adds nothing. FaseIntegracao is a fixed set of two phase values with descriptions.
 */
using System.Collections.Generic;
using System.Linq;
using Foundation.Core;
using Foundation.Core.DataType;

namespace IXRORA.Dominio
{
    public class AssuntoSAJ : EntityBase
    {
        public virtual int Codigo { get; set; }
        public virtual string Nome { get; set; }
        public virtual int CodigoAssuntoPaiNacional { get; set; }
    }

    public class Classe : EntityBase
    {
        public virtual int Codigo { get; set; }
        public virtual string Nome { get; set; }
        public virtual IList<AssuntoSAJ> Assuntos { get; set; }

        public virtual void AdicionarAssunto(AssuntoSAJ assuntoSaj)
        {
            // Assuntos may be null until the first add, so it is created here. A null assuntoSaj
            // would throw when its Codigo is read.
            if (Assuntos == null)
                Assuntos = new List<AssuntoSAJ>();

            // Duplicates are judged by Codigo only. Adding codes 5, 8, 5 keeps two entries, and
            // the second 5 is dropped even if its Nome differs.
            if (!Assuntos.Any(x => x.Codigo == assuntoSaj.Codigo))
                Assuntos.Add(assuntoSaj);
        }
    }

    public class Competencia : EntityBase
    {
        public virtual int Codigo { get; set; }
        public virtual string Nome { get; set; }
        public virtual IList<Foro> Foros { get; set; }
        public virtual IList<Classe> Classes { get; set; }

        public virtual void AdicionarClasse(Classe classe)
        {
            if (Classes == null)
                Classes = new List<Classe>();

            // Same rule for classes: the first Classe with a given Codigo stays.
            if (!Classes.Any(x => x.Codigo == classe.Codigo))
                Classes.Add(classe);
        }
    }

    public class FaseIntegracao: ExtendableEnum<int>
    {
        /// <summary>
        /// Two instances exist, with values 1 and 2. The protected constructor allows new instances
        /// only inside this class or a derived one.
        /// </summary>
        public static readonly FaseIntegracao PeticionamentoInicial = new FaseIntegracao(1, "Pet. Inicial");
        public static readonly FaseIntegracao PeticionamentoIntermediario = new FaseIntegracao(2, "Pet. Intermediária");

        public string Descricao { get; private set; }

        protected FaseIntegracao(int valor, string descricao) : base(valor)
        {
            Descricao = descricao;
        }
    }

    public class Foro : EntityBase
    {
        public virtual int Codigo { get; set; }
        public virtual string Nome { get; set; }
        public virtual IList<Competencia> Competencias { get; set; }

        public virtual void AdicionarCompetencia(Competencia competencia)
        {
            if (Competencias == null)
                Competencias = new List<Competencia>();

            // Competencias is created on first use and deduplicated by Codigo, as in Classe and
            // Competencia.
            if (!Competencias.Any(x => x.Codigo == competencia.Codigo))
                Competencias.Add(competencia);
        }

    }
}
