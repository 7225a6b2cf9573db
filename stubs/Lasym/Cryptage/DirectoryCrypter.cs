// Stand-in for the Lasym library's DirectoryCrypter: encrypts or decrypts every file under the folder.
using System.IO;

namespace Lasym.Cryptage
{
    public class DirectoryCrypter
    {
        public static DirectoryCrypter Create()
        {
            return new DirectoryCrypter();
        }

        public void Encrypt(string directory, string key)
        {
            foreach (string file in Directory.GetFiles(directory, "*", SearchOption.AllDirectories))
                FileCrypter.Create().Encrypt(file, key);
        }

        public void Decrypt(string directory, string key)
        {
            foreach (string file in Directory.GetFiles(directory, "*", SearchOption.AllDirectories))
                FileCrypter.Create().Decrypt(file, key);
        }
    }
}
