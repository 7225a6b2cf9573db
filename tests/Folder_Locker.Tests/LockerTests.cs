/*
 * Drives a shown Locker window as a user would. Each test gets a fresh window and its own
 * temporary folder of small text files. A test sets the path box or picks a menu item, then
 * presses a button through Ui.Run and compares the windows that opened, in order, with what it
 * expects. It then checks the files' attributes or bytes on disk. Answers are handed to Ui.Run in
 * the order the windows appear, so adding or dropping a dialog shifts every later answer.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Folder_Locker.Properties;
using Xunit;

namespace Folder_Locker.Tests
{
    public class LockerTests : IDisposable
    {
        /// <summary>
        /// Gives each test class instance a new random folder under the temp path; xUnit builds one
        /// instance per test, so no two tests share files.
        /// </summary>
        private readonly string dir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "locker-" + Guid.NewGuid().ToString("N"))).FullName;
        private readonly Locker locker = new Locker();

        public LockerTests()
        {
            // Showing the window here puts it among the forms Ui.Run records as already seen, so
            // Run never answers or closes the Locker itself.
            locker.Show();
        }

        public void Dispose()
        {
            locker.Dispose();
            // A locked file may still carry read-only or other flags, so each file is reset to
            // Normal first to keep those flags from blocking the recursive delete.
            foreach (string file in Directory.GetFiles(dir, "*", SearchOption.AllDirectories))
                File.SetAttributes(file, FileAttributes.Normal);
            Directory.Delete(dir, true);
        }

        private string Make(string name)
        {
            // The name may hold subfolders, such as dossier/sous/c.txt, which are created first;
            // the cryptage test reads the written text back at its end.
            string file = Path.Combine(dir, name);
            Directory.CreateDirectory(Path.GetDirectoryName(file));
            File.WriteAllText(file, "contenu de " + name);
            return file;
        }

        private string PathBox
        {
            // Find searches the whole control tree and throws unless exactly one control is named
            // path.
            get { return Ui.Find<TextBox>(locker, "path").Text; }
            set { Ui.Find<TextBox>(locker, "path").Text = value; }
        }

        private List<string> Press(string button, params Action<Form>[] answers)
        {
            // The button argument is a control Name such as lockbtn, not a caption; the click runs
            // inside Ui.Run so the dialogs it opens are answered rather than blocking the test.
            return Ui.Run(() => Ui.Find<Button>(locker, button).PerformClick(), answers);
        }

        private void Choose(string menu)
        {
            // Matches the item's displayed text at any depth of the main menu.
            Ui.Menu(locker, menu).PerformClick();
        }

        [Fact]
        public void SearchPutsTheChosenFileFilesOrFolderInThePathBox()
        {
            string a = Make("a.txt"), b = Make("b.txt");

            // The search first asks in a message box whether a file or a folder is wanted;
            // clicking Fichier leads to a file dialog, whose title is the second entry.
            Assert.Equal(new[] { "Fichier ou dossier?", "Choisissez un/des fichier(s) à verrouiller" },
                Press("searchFileOrFolder", Ui.Click("Fichier"), Ui.Open(a)));
            Assert.Equal(a, PathBox);

            Press("searchFileOrFolder", Ui.Click("Fichier"), Ui.Open(a, b));
            // Several chosen files go into the box joined by '|', the same form the lock tests
            // type in by hand.
            Assert.Equal(a + "|" + b, PathBox);

            // Dossier opens a folder browser instead, and the chosen folder's full path lands in
            // the box.
            Press("searchFileOrFolder", Ui.Click("Dossier"), Ui.Browse(dir));
            Assert.Equal(dir, PathBox);
        }

        [Fact]
        public void VerrouillageLocksAndUnlocksAFileSeveralFilesAndAFolder()
        {
            string a = Make("a.txt"), b = Make("b.txt"), c = Make(Path.Combine("dossier", "sous", "c.txt"));
            // The folder case points at dossier, so c, two levels down, checks that subfolders are
            // reached.
            var cases = new[]
            {
                new { Path = a, Files = new[] { a }, Locked = "Fichier verrouillé", Unlocked = "Fichier déverrouillé" },
                new { Path = a + "|" + b, Files = new[] { a, b }, Locked = "Fichiers verrouillés", Unlocked = "Fichiers déverrouillés" },
                new { Path = Path.Combine(dir, "dossier"), Files = new[] { c }, Locked = "Dossier verrouillé", Unlocked = "Dossier déverrouillé" },
            };
            // The cases reuse a and b, so each unlock must clear ReadOnly before the next case
            // locks the same file again.
            foreach (var test in cases)
            {
                PathBox = test.Path;
                Assert.Equal(new[] { test.Locked }, Press("lockbtn", Ui.Click("OK")));
                Assert.All(test.Files, f => Assert.True(File.GetAttributes(f).HasFlag(FileAttributes.ReadOnly)));
                Assert.Equal(new[] { test.Unlocked }, Press("unlock", Ui.Click("OK")));
                Assert.All(test.Files, f => Assert.False(File.GetAttributes(f).HasFlag(FileAttributes.ReadOnly)));
            }
        }

        [Fact]
        public void CryptageEncryptsAndDecryptsAFileSeveralFilesAndAFolder()
        {
            string a = Make("a.txt"), b = Make("b.txt"), c = Make(Path.Combine("dossier", "sous", "c.txt"));
            string question = "Le cryptage de dossier peut être défecteux. Souhaitez-vous continuer?";
            // Only the folder case asks the question first; Yes lets encryption go on, and its
            // OK-answered message follows.
            var cases = new[]
            {
                new { Path = a, Files = new[] { a }, Encrypted = new[] { "Fichier crypté" }, Answers = new[] { Ui.Click("OK") }, Decrypted = "Fichier décrypté" },
                new { Path = a + "|" + b, Files = new[] { a, b }, Encrypted = new[] { "Fichiers verrouillés" }, Answers = new[] { Ui.Click("OK") }, Decrypted = "Fichiers déverrouillés" },
                new { Path = Path.Combine(dir, "dossier"), Files = new[] { c }, Encrypted = new[] { question, "Dossier crypté" }, Answers = new[] { Ui.Click("Yes"), Ui.Click("OK") }, Decrypted = "Dossier décrypté" },
            };
            // Picking Cryptage once makes lockbtn and unlock encrypt and decrypt for every case
            // below.
            Choose("Cryptage");
            foreach (var test in cases)
            {
                // Bytes are read before locking so the test can require that encryption changed
                // each file and decryption restored it exactly.
                var before = test.Files.Select(File.ReadAllBytes).ToList();
                PathBox = test.Path;
                Assert.Equal(test.Encrypted, Press("lockbtn", test.Answers));
                Assert.All(test.Files.Zip(before, (f, bytes) => new { f, bytes }), x => Assert.NotEqual(x.bytes, File.ReadAllBytes(x.f)));
                Assert.Equal(new[] { test.Decrypted }, Press("unlock", Ui.Click("OK")));
                Assert.Equal(before, test.Files.Select(File.ReadAllBytes));
            }

            // The path box still holds the folder from the last case; answering No gives only the
            // question.
            Assert.Equal(new[] { question }, Press("lockbtn", Ui.Click("No")));
            // Taking off the temp folder and its separator leaves dossier/sous/c.txt, the name
            // given to Make, so c must still hold the text Make wrote.
            Assert.Equal("contenu de " + c.Substring(dir.Length + 1), File.ReadAllText(c));
        }

        [Fact]
        public void TheTwoModesExcludeEachOther()
        {
            var verouillage = (ToolStripMenuItem)Ui.Menu(locker, "Verouillage");
            var cryptage = (ToolStripMenuItem)Ui.Menu(locker, "Cryptage");

            cryptage.PerformClick();
            Assert.True(cryptage.Checked);
            Assert.False(verouillage.Checked);

            // The first click switches back; the second, on an already checked item, must leave it
            // checked, so a mode can't be turned off by picking it again.
            verouillage.PerformClick();
            verouillage.PerformClick();
            Assert.True(verouillage.Checked);
            Assert.False(cryptage.Checked);
        }

        [Fact]
        public void APathThatDoesNotExistIsReported()
        {
            PathBox = Path.Combine(dir, "absent");
            // The message embeds the exact path box text, so it is built after the box is set, and
            // both buttons must show it.
            string message = "Impossible de trouver " + PathBox + "... Il a peut-être été déplacé ou supprimé";

            Assert.Equal(new[] { message }, Press("lockbtn", Ui.Click("OK")));
            Assert.Equal(new[] { message }, Press("unlock", Ui.Click("OK")));
        }

        [Fact]
        public void ChangeLogsSavesTheNewLogsOnlyWithTheRightOldPassword()
        {
            Settings.Default.Username = "alice";
            string saved = Settings.Default.Password = Program.HashPassword("secret", "");
            Settings.Default.Save();
            string passwordAfterWrongTry = null;

            // The answer runs two attempts in the change form; the message box each Confirmer
            // opens is answered by the next OK in the queue while that click is still running.
            var said = Ui.Run(() => Choose("Changer de mot de passe ou de nom d'utilisateur"),
                changeLogs =>
                {
                    Ui.Type(changeLogs, "oldPassword", "wrong");
                    Ui.Type(changeLogs, "newUsername", "bob");
                    Ui.Type(changeLogs, "newPassword", "hunter2");
                    Ui.Click("Confirmer")(changeLogs);
                    // Reload rereads the saved values, so this captures whether the refused
                    // attempt saved anything.
                    Settings.Default.Reload();
                    passwordAfterWrongTry = Settings.Default.Password;
                    Ui.Type(changeLogs, "oldPassword", "secret");
                    Ui.Click("Confirmer")(changeLogs);
                },
                Ui.Click("OK"),
                Ui.Click("OK"));

            // The confirmation shows the new username but prints [Password] in place of the new
            // password.
            Assert.Equal(new[] { "Changer de logs", "L'ancien mot de passe ne correspond pas",
                "Nouveau nom d'utilisateur : bob" + Environment.NewLine + "Nouveau mot de passe : [Password]" }, said);
            Assert.Equal(saved, passwordAfterWrongTry);
            Settings.Default.Reload();
            Assert.Equal("bob", Settings.Default.Username);
            // The cryptage key is never set here, yet it must still read back as the resource
            // default after the new logs are saved.
            Assert.Equal(Resources.DefaultCryptageKey, Settings.Default.CryptageKey);
            // The stored value is passed back as HashPassword's second argument, and hashing
            // hunter2 with it must reproduce that value exactly.
            Assert.Equal(Settings.Default.Password, Program.HashPassword("hunter2", Settings.Default.Password));
        }

        [Fact]
        public void TheCryptageKeyIsSavedWithEightCharactersOrResetToTheDefault()
        {
            // Single requires exactly one text box among the Clé de cryptage dropdown items.
            var box = ((ToolStripMenuItem)Ui.Menu(locker, "Clé de cryptage")).DropDownItems.OfType<ToolStripTextBox>().Single();

            box.Text = "abcdefgh";
            // An 8-character key is saved on Return without any message.
            Ui.Key(box.TextBox, Keys.Return);
            Settings.Default.Reload();
            Assert.Equal("abcdefgh", Settings.Default.CryptageKey);

            // court has 5 characters, so Return shows the length message, empties the box and
            // keeps the key saved in the step before.
            box.Text = "court";
            Assert.Equal(new[] { "La clé de cryptage doit contenir 8 caractères" }, Ui.Run(() => Ui.Key(box.TextBox, Keys.Return), Ui.Click("OK")));
            Assert.Equal("", box.Text);
            Settings.Default.Reload();
            Assert.Equal("abcdefgh", Settings.Default.CryptageKey);

            // Par défaut sets the key back to the resource default and saves it, as the reload
            // confirms.
            Choose("Par défaut");
            Settings.Default.Reload();
            Assert.Equal(Resources.DefaultCryptageKey, Settings.Default.CryptageKey);
        }
    }
}
