/*
 * Shows a dialog that either creates a new worker or edits an existing one, returning the result
 * through the public worker property. The editing constructor copies the given worker's fields
 * into private properties and writes them into the text boxes. On OK, validateData checks and
 * parses the inputs back into those properties. createWorker then builds a fresh Worker from them,
 * keeping the database id so an edit still refers to the same record. TextChanged handlers on the
 * name, surname and phone boxes reject disallowed characters as they are typed.
 */
using MahApps.Metro.Controls;
using System;
using System.Collections.Generic;
using System.Text.RegularExpressions;
using System.Windows;
using System.Windows.Controls;

namespace RCP
{
    /// <summary>
    /// Logika interakcji dla klasy Addworker.xaml
    /// </summary>
    public partial class Addworker : MetroWindow
    {
        private string name { get; set; }
        private string surname { get; set; }
        private double wage { get; set; }
        private string phone { get; set; }
        private string email { get; set; }
        private string address { get; set; }
        private string position { get; set; }
        private bool hourlyrate { get; set; }
        /// <summary>
        /// Stays 0 when the parameterless constructor is used. In edit mode it carries the existing
        /// id into the Worker built by createWorker.
        /// </summary>
        private int IDdatabase { get; set; }
        /// <summary>
        /// In edit mode this starts as the passed-in worker. A successful OK replaces it with a
        /// newly built object rather than changing that one.
        /// </summary>
        public Worker worker { get; set; }

        public Addworker()
        {
            InitializeComponent();
        }

        public Addworker(Worker worker)
        {
            InitializeComponent();
            
            name = worker.name;
            surname = worker.surname;
            wage = worker.wage;
            phone = worker.phone;
            email = worker.email;
            address = worker.address;
            position = worker.position;
            hourlyrate = worker.hourlyrate;
            IDdatabase = worker.IDdatabase;
            this.worker = worker;

            // Must run after InitializeComponent, so the boxes exist, and after the fields are
            // copied, because it reads from the private properties.
            fillTextBoxes();
        }

        /// <summary>
        /// Name and surname must be non-empty. A blank wage becomes "0", while a negative or
        /// unparsable wage stops validation with a message. The properties are overwritten only
        /// after every check has passed.
        /// </summary>
        private bool validateData()
        {

            if (nametextBox.Text == "")
            {
                MessageBoxControl.ShowMessage(Properties.Resources.textentername, "",
                    MessageBoxButton.OK, MessageStyle.warning);
                return false;
            }
            if (surnametextBox.Text == "")
            {
                MessageBoxControl.ShowMessage(Properties.Resources.textentersurname, "",
                    MessageBoxButton.OK, MessageStyle.warning);
                return false;
            }
            if (wagetextBox.Text == "")
                wagetextBox.Text = "0";

            try {
                // Parsing follows the current culture's number format, so the decimal separator
                // the user must type depends on system settings.
                wage = Convert.ToDouble(wagetextBox.Text);
                if (wage < 0)
                {
                    MessageBoxControl.ShowMessage(Properties.Resources.textenterwage, "",
                        MessageBoxButton.OK, MessageStyle.error);
                    return false;
                }
                    
            }
            catch (Exception ex)
            {
                // The exception is handed to ExceptionControl together with the wage message, and
                // the method reports failure.
                ExceptionControl exceptioncontrol = new ExceptionControl(ex, Properties.Resources.textenterwage, false);
                return false;
            }

            name = nametextBox.Text;
            surname = surnametextBox.Text;
            wage = Convert.ToDouble(wagetextBox.Text);
            phone = phonetextBox.Text;
            email = emailtextBox.Text;
            address = addresstextBox.Text;
            position = positiontextBox.Text;
            // Hourly rate is true only when the hour radio button is checked; otherwise the period
            // option is in effect.
            hourlyrate = (bool)hourradioButton.IsChecked;

            return true;
        }

        private void okbutton_Click(object sender, RoutedEventArgs e)
        {
            if (!validateData())
                return;

            worker = createWorker();
            DialogResult = true;
        }

        private void cancelbutton_Click(object sender, RoutedEventArgs e)
        {
            DialogResult = false;
        }

        private Worker createWorker()
        {
            // The new Worker starts with an empty token list, so tokens held by an edited worker
            // are not copied into it. IDdatabase is set through the initializer.
            return new Worker(name, surname,
                new List<Token>(), wage, phone, email, address,
                position, 0, hourlyrate) { IDdatabase = IDdatabase };
        }

        private void fillTextBoxes()
        {
            nametextBox.Text = name.ToString();
            surnametextBox.Text = surname.ToString();
            wagetextBox.Text = wage.ToString();
            phonetextBox.Text = phone.ToString();
            emailtextBox.Text = email.ToString();
            addresstextBox.Text = address.ToString();
            positiontextBox.Text = position.ToString();
            // The two radio buttons are set as opposites so exactly one reflects the stored flag.
            hourradioButton.IsChecked = hourlyrate;
            periodradioButton.IsChecked = !hourlyrate;
        }

        private void nametextBox_TextChanged(object sender, TextChangedEventArgs e)
        {
            Regex mymyRegex = new Regex(Mystring.charactersnotallowedname);
            // Any match of the disallowed-character pattern removes the last character, on the
            // assumption that it was just typed: "Ann#" becomes "Ann". Changing Text fires this
            // handler again, which re-checks the shortened text.
            if ((mymyRegex.Matches(nametextBox.Text).Count > 0))
            {
                MessageBoxControl.ShowMessage(Properties.Resources.texterrorincorrectcharacter, "",
                    MessageBoxButton.OK, MessageStyle.error);
                nametextBox.Text = nametextBox.Text.Remove(nametextBox.Text.Length - 1);
            }
        }

        private void surnametextBox_TextChanged(object sender, TextChangedEventArgs e)
        {
            Regex mymyRegex = new Regex(Mystring.charactersnotallowedsurname);
            if ((mymyRegex.Matches(surnametextBox.Text).Count > 0))
            {
                MessageBoxControl.ShowMessage(Properties.Resources.texterrorincorrectcharacter, "",
                    MessageBoxButton.OK, MessageStyle.error);
                surnametextBox.Text = surnametextBox.Text.Remove(surnametextBox.Text.Length - 1);
            }
        }
        private void phonetextBox_TextChanged(object sender, TextChangedEventArgs e)
        {
            Regex mymyRegex = new Regex(Mystring.charactersnotallowedphone);
            if ((mymyRegex.Matches(phonetextBox.Text).Count > 0))
            {
                MessageBoxControl.ShowMessage(Properties.Resources.texterrorincorrectcharacter, "",
                    MessageBoxButton.OK, MessageStyle.error);
                phonetextBox.Text = phonetextBox.Text.Remove(phonetextBox.Text.Length - 1);
            }
        }
    }
}
