using System.Security.Cryptography;

namespace T1DocWriterLib
{
    /// <summary>
    /// This decrypts the content of an encrypted configuration file into plain XML text.
    /// </summary>
    public interface ICryptoFactory
    {
        /// <summary>
        /// Decrypts the specified encrypted value.
        /// </summary>
        /// <param name="encryptedValue">The encrypted value.</param>
        /// <returns></returns>
        string Decrypt(string encryptedValue);
    }
}
