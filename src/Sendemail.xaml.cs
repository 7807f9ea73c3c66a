/*
 * Dialog that validates contact details and a message, prefixes company data read from the
 * database, and emails the result, optionally with a copy of the database file attached. The copy
 * is made fresh, has its personal data replaced before sending and is deleted afterwards. The
 * dialog closes with true only once a send call has been reached.
 */
using System;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
namespace RCP {
    /// <summary>
    /// Interaction logic for Sendemail.xaml
    /// </summary>
    public partial class Sendemail : MahApps.Metro.Controls.MetroWindow {

        private DatabaseControl databasecontrol;
        private Emailcontrol emailcontrol = new Emailcontrol();
        public bool attachdatabase;

        public Sendemail(DatabaseControl databasecontrol) {
            this.databasecontrol = databasecontrol;
            InitializeComponent();
        }

        /// <summary>
        /// Rules run in order and stop at the first failure: a non-blank email must contain "@",
        /// email or phone must be non-empty, and the body must not be blank. Error dialogs are
        /// shown without being awaited, so false returns at once.
        /// </summary>
        private bool ValidateInput() {
            var email = emailaddresstextBox.Text;
            var phone = phonetextBox.Text;
            var body = emailbodytextBox.Text;
            if (email.Trim() != "" && !email.Contains("@")) {
                MahApps.Metro.Controls.Dialogs.DialogManager.ShowMessageAsync(this, Properties.Resources.texterror,Properties.Resources.texterroremailincorrect);
                return false;
            }
            if (email == "" && phone == "") {
                MahApps.Metro.Controls.Dialogs.DialogManager.ShowMessageAsync(this, Properties.Resources.texterror, Properties.Resources.textentercontact);
                return false;
            }
            if (body.Trim() == "") {
                MahApps.Metro.Controls.Dialogs.DialogManager.ShowMessageAsync(this, Properties.Resources.texterror, Properties.Resources.texterrormessageempty);
                return false;
            }
            return true;
        }

        private void okbutton_Click(object sender, RoutedEventArgs e) {
            if (!ValidateInput()) {
                return;
            }
            
            String compName = "", compMail = "", compNip = "";
            databasecontrol.importCompanyInfo(ref compName, ref compMail, ref compNip);

            // Six lines in order: the company name, mail and Nip fields, then the user's email,
            // phone and message.
            string msgToExternalEmail = compName + "\n" + compMail + "\n" + compNip + "\n" +
                emailaddresstextBox.Text + "\n" + phonetextBox.Text + "\n" + emailbodytextBox.Text;


            string email = emailaddresstextBox.Text;
            if (email == "") { //default RCP email
                email = null;
            }
            if (attachdatabase) { // jeżeli załącznik dołączony
                FileControl file = new FileControl();

                // Any leftover copy is removed first so copyFile starts from a clean target. If
                // copying or replacing personal data fails, the method returns without closing the
                // dialog.
                file.delete(Constants.dbnamestringcopy);
                if (!file.copyFile( Constants.dbnamestring, Constants.dbnamestringcopy)) {
                    return;
                }

                if (!databasecontrol.replacePersonalDataInCopyDatabase( Constants.dbnamestringcopy)) {
                    file.delete(Constants.dbnamestringcopy);
                    return;
                }
                GC.Collect();
                emailcontrol.sendEmailAttachment(Properties.Resources.textemailtitle + signaturetextBox.Text, msgToExternalEmail, Constants.dbnamestringcopy);
                file.delete( Constants.dbnamestringcopy);
            } else {
                emailcontrol.sendEmail(Properties.Resources.textemailtitle + signaturetextBox.Text, msgToExternalEmail, email ?? "AplikacjaRCP@mail.example");
            }

            DialogResult = true;
        }

        private void cancelbutton_Click(object sender, RoutedEventArgs e) {
            DialogResult = false;
        }


        /// <summary>
        /// Flips the flag on every call instead of reading IsChecked, so it stays in step with the
        /// box only when called exactly once per change.
        /// </summary>
        private void attachcheckBox_Changed(object sender, RoutedEventArgs e) {
            attachdatabase = !attachdatabase;
        }
    }
}
