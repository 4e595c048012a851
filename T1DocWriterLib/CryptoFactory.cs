using System;
using System.Collections.Generic;
using System.IO;
using System.Security.Cryptography;
using System.Text;

namespace T1DocWriterLib
{
    /// <summary>
    /// Decrypts previously encrypted data.
    /// </summary>
    internal sealed class CryptoFactory : ICryptoFactory
    {
        #region Class Constructor
        /// <summary>
        /// Static constructor
        /// </summary>
        /// <remarks>
        ///   C# creates this constructor automatically, when there's one or more
        ///   static members to initialize. This constructor is executed (more or less, see note)
        ///   always __before__ the type is used. Use it to initialize anything that has to be ready
        ///   before the type is used. To make a long story short, this constructor guarantees
        ///   that it is executed __at most once__.
        ///   
        ///   Note: If an exception occurs in the static constructor, it is caught by the runtime
        ///   and an instance of 'TypeInitializationException' is thrown, in place of the original exception.
        ///   You can retrieve the original one via 'Ex.InnerException'
        /// 
        /// </remarks>
        static CryptoFactory()
        {
            CRC16Table = new short[256];
            InitCRC16();
        }
        #endregion

        #region Class Members
        private static readonly short[] CRC16Table;
        #endregion

        private static void InitCRC16()
        {
            short[] values =
            {
                0, 4489, 8978, 12955, 17956, 22445, 25910, 29887,
                -29624, -25151, -20646, -16685, -13716, -9243, -5762, -1801,
                4225, 264, 13203, 8730, 22181, 18220, 30135, 25662,
                -25399, -29376, -16421, -20910, -9491, -13468, -1537, -6026,
                8450, 12427, 528, 5017, 26406, 30383, 17460, 21949,
                -21174, -17213, -29096, -24623, -5266, -1305, -14212, -9739,
                12675, 8202, 4753, 792, 30631, 26158, 21685, 17724,
                -16949, -21438, -24871, -28848, -1041, -5530, -9987, -13964,
                16900, 21389, 24854, 28831, 1056, 5545, 10034, 14011,
                -12724, -8251, -4770, -809, -30616, -26143, -21638, -17677,
                21125, 17164, 29079, 24606, 5281, 1320, 14259, 9786,
                -8499, -12476, -545, -5034, -26391, -30368, -17413, -21902,
                25350, 29327, 16404, 20893, 9506, 13483, 1584, 6073,
                -4274, -313, -13220, -8747, -22166, -18205, -30088, -25615,
                29575, 25102, 20629, 16668, 13731, 9258, 5809, 1848,
                -49, -4538, -8995, -12972, -17941, -22430, -25863, -29840,
                -31736, -27263, -22758, -18797, -15828, -11355, -7874, -3913,
                2112, 6601, 11090, 15067, 20068, 24557, 28022, 31999,
                -27511, -31488, -18533, -23022, -11603, -15580, -3649, -8138,
                6337, 2376, 15315, 10842, 24293, 20332, 32247, 27774,
                -23286, -19325, -31208, -26735, -7378, -3417, -16324, -11851,
                10562, 14539, 2640, 7129, 28518, 32495, 19572, 24061,
                -19061, -23550, -26983, -30960, -3153, -7642, -12099, -16076,
                14787, 10314, 6865, 2904, 32743, 28270, 23797, 19836,
                -14836, -10363, -6882, -2921, -32728, -28255, -23750, -19789,
                19012, 23501, 26966, 30943, 3168, 7657, 12146, 16123,
                -10611, -14588, -2657, -7146, -28503, -32480, -19525, -24014,
                23237, 19276, 31191, 26718, 7393, 3432, 16371, 11898,
                -6386, -2425, -15332, -10859, -24278, -20317, -32200, -27727,
                27462, 31439, 18516, 23005, 11618, 15595, 3696, 8185,
                -2161, -6650, -11107, -15084, -20053, -24542, -27975, -31952,
                31687, 27214, 22741, 18780, 15843, 11370, 7921, 3960
            };
            Array.Copy(values, CRC16Table, values.Length);
        }

        #region Public Interface

        /// <summary>
        /// Decrypts an encrypted value
        /// </summary>
        /// <param name="encryptedValue">encrypted value to decrypt.</param>
        /// <returns>the decrypted value.</returns>
        /// <remarks>
        /// Nomenclature: EncryptedValue contains the following:
        ///   - a five character header, whose third character is the
        ///     number of characters removed for padding
        ///   - encrypted value encoded in base64
        ///   - IV encoded in base64
        /// </remarks>
        public string Decrypt(string encryptedValue)
        {
            // remove header and get IV
            string paddingChars = encryptedValue.Substring(2, 1);
            int paddingCharsCount = int.Parse(paddingChars);
            byte[] rgbIV = Convert.FromBase64String(encryptedValue.Substring(encryptedValue.Length - 12, 12));

            // remove header, IV from encryptedValue and restore the removed chars
            string encValue = encryptedValue.Substring(5, encryptedValue.Length - 5 - 12);
            encValue += new string('=', paddingCharsCount);

            byte[] encryptedByteValue = Convert.FromBase64String(encValue);

            // get crypto key
            byte[] encryptionKey = GetDecryptionKey();

            byte[] decryptedByteValue;

            using (DESCryptoServiceProvider cryptoProvider = new DESCryptoServiceProvider())
            {
                cryptoProvider.Key = encryptionKey;
                cryptoProvider.IV = rgbIV;

                ICryptoTransform cryptoTransform = cryptoProvider.CreateDecryptor();
                using (MemoryStream stream = new MemoryStream(encryptedByteValue, 0, encryptedByteValue.Length))
                {
                    using (CryptoStream cs = new CryptoStream(stream, cryptoTransform, CryptoStreamMode.Read))
                    {
                        using (var sr = new StreamReader(cs, true))
                        {
                            decryptedByteValue = System.Text.Encoding.Unicode.GetBytes(sr.ReadToEnd());
                        }
                    }
                }
            }

            return System.Text.Encoding.Unicode.GetString(decryptedByteValue);
        }

        #endregion

        private static byte[] GetDecryptionKey()
        {
            string aeKey = GetAEKey();
            int odd = CalculateCrc16(Encoding.Unicode.GetBytes(aeKey));
            int even = CalculateCrc16(Encoding.Unicode.GetBytes(aeKey.Substring(1) + aeKey.Substring(0, 1)));
            return ConvertIntsToBin(odd, even);
        }

        private static byte[] ConvertIntsToBin(int firstNumber, int secondNumber)
        {
            byte[] bytes = new byte[8];
            int temp = firstNumber;
            int lowByte = temp & 0xFF;
            temp /= 256;
            bytes[0] = Convert.ToByte(lowByte);
            lowByte = temp & 0xFF;
            temp /= 256;
            bytes[1] = Convert.ToByte(lowByte);
            lowByte = temp & 0xFF;
            temp /= 256;
            bytes[2] = Convert.ToByte(lowByte);
            lowByte = temp & 0xFF;
            temp /= 256;
            bytes[3] = Convert.ToByte(lowByte);

            temp = secondNumber;
            lowByte = temp & 0xFF;
            temp /= 256;
            bytes[4] = Convert.ToByte(lowByte);
            lowByte = temp & 0xFF;
            temp /= 256;
            bytes[5] = Convert.ToByte(lowByte);
            lowByte = temp & 0xFF;
            temp /= 256;
            bytes[6] = Convert.ToByte(lowByte);
            lowByte = temp & 0xFF;
            temp /= 256;
            bytes[7] = Convert.ToByte(lowByte);

            return bytes;
        }

        private static int CalculateCrc16(IList<byte> buffer)
        {
            int i;
            int crc;

            crc = -1;
            for (i = 0; i <= buffer.Count - 1; i++)
            {
                int lowByte;
                int highByte;
                lowByte = Convert.ToInt16(crc & 0xFF);
                lowByte = Convert.ToInt16(lowByte ^ buffer[i]);
                lowByte = Convert.ToInt16(lowByte & 0xFF);
                highByte = Convert.ToInt16(crc & -256);
                highByte = Convert.ToInt16(highByte / 256);
                crc = Convert.ToInt16(highByte ^ CRC16Table[lowByte]);
            }
            return crc;
        }

        private static string GetAEKey(){
            return "REPLACE_WITH_AE_KEY";
        }
    }
}
