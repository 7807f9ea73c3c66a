/*
 * Creates an account, or in update mode changes the password and email or only the email.
 * validateInput checks the fields and picks the action. The OK handler then has an auth code sent
 * to the entered email and shows Createusercodecheck modally. Only if the code is confirmed does
 * it call the matching Authentication method, and it closes with DialogResult reflecting success.
 */
using MahApps.Metro.Controls;
using MahApps.Metro.Controls.Dialogs;
using System;
using System.Linq;
using System.Windows;
using System.Windows.Controls;

namespace RCP
{
    /// <summary>
    /// Logika interakcji dla klasy Createuser.xaml
    /// </summary>
    public partial class Createuser : MetroWindow
    {
        /// <summary>
        /// True when editing an existing account; this switches validateInput to its update rules.
        /// </summary>
        bool updateuser;
        Authentication authentication;
       private enum userAction
        {
            createAccount,
            updateEmail,
            updateAccount,
            error

        }
        /// <summary>
        /// In update mode the email box is prefilled from the current user's stored email.
        /// </summary>
        public Createuser(Authentication authentication, bool updateuser)
        {
            InitializeComponent();
            this.authentication = authentication;
            this.updateuser = updateuser;
            if (updateuser)
            {
                string email;
                authentication.GetPublicUserInfo(out email);
                emailtextBox.Text = email;
            }
        }
        
      /// <summary>
      /// The email must be non-blank and contain '@'. In update mode an empty password means an
      /// email-only update, while otherwise a password needs at least four characters. Creation
      /// always needs four or more characters. Errors are shown through ShowMessageAsync without
      /// awaiting it, and then the method returns false with the action set to error.
      /// </summary>
      private bool validateInput(bool OnlyUpdateUser, out userAction userAction)
        {
           
            if (emailtextBox.Text.Trim()=="")
            {
                DialogManager.ShowMessageAsync(this, Properties.Resources.texterror, Properties.Resources.textenteremail);
                userAction = userAction.error;
                return false;
            }
            if (!emailtextBox.Text.Contains("@"))
            {
                DialogManager.ShowMessageAsync(this, Properties.Resources.texterror, Properties.Resources.textenteremailincorrect);
                userAction = userAction.error;
                return false;
            }

            // This branch returns before the creation check below, so an update with an empty
            // password is accepted.
            if (OnlyUpdateUser)
            {
                if (passwordBox.Password.Length==0)
                {
                    userAction = userAction.updateEmail;
                }
                else
                {
                    if (passwordBox.Password.Length < 4)
                    {

                        {
                            DialogManager.ShowMessageAsync(this, Properties.Resources.texterror, Properties.Resources.textpasswordcharacters);
                            userAction =  userAction.error;
                            return false;
                        }

                    }
                    userAction = userAction.updateAccount;
                }
               
                return true;
            }

            if (passwordBox.Password.Length < 4)
            {
                
                {
                    DialogManager.ShowMessageAsync(this, Properties.Resources.texterror, Properties.Resources.textpasswordcharacters);
                    userAction = userAction.error;
                    return false;
                }
               
            }

            userAction = userAction.createAccount;

            return true;
        }

        /// <summary>
        /// A failed validation leaves the window open for correction. Once a code has been sent, a
        /// cancelled or wrong code check and any failed Authentication call all close this window
        /// with false.
        /// </summary>
        private void okbutton_Click(object sender, RoutedEventArgs e)
        {
            userAction userAction;

            if (!validateInput(updateuser, out userAction))
                return;
            string code="";
            // generateAndSendAuthCode hands back the code through ref, and that value is what the
            // check dialog expects.
            authentication.generateAndSendAuthCode( ref code, emailtextBox.Text);

            Createusercodecheck createusercodecheck = new Createusercodecheck(code);
            createusercodecheck.Owner = this;
            // The window is disabled while the modal code check is showing and enabled again after
            // it returns.
            this.IsEnabled = false;
            createusercodecheck.ShowDialog();
            this.IsEnabled = true;

            if (createusercodecheck.DialogResult != true)
            {

                DialogResult = false;
                return;
            }
                // validateInput returns true only with createAccount, updateEmail or
                // updateAccount, so the default branch is never reached from here.
                switch (userAction)
                {
                    case userAction.createAccount:
                        
                        if (!authentication.createUser(passwordBox.Password, emailtextBox.Text))
                        {
                            DialogResult = false;
                            return;
                        }
                        DialogResult = true;
                        // The login text is remembered for create and full update, but not for an
                        // email-only update.
                        authentication.memorylogin = logintextBox.Text;


                        break;
                    case userAction.updateAccount:
                        if (!authentication.updateUser(passwordBox.Password, emailtextBox.Text))
                        {
                            DialogResult = false;
                            return;
                        }
                        authentication.memorylogin = logintextBox.Text;
                        DialogResult = true;
                        break;
                    case userAction.updateEmail:
                        if (!authentication.updateUserEmail(emailtextBox.Text))
                        {
                            DialogResult = false;
                            return;
                        }
                        DialogResult = true;
                        break;
                    default:
                        break;
                }
                return;
            }

            private void cancelbutton_Click(object sender, RoutedEventArgs e)
        {
            this.DialogResult = false;
        }
    }
}
