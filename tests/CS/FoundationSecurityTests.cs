/*
 * Checks that CriptografiaTORRAVO decrypts what it encrypts when both calls use the user name as
 * key, and that DescriptografarConnectionString turns a stored connection string with an encrypted
 * Password into the same string with the plain password and every other part unchanged.
 */
using Foundation.Core.Security;
using Xunit;

namespace Tests.CS
{
    public class FoundationSecurityTests
    {
        [Fact]
        public void ConnectionStringPasswordWrittenByTheInstallerIsDecryptedWithTheUserAsKey()
        {
            string senha = CriptografiaTORRAVO.Criptografar("s3nh@", "torravo");
            Assert.Equal("s3nh@", CriptografiaTORRAVO.Descriptografar(senha, "torravo"));

            string gravada = string.Format("Data Source={0};Initial Catalog={1};User Id={2};Password={3};Pooling=true; Max Pool Size=5", "127.0.0.1", "IXRORA", "torravo", senha);
            Assert.Equal("Data Source=127.0.0.1;Initial Catalog=IXRORA;User Id=torravo;Password=s3nh@;Pooling=true; Max Pool Size=5",
                         CriptografiaTORRAVO.DescriptografarConnectionString(gravada));
        }
    }
}
