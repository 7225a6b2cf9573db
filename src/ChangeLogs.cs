/*
 * Lets the user replace the saved username and password after confirming the old password. The
 * click handler hashes the typed old password with the salt held in the saved value and compares
 * the result with that value. On a match it stores a new hash and the new username in the
 * application settings and saves them. Otherwise the form stays open with an error.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Folder_Locker
{
    public class ChangeLogs : Form
    {
        private TextBox oldPassword;
        private Label label1;
        private Label label2;
        private TextBox newUsername;
        private Label label3;
        private TextBox newPassword;
        private Button confirm;
        private IContainer components = null;

        public ChangeLogs()
        {
            InitializeComponent();
        }

        private void confirm_Click(object sender, EventArgs e)
        {
            // Passing the saved value makes HashPassword reuse its salt, so the same password
            // yields the same string. While the saved password is "", an empty old password
            // matches.
            if(Program.HashPassword(oldPassword.Text, Properties.Settings.Default.Password) == Properties.Settings.Default.Password)
            {
                // An empty second argument has no colon, so a fresh random salt is drawn for the
                // new password.
                Properties.Settings.Default.Password = Program.HashPassword(newPassword.Text, "");
                Properties.Settings.Default.Username = newUsername.Text;
                Properties.Settings.Default.Save();

                MessageBox.Show("Nouveau nom d'utilisateur : " + newUsername.Text + Environment.NewLine + "Nouveau mot de passe : [Password]");
                Close();
            }
            else
            {
                MessageBox.Show("L'ancien mot de passe ne correspond pas", "", MessageBoxButtons.OK, MessageBoxIcon.Hand);
            }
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
            this.oldPassword = new TextBox();
            this.label1 = new Label();
            this.label2 = new Label();
            this.newUsername = new TextBox();
            this.label3 = new Label();
            this.newPassword = new TextBox();
            this.confirm = new Button();
            this.SuspendLayout();
            // 
            // oldPassword
            // 
            this.oldPassword.Location = new Point(147, 12);
            this.oldPassword.Name = "oldPassword";
            this.oldPassword.Size = new Size(383, 20);
            this.oldPassword.TabIndex = 0;
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Location = new Point(12, 15);
            this.label1.Name = "label1";
            this.label1.Size = new Size(106, 13);
            this.label1.TabIndex = 4;
            this.label1.Text = "Ancien mot de passe";
            // 
            // label2
            // 
            this.label2.AutoSize = true;
            this.label2.Location = new Point(12, 41);
            this.label2.Name = "label2";
            this.label2.Size = new Size(129, 13);
            this.label2.TabIndex = 5;
            this.label2.Text = "Nouveau nom d'utilisateur";
            // 
            // newUsername
            // 
            this.newUsername.Location = new Point(147, 38);
            this.newUsername.Name = "newUsername";
            this.newUsername.Size = new Size(383, 20);
            this.newUsername.TabIndex = 1;
            // 
            // label3
            // 
            this.label3.AutoSize = true;
            this.label3.Location = new Point(12, 67);
            this.label3.Name = "label3";
            this.label3.Size = new Size(117, 13);
            this.label3.TabIndex = 6;
            this.label3.Text = "Nouveau mot de passe";
            // 
            // newPassword
            // 
            this.newPassword.Location = new Point(147, 64);
            this.newPassword.Name = "newPassword";
            this.newPassword.Size = new Size(383, 20);
            this.newPassword.TabIndex = 2;
            // 
            // confirm
            // 
            this.confirm.FlatStyle = FlatStyle.Flat;
            this.confirm.Location = new Point(455, 90);
            this.confirm.Name = "confirm";
            this.confirm.Size = new Size(75, 23);
            this.confirm.TabIndex = 3;
            this.confirm.Text = "Confirmer";
            this.confirm.UseVisualStyleBackColor = true;
            this.confirm.Click += new EventHandler(this.confirm_Click);
            // 
            // ChangeLogs
            // 
            this.AutoScaleDimensions = new SizeF(6F, 13F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.ClientSize = new Size(542, 120);
            this.Controls.Add(this.confirm);
            this.Controls.Add(this.label3);
            this.Controls.Add(this.newPassword);
            this.Controls.Add(this.label2);
            this.Controls.Add(this.newUsername);
            this.Controls.Add(this.label1);
            this.Controls.Add(this.oldPassword);
            this.FormBorderStyle = FormBorderStyle.FixedToolWindow;
            this.Name = "ChangeLogs";
            this.StartPosition = FormStartPosition.CenterScreen;
            this.Text = "Changer de logs";
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
