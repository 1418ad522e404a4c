using System;
using System.Text;

namespace Torravo.Susinc
{
    class Criptografia
    {
        /// <summary>
        /// Criptografa uma string utilizando uma chave conhecida
        /// </summary>
        /// <param name="origem">String a ser criptografada</param>
        /// <param name="chave">Chave de criptografia</param>
        /// <returns>String criptografada</returns>
        public static string Criptografar(string origem, string chave)
        {
            if (string.IsNullOrEmpty(origem))
                return "";
            int chaveCrypt = 0;
            foreach (char letraChave in chave)
            {
                chaveCrypt ^= letraChave;
            }
            StringBuilder sb = new StringBuilder();
            foreach (char letraTxt in origem)
            {
                sb.Append(String.Format("{0:000}", chaveCrypt ^ letraTxt));
            }
            return sb.ToString();
        }


        /// <summary>
        /// Descriptografa uma string utilizando uma chave conhecida
        /// </summary>
        /// <param name="origem">String criptografada</param>
        /// <param name="chave">Chave de descriptografia</param>
        /// <returns>String descriptografada</returns>
        public static string Descriptografar(string origem, string chave)
        {
            if (string.IsNullOrEmpty(origem))
                return "";
            if (origem.Length % 3 != 0)
                return "";
            int chaveCrypt = 0;

            foreach (char letraChave in chave)
            {
                chaveCrypt ^= letraChave;
            }

            StringBuilder sb = new StringBuilder();

            for (int i = 0; i < origem.Length; i += 3)
            {
                sb.Append((char)(chaveCrypt ^ Convert.ToInt32(origem.Substring(i, 3))));
            }
            return sb.ToString();
        }
    }
}
