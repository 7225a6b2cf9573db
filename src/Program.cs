using System;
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
