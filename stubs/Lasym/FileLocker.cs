// Stand-in for the Lasym library's FileLocker: locking makes the file read-only and hidden.
using System.IO;

namespace Lasym
{
    public class FileLocker
    {
        private const FileAttributes Locked = FileAttributes.ReadOnly | FileAttributes.Hidden;

        public static FileLocker Create()
        {
            return new FileLocker();
        }

        public void Lock(string path)
        {
            File.SetAttributes(path, File.GetAttributes(path) | Locked);
        }

        public void Unlock(string path)
        {
            File.SetAttributes(path, File.GetAttributes(path) & ~Locked);
        }
    }
}
