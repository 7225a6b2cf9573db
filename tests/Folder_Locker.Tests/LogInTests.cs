/*
 * Runs the program's private Main through reflection and answers its windows with Ui.Run,
 * expecting the Locker window, titled Verouilleur, to open only after the Vérification window
 * accepts a login. Settings and the static Program.CorrectLogIn are set between runs, so the three
 * runs must stay in this order. A second test builds a LogIn form directly to check its
 * show-password box.
 */
using System.Reflection;
using System.Windows.Forms;
using Folder_Locker.Properties;
using Xunit;

namespace Folder_Locker.Tests
{
    public class LogInTests
    {
        [Fact]
        public void TheProgramOpensLockerOnlyAfterTheRightLogIn()
        {
            MethodInfo main = typeof(Program).GetMethod("Main", BindingFlags.Static | BindingFlags.NonPublic);
            Settings.Default.Reset();
            Assert.Equal(new[] { "Vérification", "Verouilleur" }, Ui.Run(() => main.Invoke(null, null), Ui.Click("Continuer"), Ui.Close));
            Settings.Default.Username = "alice";
            Settings.Default.Password = Program.HashPassword("secret", "");
            // The flag is static and outlives each run of Main, so it is cleared before the run
            // that closes the login unanswered.
            Program.CorrectLogIn = false;

            Assert.Equal(new[] { "Vérification" }, Ui.Run(() => main.Invoke(null, null), Ui.Close));
            Assert.False(Program.CorrectLogIn);

            bool stayedAfterWrongLogIn = false;
            var said = Ui.Run(() => main.Invoke(null, null),
                logIn =>
                {
                    Ui.Type(logIn, "username", "alice");
                    Ui.Type(logIn, "password", "wrong");
                    Ui.Click("Continuer")(logIn);
                    // Read right after the refused Continuer, whose message box the OK answer has
                    // already closed.
                    stayedAfterWrongLogIn = logIn.Visible;
                    Ui.Type(logIn, "password", "secret");
                    Ui.Click("Continuer")(logIn);
                },
                Ui.Click("OK"),
                Ui.Close);

            Assert.Equal(new[] { "Vérification", "Nom d'utilisateur ou mot de passe incorrect!", "Verouilleur" }, said);
            Assert.True(stayedAfterWrongLogIn);
        }

        [Fact]
        public void ShowPasswordShowsAndHidesIt()
        {
            using (var logIn = new LogIn())
            {
                var show = Ui.Find<CheckBox>(logIn, "showPassword");
                var password = Ui.Find<TextBox>(logIn, "password");

                show.Checked = true;
                Assert.False(password.UseSystemPasswordChar);
                show.Checked = false;
                Assert.True(password.UseSystemPasswordChar);
            }
        }
    }
}
