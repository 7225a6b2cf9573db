/*
 * The main window locks or encrypts a chosen folder or list of files, or reverses either, using
 * types from the Lasym namespaces. The browse button fills the path box and joins several selected
 * files with '|'. The lock and unlock buttons split on that character, or test whether the single
 * path is a file or a directory, and dispatch to the matching helper. Each helper picks its call
 * from the two Options mode items, which their click handlers keep mutually exclusive. The
 * crypters take the key stored in application settings, which the key submenu resets or replaces.
 */
using Lasym;
using Lasym.Cryptage;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;

namespace Folder_Locker
{
    public class Locker : Form
    {
        private MenuStrip menuStrip1;
        private ToolStripMenuItem optionsToolStripMenuItem;
        private ToolStripMenuItem changerDeMotDePasseOuDeNomDutilisateurToolStripMenuItem;
        private ToolStripMenuItem modeDeVerouillageToolStripMenuItem;
        private ToolStripMenuItem verouillageToolStripMenuItem;
        private ToolStripMenuItem cryptageToolStripMenuItem;
        private Button searchFileOrFolder;
        private Label label1;
        private TextBox path;
        private Button lockbtn;
        private Button unlock;
        private ToolStripMenuItem cléDeCryptageToolStripMenuItem;
        private ToolStripMenuItem parDéfautToolStripMenuItem;
        private ToolStripTextBox toolStripTextBox1;
        private IContainer components = null;

        public Locker()
        {
            InitializeComponent();
        }

        private void searchFileOrFolder_Click(object sender, EventArgs e)
        {
            // answer is null if the chooser was closed without a choice. That falls through both
            // branches and leaves the path box unchanged.
            string answer = FileOrFolder.ShowOne();

            if (answer == "fichier")
            {
                OpenFileDialog ofd = new OpenFileDialog();
                ofd.Multiselect = true;

                ofd.Title = "Choisissez un/des fichier(s) à verrouiller";
                if (ofd.ShowDialog() == DialogResult.OK)
                {
                    // Several files are joined with '|' so the lock and unlock handlers can split
                    // them back. For example, picking a.txt and b.txt gives "a.txt|b.txt", with no
                    // separator after the last name because c equals FileNames.Count() - 1 there.
                    if (ofd.FileNames.Count() > 1)
                    {
                        path.Text = "";
                        int c = 0;
                        foreach (string file in ofd.FileNames)
                        {
                            if (c == ofd.FileNames.Count() - 1)
                                path.Text += file;
                            else
                                path.Text += file + "|";
                            c++;
                        }
                    }
                    else
                    {
                        // A single pick is stored without any '|', so the lock and unlock handlers
                        // send it through their single-path branch.
                        path.Text = ofd.FileName;
                    }
                }
            }
            else if(answer == "dossier")
            {
                FolderBrowserDialog fbd = new FolderBrowserDialog();

                fbd.Description = "Choisissez un dossier à verrouiller";
                fbd.ShowNewFolderButton = true;
                if (fbd.ShowDialog() == DialogResult.OK)
                    path.Text = fbd.SelectedPath;
            }
        }

        private void lockbtn_Click(object sender, EventArgs e)
        {
            // Any '|' marks a file list. Each piece goes to LockFile with its own message turned
            // off, and one summary is shown after the loop.
            if (path.Text.Contains('|'))
            {
                string[] files = path.Text.Split('|');
                foreach (string file in files)
                {
                    LockFile(file, false);
                }
                MessageBox.Show("Fichiers verrouillés", "Succès", MessageBoxButtons.OK, MessageBoxIcon.None);
            }
            else
            {
                // A single path is tried as a file first, then as a directory. Anything else,
                // including an empty box, gets the not-found error.
                if (File.Exists(path.Text))
                {
                    LockFile(path.Text, true);
                }
                else if (Directory.Exists(path.Text))
                {
                    LockDirectory(path.Text);
                }
                else
                {
                    MessageBox.Show("Impossible de trouver " + path.Text + "... Il a peut-être été déplacé ou supprimé",
                        "Erreur",
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Hand);
                }
            }
        }

        private void unlock_Click(object sender, EventArgs e)
        {
            // Mirrors lockbtn_Click, with the same '|' split and file-then-directory test, but
            // dispatches to the unlock helpers.
            if (path.Text.Contains('|'))
            {
                string[] files = path.Text.Split('|');
                foreach (string file in files)
                {
                    UnlockFile(file, false);
                }
                MessageBox.Show("Fichiers déverrouillés", "Succès", MessageBoxButtons.OK, MessageBoxIcon.None);
            }
            else
            {
                if (File.Exists(path.Text))
                {
                    UnlockFile(path.Text, true);
                }
                else if (Directory.Exists(path.Text))
                {
                    UnlockDirectory(path.Text);
                }
                else
                {
                    MessageBox.Show("Impossible de trouver " + path.Text + "... Il a peut-être été déplacé ou supprimé",
                        "Erreur",
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Hand);
                }
            }
        }

        /// <summary>
        /// Chooses the operation from the mode items: Verouillage calls FileLocker, and Cryptage
        /// encrypts with the saved key. With neither checked, the error is shown once per call, so
        /// a list of three files shows it three times.
        /// </summary>
        private void LockFile(string filePath, bool showSuccessMessage)
        {
            if(verouillageToolStripMenuItem.Checked)
            {
                FileLocker fl = FileLocker.Create();
                fl.Lock(filePath);
                if (showSuccessMessage) MessageBox.Show("Fichier verrouillé", "Succès", MessageBoxButtons.OK, MessageBoxIcon.None);
            }
            else if(cryptageToolStripMenuItem.Checked)
            {
                FileCrypter fc = FileCrypter.Create();
                fc.Encrypt(filePath, Properties.Settings.Default.CryptageKey);
                if (showSuccessMessage) MessageBox.Show("Fichier crypté", "Succès", MessageBoxButtons.OK, MessageBoxIcon.None);
            }
            else
            {
                MessageBox.Show("Veuillez sélectionner un mode de verrouillage dans Options", "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Hand);
            }
        }

        /// <summary>
        /// Uses the same mode dispatch as LockFile with the reverse calls. Decryption reads the key
        /// saved at the time of the call, not one kept with the file.
        /// </summary>
        private void UnlockFile(string filePath, bool showSuccessMessage)
        {
            if(verouillageToolStripMenuItem.Checked)
            {
                FileLocker fl = FileLocker.Create();
                fl.Unlock(filePath);
                if (showSuccessMessage) MessageBox.Show("Fichier déverrouillé", "Succès", MessageBoxButtons.OK, MessageBoxIcon.None);
            }
            else if(cryptageToolStripMenuItem.Checked)
            {
                FileCrypter fc = FileCrypter.Create();
                fc.Decrypt(filePath, Properties.Settings.Default.CryptageKey);
                if (showSuccessMessage) MessageBox.Show("Fichier décrypté", "Succès", MessageBoxButtons.OK, MessageBoxIcon.None);
            }
            else
            {
                MessageBox.Show("Veuillez sélectionner un mode de verrouillage dans Options", "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Hand);
            }
        }

        /// <summary>
        /// Unlike the file helpers, this always shows its own success message, since directories
        /// are only reached through the single-path branch.
        /// </summary>
        private void LockDirectory(string directoryPath)
        {
            if(verouillageToolStripMenuItem.Checked)
            {
                DirectoryLocker dl = DirectoryLocker.Create();
                dl.Lock(directoryPath);
                MessageBox.Show("Dossier verrouillé", "Succès", MessageBoxButtons.OK, MessageBoxIcon.None);
            }
            else if (cryptageToolStripMenuItem.Checked)
            {
                // Folder encryption asks for confirmation first. Answering No returns without
                // touching the folder or showing any message.
                DialogResult dr = MessageBox.Show("Le cryptage de dossier peut être défecteux. Souhaitez-vous continuer?", "", MessageBoxButtons.YesNo, MessageBoxIcon.Question);
                
                if(dr == DialogResult.Yes)
                {
                    DirectoryCrypter dc = DirectoryCrypter.Create();
                    dc.Encrypt(directoryPath, Properties.Settings.Default.CryptageKey);
                    MessageBox.Show("Dossier crypté", "Succès", MessageBoxButtons.OK, MessageBoxIcon.None);
                }
            }
            else
            {
                MessageBox.Show("Veuillez sélectionner une méthode de verrouillage dans Options", "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Hand);
            }
        }

        private void UnlockDirectory(string directoryPath)
        {
            if(verouillageToolStripMenuItem.Checked)
            {
                DirectoryLocker dl = DirectoryLocker.Create();
                dl.Unlock(directoryPath);
                MessageBox.Show("Dossier déverrouillé", "Succès", MessageBoxButtons.OK, MessageBoxIcon.None);
            }
            else if (cryptageToolStripMenuItem.Checked)
            {
                // Folder decryption runs without the confirmation that encryption asks for.
                DirectoryCrypter dc = DirectoryCrypter.Create();
                dc.Decrypt(directoryPath, Properties.Settings.Default.CryptageKey);
                MessageBox.Show("Dossier décrypté", "Succès", MessageBoxButtons.OK, MessageBoxIcon.None);
            }
            else
            {
                MessageBox.Show("Veuillez sélectionner une méthode de verrouillage dans Options", "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Hand);
            }
        }

        private void changerDeMotDePasseOuDeNomDutilisateurToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // ChangeLogs writes to the settings itself, so nothing is read back after the modal
            // dialog closes.
            ChangeLogs cl = new ChangeLogs();
            cl.ShowDialog();
        }

        /// <summary>
        /// Copies the default key from the project resources into the settings and saves it, so
        /// later runs use it too.
        /// </summary>
        private void parDéfautToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Properties.Settings.Default.CryptageKey = Properties.Resources.DefaultCryptageKey;
            Properties.Settings.Default.Save();
        }

        private void toolStripTextBox1_KeyDown(object sender, KeyEventArgs e)
        {
            // Only Return commits the typed key; other keys just edit the text.
            if (e.KeyCode == Keys.Return)
                NewCryptageKey();
        }

        /// <summary>
        /// The key must be exactly 8 characters. For example, "abcdefgh" is saved, while "abc"
        /// clears the box and shows an error, leaving the saved key unchanged.
        /// </summary>
        private void NewCryptageKey()
        {
            if (toolStripTextBox1.Text.Count() == 8)
            {
                Properties.Settings.Default.CryptageKey = toolStripTextBox1.Text;
                Properties.Settings.Default.Save();
            }
            else
            {
                toolStripTextBox1.Text = "";
                MessageBox.Show("La clé de cryptage doit contenir 8 caractères", "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            }
        }

        /// <summary>
        /// Setting both flags here, rather than relying on CheckOnClick alone, keeps exactly one
        /// mode checked, even when the already-checked item is clicked again.
        /// </summary>
        private void verouillageToolStripMenuItem_Click(object sender, EventArgs e)
        {
            cryptageToolStripMenuItem.Checked = false;
            verouillageToolStripMenuItem.Checked = true;
        }

        /// <summary>
        /// Mirrors the handler above for the Cryptage mode.
        /// </summary>
        private void cryptageToolStripMenuItem_Click(object sender, EventArgs e)
        {
            cryptageToolStripMenuItem.Checked = true;
            verouillageToolStripMenuItem.Checked = false;
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Builds the menu tree Options &gt; mode, credentials and key. The window starts in
        /// Verouillage mode because that item is created checked.
        /// </summary>
        private void InitializeComponent()
        {
            ComponentResourceManager resources = new ComponentResourceManager(typeof(Locker));
            this.menuStrip1 = new MenuStrip();
            this.optionsToolStripMenuItem = new ToolStripMenuItem();
            this.modeDeVerouillageToolStripMenuItem = new ToolStripMenuItem();
            this.verouillageToolStripMenuItem = new ToolStripMenuItem();
            this.cryptageToolStripMenuItem = new ToolStripMenuItem();
            this.changerDeMotDePasseOuDeNomDutilisateurToolStripMenuItem = new ToolStripMenuItem();
            this.cléDeCryptageToolStripMenuItem = new ToolStripMenuItem();
            this.parDéfautToolStripMenuItem = new ToolStripMenuItem();
            this.toolStripTextBox1 = new ToolStripTextBox();
            this.searchFileOrFolder = new Button();
            this.label1 = new Label();
            this.path = new TextBox();
            this.lockbtn = new Button();
            this.unlock = new Button();
            this.menuStrip1.SuspendLayout();
            this.SuspendLayout();
            // 
            // menuStrip1
            // 
            this.menuStrip1.Items.AddRange(new ToolStripItem[] {
            this.optionsToolStripMenuItem});
            this.menuStrip1.Location = new Point(0, 0);
            this.menuStrip1.Name = "menuStrip1";
            this.menuStrip1.Size = new Size(379, 24);
            this.menuStrip1.TabIndex = 4;
            this.menuStrip1.Text = "menuStrip1";
            // 
            // optionsToolStripMenuItem
            // 
            this.optionsToolStripMenuItem.DropDownItems.AddRange(new ToolStripItem[] {
            this.modeDeVerouillageToolStripMenuItem,
            this.changerDeMotDePasseOuDeNomDutilisateurToolStripMenuItem,
            this.cléDeCryptageToolStripMenuItem});
            this.optionsToolStripMenuItem.Name = "optionsToolStripMenuItem";
            this.optionsToolStripMenuItem.Size = new Size(61, 20);
            this.optionsToolStripMenuItem.Text = "Options";
            // 
            // modeDeVerouillageToolStripMenuItem
            // 
            this.modeDeVerouillageToolStripMenuItem.DropDownItems.AddRange(new ToolStripItem[] {
            this.verouillageToolStripMenuItem,
            this.cryptageToolStripMenuItem});
            this.modeDeVerouillageToolStripMenuItem.Name = "modeDeVerouillageToolStripMenuItem";
            this.modeDeVerouillageToolStripMenuItem.Size = new Size(334, 22);
            this.modeDeVerouillageToolStripMenuItem.Text = "Mode de verrouillage";
            // 
            // verouillageToolStripMenuItem
            // 
            this.verouillageToolStripMenuItem.Checked = true;
            this.verouillageToolStripMenuItem.CheckOnClick = true;
            this.verouillageToolStripMenuItem.CheckState = CheckState.Checked;
            this.verouillageToolStripMenuItem.Name = "verouillageToolStripMenuItem";
            this.verouillageToolStripMenuItem.Size = new Size(133, 22);
            this.verouillageToolStripMenuItem.Text = "Verouillage";
            this.verouillageToolStripMenuItem.Click += new EventHandler(this.verouillageToolStripMenuItem_Click);
            // 
            // cryptageToolStripMenuItem
            // 
            this.cryptageToolStripMenuItem.CheckOnClick = true;
            this.cryptageToolStripMenuItem.Name = "cryptageToolStripMenuItem";
            this.cryptageToolStripMenuItem.Size = new Size(133, 22);
            this.cryptageToolStripMenuItem.Text = "Cryptage";
            this.cryptageToolStripMenuItem.Click += new EventHandler(this.cryptageToolStripMenuItem_Click);
            // 
            // changerDeMotDePasseOuDeNomDutilisateurToolStripMenuItem
            // 
            this.changerDeMotDePasseOuDeNomDutilisateurToolStripMenuItem.Name = "changerDeMotDePasseOuDeNomDutilisateurToolStripMenuItem";
            this.changerDeMotDePasseOuDeNomDutilisateurToolStripMenuItem.Size = new Size(334, 22);
            this.changerDeMotDePasseOuDeNomDutilisateurToolStripMenuItem.Text = "Changer de mot de passe ou de nom d'utilisateur";
            this.changerDeMotDePasseOuDeNomDutilisateurToolStripMenuItem.Click += new EventHandler(this.changerDeMotDePasseOuDeNomDutilisateurToolStripMenuItem_Click);
            // 
            // cléDeCryptageToolStripMenuItem
            // 
            this.cléDeCryptageToolStripMenuItem.DropDownItems.AddRange(new ToolStripItem[] {
            this.parDéfautToolStripMenuItem,
            this.toolStripTextBox1});
            this.cléDeCryptageToolStripMenuItem.Name = "cléDeCryptageToolStripMenuItem";
            this.cléDeCryptageToolStripMenuItem.Size = new Size(334, 22);
            this.cléDeCryptageToolStripMenuItem.Text = "Clé de cryptage";
            // 
            // parDéfautToolStripMenuItem
            // 
            this.parDéfautToolStripMenuItem.Name = "parDéfautToolStripMenuItem";
            this.parDéfautToolStripMenuItem.Size = new Size(160, 22);
            this.parDéfautToolStripMenuItem.Text = "Par défaut";
            this.parDéfautToolStripMenuItem.Click += new EventHandler(this.parDéfautToolStripMenuItem_Click);
            // 
            // toolStripTextBox1
            // 
            this.toolStripTextBox1.Name = "toolStripTextBox1";
            this.toolStripTextBox1.Size = new Size(100, 23);
            this.toolStripTextBox1.KeyDown += new KeyEventHandler(this.toolStripTextBox1_KeyDown);
            // 
            // searchFileOrFolder
            // 
            this.searchFileOrFolder.FlatStyle = FlatStyle.Flat;
            this.searchFileOrFolder.Location = new Point(340, 38);
            this.searchFileOrFolder.Name = "searchFileOrFolder";
            this.searchFileOrFolder.Size = new Size(27, 23);
            this.searchFileOrFolder.TabIndex = 1;
            this.searchFileOrFolder.Text = "...";
            this.searchFileOrFolder.UseVisualStyleBackColor = true;
            this.searchFileOrFolder.Click += new EventHandler(this.searchFileOrFolder_Click);
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Location = new Point(12, 24);
            this.label1.Name = "label1";
            this.label1.Size = new Size(145, 13);
            this.label1.TabIndex = 5;
            this.label1.Text = "Dossier ou fichier à verrouiller";
            // 
            // path
            // 
            this.path.Location = new Point(15, 40);
            this.path.Name = "path";
            this.path.Size = new Size(319, 20);
            this.path.TabIndex = 0;
            // 
            // lockbtn
            // 
            this.lockbtn.FlatStyle = FlatStyle.Flat;
            this.lockbtn.Location = new Point(197, 67);
            this.lockbtn.Name = "lockbtn";
            this.lockbtn.Size = new Size(82, 23);
            this.lockbtn.TabIndex = 2;
            this.lockbtn.Text = "Verrouiller";
            this.lockbtn.UseVisualStyleBackColor = true;
            this.lockbtn.Click += new EventHandler(this.lockbtn_Click);
            // 
            // unlock
            // 
            this.unlock.FlatStyle = FlatStyle.Flat;
            this.unlock.Location = new Point(285, 67);
            this.unlock.Name = "unlock";
            this.unlock.Size = new Size(82, 23);
            this.unlock.TabIndex = 3;
            this.unlock.Text = "Déverrouiller";
            this.unlock.UseVisualStyleBackColor = true;
            this.unlock.Click += new EventHandler(this.unlock_Click);
            // 
            // Locker
            // 
            this.AutoScaleDimensions = new SizeF(6F, 13F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.ClientSize = new Size(379, 99);
            this.Controls.Add(this.unlock);
            this.Controls.Add(this.lockbtn);
            this.Controls.Add(this.path);
            this.Controls.Add(this.label1);
            this.Controls.Add(this.searchFileOrFolder);
            this.Controls.Add(this.menuStrip1);
            this.Icon = ((Icon)(resources.GetObject("$this.Icon")));
            this.MainMenuStrip = this.menuStrip1;
            this.MaximizeBox = false;
            this.Name = "Locker";
            this.StartPosition = FormStartPosition.CenterScreen;
            this.Text = "Verouilleur";
            this.menuStrip1.ResumeLayout(false);
            this.menuStrip1.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
