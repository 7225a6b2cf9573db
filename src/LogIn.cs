/*
 * The login window that Main shows before the main window. A click compares the typed username
 * with the saved one, and the typed password, hashed with the salt inside the saved value, with
 * the saved hash. Only a match sets Program.CorrectLogIn and closes the form. Closing it any other
 * way leaves the flag false, so Main never opens Locker.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Folder_Locker
{
    public class LogIn : Form
    {
        private Button loginbtn;
        private Label label1;
        private TextBox username;
        private TextBox password;
        private Label label2;
        private CheckBox showPassword;
        private IContainer components = null;

        public LogIn()
        {
            InitializeComponent();
        }

        private void loginbtn_Click(object sender, EventArgs e)
        {
            // Both checks must pass. For example, with a saved password of "" and the right
            // username, an empty password box passes, because HashPassword returns "" for it.
            if(username.Text == Properties.Settings.Default.Username && Program.HashPassword(password.Text, Properties.Settings.Default.Password) == Properties.Settings.Default.Password)
            {
                Program.CorrectLogIn = true;
                Close();
            }
            else
            {
                MessageBox.Show("Nom d'utilisateur ou mot de passe incorrect!", "", MessageBoxButtons.OK, MessageBoxIcon.Hand);
            }
        }

        private void showPassword_CheckedChanged(object sender, EventArgs e)
        {
            // The box is masked at start and shows plain text only while the checkbox is checked.
            password.UseSystemPasswordChar = !showPassword.Checked;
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
            ComponentResourceManager resources = new ComponentResourceManager(typeof(LogIn));
            this.loginbtn = new Button();
            this.label1 = new Label();
            this.username = new TextBox();
            this.password = new TextBox();
            this.label2 = new Label();
            this.showPassword = new CheckBox();
            this.SuspendLayout();
            // 
            // loginbtn
            // 
            this.loginbtn.FlatStyle = FlatStyle.Flat;
            this.loginbtn.Location = new Point(285, 64);
            this.loginbtn.Name = "loginbtn";
            this.loginbtn.Size = new Size(75, 23);
            this.loginbtn.TabIndex = 3;
            this.loginbtn.Text = "Continuer";
            this.loginbtn.UseVisualStyleBackColor = true;
            this.loginbtn.Click += new EventHandler(this.loginbtn_Click);
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Location = new Point(12, 15);
            this.label1.Name = "label1";
            this.label1.Size = new Size(84, 13);
            this.label1.TabIndex = 4;
            this.label1.Text = "Nom d'utilisateur";
            // 
            // username
            // 
            this.username.Location = new Point(102, 12);
            this.username.Name = "username";
            this.username.Size = new Size(258, 20);
            this.username.TabIndex = 0;
            // 
            // password
            // 
            this.password.Location = new Point(102, 38);
            this.password.Name = "password";
            this.password.Size = new Size(258, 20);
            this.password.TabIndex = 1;
            this.password.UseSystemPasswordChar = true;
            // 
            // label2
            // 
            this.label2.AutoSize = true;
            this.label2.Location = new Point(12, 41);
            this.label2.Name = "label2";
            this.label2.Size = new Size(71, 13);
            this.label2.TabIndex = 5;
            this.label2.Text = "Mot de passe";
            // 
            // showPassword
            // 
            this.showPassword.AutoSize = true;
            this.showPassword.Location = new Point(102, 70);
            this.showPassword.Name = "showPassword";
            this.showPassword.Size = new Size(139, 17);
            this.showPassword.TabIndex = 2;
            this.showPassword.Text = "Montrer le mot de passe";
            this.showPassword.UseVisualStyleBackColor = true;
            this.showPassword.CheckedChanged += new EventHandler(this.showPassword_CheckedChanged);
            // 
            // LogIn
            // 
            this.AutoScaleDimensions = new SizeF(6F, 13F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.ClientSize = new Size(372, 97);
            this.Controls.Add(this.showPassword);
            this.Controls.Add(this.password);
            this.Controls.Add(this.label2);
            this.Controls.Add(this.username);
            this.Controls.Add(this.label1);
            this.Controls.Add(this.loginbtn);
            this.FormBorderStyle = FormBorderStyle.FixedSingle;
            this.Icon = ((Icon)(resources.GetObject("$this.Icon")));
            this.MaximizeBox = false;
            this.Name = "LogIn";
            this.StartPosition = FormStartPosition.CenterScreen;
            this.Text = "Vérification";
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
