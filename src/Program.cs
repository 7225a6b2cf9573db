using System;
using System.Security.Cryptography;
using System.Windows.Forms;

namespace Folder_Locker
{
    static class Program
    {
        public static bool CorrectLogIn
        {
            get;
            set;
        }

        /// <summary>
        /// The password as the settings keep it, never the password itself: "salt:hash", a PBKDF2 hash with the
        /// salt of saved, or with a new random salt when saved holds none. The empty password of the first login stays "".
        /// </summary>
        public static string HashPassword(string password, string saved)
        {
            if (password == "")
                return "";
            byte[] salt = new byte[16];
            if (saved.Contains(":"))
                salt = Convert.FromBase64String(saved.Split(':')[0]);
            else
                using (RandomNumberGenerator random = RandomNumberGenerator.Create())
                    random.GetBytes(salt);
            using (Rfc2898DeriveBytes pbkdf2 = new Rfc2898DeriveBytes(password, salt, 100000, HashAlgorithmName.SHA256))
                return Convert.ToBase64String(salt) + ":" + Convert.ToBase64String(pbkdf2.GetBytes(32));
        }

        [STAThread]
        static void Main()
        {
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);
            Application.Run(new LogIn());

            if (CorrectLogIn)
                Application.Run(new Locker());

        }
    }
}
