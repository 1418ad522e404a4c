/*
 * Reversibly encodes text by XOR-ing each character with one value folded from the key's
 * characters, and writes each result as a zero-padded three-digit decimal group; decoding splits
 * the groups and XORs back with the same key.
 */
using System;
using System.Linq;
using System.Text;

namespace Torravo.DevReport.Executor
{
    class Criptografia
    {
        public static string Criptografar(string origem, string chave)
        {
            if (String.IsNullOrEmpty(origem))
            {
                return "";
            }
            
            // Key "AB" folds to 65 ^ 66 = 3.
            long num = 0;
            // CALCULAR O XOR BASEADO NOS CARACTERES DA CHAVE
            foreach (char atual in chave)
            {
                num ^= atual;
            }

            StringBuilder ret = new StringBuilder();
            // With value 3, 'a' (97) becomes "098".
            foreach (char atual in origem)
            {
                // FORMATA O NUMERO EM TRES DIGITOS
                ret.AppendFormat("{0:000}", num ^ atual);
            }
            
            return ret.ToString();
        }

        public static string Descriptografar(string origem, string chave)
        {
            if (String.IsNullOrEmpty(origem))
            {
                return "";
            }

            // Lengths not divisible by three can't form whole groups.
            if (origem.Length % 3 != 0)
            {
                return "";
            }

            long num = 0;
            // CALCULAR O XOR BASEADO NOS CARACTERES DA CHAVE
            foreach (char atual in chave)
            {
                num ^= atual;
            }

            StringBuilder ret = new StringBuilder();

            for (int i = 0; i < origem.Length; i = i + 3)
            {
                // XOR with the same value restores the character, since x ^ k ^ k = x.
                ret.Append((char)(num ^ Convert.ToInt32(origem.Substring(i, 3))));
            }
            
            return ret.ToString();
        }
    }
}
