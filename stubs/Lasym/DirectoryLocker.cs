// Stand-in for the Lasym library's DirectoryLocker: locks or unlocks every file under the folder.
using System.IO;

namespace Lasym
{
    public class DirectoryLocker
    {
        public static DirectoryLocker Create()
        {
            return new DirectoryLocker();
        }

        public void Lock(string directory)
        {
            foreach (string file in Directory.GetFiles(directory, "*", SearchOption.AllDirectories))
                FileLocker.Create().Lock(file);
        }

        public void Unlock(string directory)
        {
            foreach (string file in Directory.GetFiles(directory, "*", SearchOption.AllDirectories))
                FileLocker.Create().Unlock(file);
        }
    }
}
