// Stands in for the EasyByte Cryptocx component's PGP file encryption (the object that the
// AxEasyByte_Cryptocx.AxCryptocx control hosts and hands its properties and PGPFileEncrypt on to):
// SourceFile is encrypted for the public key of UserID found in KeyFolder's pubring.pkr into
// DestinationFile, as an OpenPGP message, through BouncyCastle. No licence of its own.
using System;
using System.IO;
using System.Linq;
using Org.BouncyCastle.Bcpg;
using Org.BouncyCastle.Bcpg.OpenPgp;
using Org.BouncyCastle.Security;

namespace EasyByte_Cryptocx
{
    public class CryptocxClass
    {
        public string LicenseKey { get; set; } = "";
        public string SourceFile { get; set; } = "";
        public string DestinationFile { get; set; } = "";
        public string KeyFolder { get; set; } = "";
        public string UserID { get; set; } = "";

        // "TRUE" when the file is written, otherwise the reason it could not be.
        public string PGPFileEncrypt()
        {
            try
            {
                var key = FindKey();
                if (key == null) return "No public key found for " + UserID;
                var generator = new PgpEncryptedDataGenerator(SymmetricKeyAlgorithmTag.Aes256, true, new SecureRandom());
                generator.AddMethod(key);
                var info = new FileInfo(SourceFile);
                using (var output = File.Create(DestinationFile))
                using (var encrypted = generator.Open(output, new byte[1 << 16]))
                {
                    var compressor = new PgpCompressedDataGenerator(CompressionAlgorithmTag.Zip);
                    using (var compressed = compressor.Open(encrypted))
                    using (var literal = new PgpLiteralDataGenerator().Open(compressed, PgpLiteralData.Binary, info.Name, info.Length, info.LastWriteTimeUtc))
                    using (var source = info.OpenRead())
                        source.CopyTo(literal);
                }
                return "TRUE";
            }
            catch (Exception ex)
            {
                return ex.Message;
            }
        }

        // The first encryption key of a key ring whose user id holds UserID (or whose key id is
        // UserID in hex).
        PgpPublicKey FindKey()
        {
            var ring = KeyFolder.TrimEnd('\\', '/') + "/pubring.pkr";
            using (var input = PgpUtilities.GetDecoderStream(File.OpenRead(ring)))
            {
                var bundle = new PgpPublicKeyRingBundle(input);
                foreach (PgpPublicKeyRing keyRing in bundle.GetKeyRings())
                {
                    var keys = keyRing.GetPublicKeys().ToList();
                    var master = keys.First();
                    bool match = master.GetUserIds().Any(id => id.IndexOf(UserID, StringComparison.OrdinalIgnoreCase) >= 0)
                        || keys.Any(k => k.KeyId.ToString("X").EndsWith(UserID.Replace("0x", "").ToUpperInvariant()));
                    if (match && UserID.Length > 0) return keys.FirstOrDefault(k => k.IsEncryptionKey && !k.IsMasterKey) ?? keys.FirstOrDefault(k => k.IsEncryptionKey);
                }
            }
            return null;
        }
    }
}
