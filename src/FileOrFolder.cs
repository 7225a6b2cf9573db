/*
 * A modal chooser that reports whether the user wants to pick files or a folder. ShowOne creates
 * and disposes the form around one call to this class's ShowDialog, which hides the base version.
 * That call blocks until the form closes and returns the string set by whichever button closed it.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Folder_Locker
{
    public class FileOrFolder : Form
    {
        private string dialogResult;
        private Button file;
        private Button folder;
        private IContainer components = null;

        public FileOrFolder()
        {
            InitializeComponent();
        }

        public static string ShowOne()
        {
            using (FileOrFolder fof = new FileOrFolder())
                return fof.ShowDialog();
        }

        /// <summary>
        /// Returns null when the form is closed without either button, because only the two click
        /// handlers assign dialogResult.
        /// </summary>
        public new string ShowDialog()
        {
            base.ShowDialog();
            return dialogResult;
        }

        private void file_Click(object sender, EventArgs e)
        {
            dialogResult = "fichier";
            Close();
        }

        private void folder_Click(object sender, EventArgs e)
        {
            dialogResult = "dossier";
            Close();
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.file = new Button();
            this.folder = new Button();
            this.SuspendLayout();
            // 
            // file
            // 
            this.file.FlatStyle = FlatStyle.Flat;
            this.file.Location = new Point(12, 12);
            this.file.Name = "file";
            this.file.Size = new Size(125, 36);
            this.file.TabIndex = 0;
            this.file.Text = "Fichier";
            this.file.UseVisualStyleBackColor = true;
            this.file.Click += new EventHandler(this.file_Click);
            // 
            // folder
            // 
            this.folder.FlatStyle = FlatStyle.Flat;
            this.folder.Location = new Point(12, 54);
            this.folder.Name = "folder";
            this.folder.Size = new Size(125, 36);
            this.folder.TabIndex = 1;
            this.folder.Text = "Dossier";
            this.folder.UseVisualStyleBackColor = true;
            this.folder.Click += new EventHandler(this.folder_Click);
            // 
            // FileOrFolder
            // 
            this.AutoScaleDimensions = new SizeF(6F, 13F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.ClientSize = new Size(149, 101);
            this.Controls.Add(this.folder);
            this.Controls.Add(this.file);
            this.FormBorderStyle = FormBorderStyle.FixedToolWindow;
            this.Name = "FileOrFolder";
            this.StartPosition = FormStartPosition.CenterScreen;
            this.Text = "Fichier ou dossier?";
            this.ResumeLayout(false);
        }
    }
}
