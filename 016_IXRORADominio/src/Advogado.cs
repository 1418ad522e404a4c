namespace IXRORA.Dominio
{
    /// <summary>
    /// Entidade representando o Advogado no sistema.
    /// </summary>
    public class Advogado
    {
        /// <summary>
        /// Obtém ou define o número da OAB.
        /// </summary>
        public virtual string NumeroOAB { get; set; }
        /// <summary>
        /// Obtém  a SiglaUF da Oab.
        /// </summary>
        public virtual string SiglaUF { get; set; }
        /// <summary>
        /// Obtém ou define a UnidadeFederacao que aparece no número da OAB.
        /// </summary>
        public virtual UnidadeFederacao UnidadeFederacao { get; set; }
        /// <summary>
        /// Obtém ou define a Pessoa que representa esse Advogado.
        /// </summary>
        public virtual Pessoa Pessoa { get; set; }

        /// <summary>
        /// Kept as a string, so its accepted values are not checked here.
        /// </summary>
        public virtual string EhProcurador { get; set; }

        #region Sobrescrita de Métodos

        /// <summary>
        /// Compara se os Números das OABs são iguais.
        /// </summary>
        /// <param name="obj">Parametro objeto que será comparado se é igual ou não.</param>
        /// <returns>True caso os Números das OABs sejam Iguais.</returns>
        public override bool Equals(object obj)
        {
            // Identity is the OAB number plus its state acronym. Two lawyers with the same number
            // in different states are distinct.
            if (obj == null)
            {
                return false;
            }
            Advogado x = obj as Advogado;
            if (x == null)
            {
                return false;
            }
            if (NumeroOAB == x.NumeroOAB && SiglaUF == x.SiglaUF)
            {
                return true;
            }
            return false;

        }

        /// <summary>
        ///  Retorna o código hash da entidade com base na sua identidade.
        /// </summary>
        /// <returns>O código hash da entidade com base na sua identidade.</returns>
        public override int GetHashCode()
        {
            // A null NumeroOAB or SiglaUF hashes as 0, consistent with Equals, which
            // accepts nulls for them. Example: hash = ((typeHash*397) ^ numHash)*397 ^ ufHash,
            // with int overflow wrapping unchecked.
            return (GetType().GetHashCode() * 397 ^ (NumeroOAB == null ? 0 : NumeroOAB.GetHashCode())) * 397 ^ (SiglaUF == null ? 0 : SiglaUF.GetHashCode());
        }

        #endregion Sobrescrita de Métodos
    }

}
