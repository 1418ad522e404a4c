/*
 * Reversible character XOR scheme for stored passwords: ChaveCrypt folds the key into one number,
 * and Criptografar and Descriptografar apply that number to each character with a fixed
 * three-digit decimal encoding. DescriptografarConnectionString finds the Password entry of a
 * connection string and decrypts it with the user name as the key.
 */
using System;
using System.Text;

namespace Foundation.Core.Security
{
    /// <summary>
    /// The TORRAVO password scheme (as in 001_TorravoSusinc's Criptografia): each character is XORed
    /// with the XOR of all the key's characters and written as three decimal digits.
    /// </summary>
    public static class CriptografiaTORRAVO
    {
        public static string Criptografar(string texto, string chave)
        {
            if (string.IsNullOrEmpty(texto))
                return "";

            // Example: key "ab" folds to 97 ^ 98 = 3, so "A" (65) becomes 65 ^ 3 = 66, written as
            // "066".
            int chaveCrypt = ChaveCrypt(chave);
            var sb = new StringBuilder();
            foreach (char letra in texto)
            {
                // Pads each code to three digits, the width Descriptografar reads back; that
                // pairing holds while each XOR result stays under 1000.
                sb.Append(string.Format("{0:000}", chaveCrypt ^ letra));
            }
            return sb.ToString();
        }

        public static string Descriptografar(string texto, string chave)
        {
            // A length that is not a multiple of three gives an empty result, not a partial one.
            if (string.IsNullOrEmpty(texto) || texto.Length % 3 != 0)
                return "";

            int chaveCrypt = ChaveCrypt(chave);
            var sb = new StringBuilder();
            for (int i = 0; i < texto.Length; i += 3)
            {
                sb.Append((char)(chaveCrypt ^ Convert.ToInt32(texto.Substring(i, 3))));
            }
            return sb.ToString();
        }

        /// <summary>
        /// The connection string with its Password decrypted, the User Id being the key (the installer
        /// writes it encrypted so). The other parts stay as they are.
        /// </summary>
        public static string DescriptografarConnectionString(string connectionString)
        {
            if (string.IsNullOrEmpty(connectionString))
                return connectionString;

            string[] partes = connectionString.Split(';');
            int indiceSenha = -1;
            string usuario = null;
            // When a name repeats, the later entry replaces the earlier one, so the last Password
            // and the last user win.
            for (int i = 0; i < partes.Length; i++)
            {
                int igual = partes[i].IndexOf('=');
                if (igual < 0)
                    continue;

                string nome = partes[i].Substring(0, igual).Trim();
                if (nome.Equals("Password", StringComparison.OrdinalIgnoreCase) || nome.Equals("Pwd", StringComparison.OrdinalIgnoreCase))
                    indiceSenha = i;
                else if (nome.Equals("User Id", StringComparison.OrdinalIgnoreCase) || nome.Equals("UID", StringComparison.OrdinalIgnoreCase) || nome.Equals("User", StringComparison.OrdinalIgnoreCase))
                    usuario = partes[i].Substring(igual + 1).Trim();
            }

            if (indiceSenha < 0)
                return connectionString;

            string parte = partes[indiceSenha];
            int posicao = parte.IndexOf('=');
            // Only the value after the first '=' is trimmed and decrypted; the name part keeps its
            // spacing. With no user entry the key is empty and folds to 0, so the digits are read
            // as plain character codes. Example: "User Id=ab;Password=066" gives "User
            // Id=ab;Password=A".
            partes[indiceSenha] = parte.Substring(0, posicao + 1) + Descriptografar(parte.Substring(posicao + 1).Trim(), usuario ?? "");
            return string.Join(";", partes);
        }

        private static int ChaveCrypt(string chave)
        {
            int chaveCrypt = 0;
            foreach (char letra in chave ?? "")
            {
                chaveCrypt ^= letra;
            }
            return chaveCrypt;
        }
    }
}
