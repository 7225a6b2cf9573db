// Stand-in for the Lasym library's FileCrypter: the file's bytes are replaced in place by their DES
// encryption, with the key's 8 characters as both DES key and IV.
using System.IO;
using System.Security.Cryptography;
using System.Text;

namespace Lasym.Cryptage
{
    public class FileCrypter
    {
        public static FileCrypter Create()
        {
            return new FileCrypter();
        }

        public void Encrypt(string path, string key)
        {
            using (DES des = Des(key))
                Transform(path, des.CreateEncryptor());
        }

        public void Decrypt(string path, string key)
        {
            using (DES des = Des(key))
                Transform(path, des.CreateDecryptor());
        }

        private static DES Des(string key)
        {
            DES des = DES.Create();
            des.Key = des.IV = Encoding.ASCII.GetBytes(key);
            return des;
        }

        private static void Transform(string path, ICryptoTransform transform)
        {
            byte[] bytes = File.ReadAllBytes(path);
            using (transform)
                File.WriteAllBytes(path, transform.TransformFinalBlock(bytes, 0, bytes.Length));
        }
    }
}
