/*
 * Encrypting the five characters with a key gives 15 characters, three per character. Decrypting
 * with the same key restores the word, and dropping one character makes decryption return empty.
 */
using Torravo.Susinc;
using Xunit;

namespace Tests.CS
{
    public class SusincCriptografiaTests
    {
        [Fact]
        public void EncryptsToThreeDigitsACharacterAndDecryptsBack()
        {
            string cifrado = Criptografia.Criptografar("senha", "chave");
            Assert.Equal(15, cifrado.Length);
            Assert.Equal("senha", Criptografia.Descriptografar(cifrado, "chave"));
            Assert.Equal("", Criptografia.Descriptografar(cifrado.Substring(1), "chave"));
        }
    }
}
