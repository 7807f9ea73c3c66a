/*
 * Shows a dialog for entering one working day by hand and, when the user confirms, builds a
 * Workday object that the caller reads from the public workday field. The user picks a token from
 * the combo box, start and end date-times, pause minutes, remote hours and minutes, and an
 * optional comment. Pressing OK runs validateInput, converts the text boxes into TimeSpans, trims
 * seconds from both times, and sets DialogResult to true. Choosing a token while both pickers are
 * still empty fills them from the worker's own template or, failing that, the global template read
 * through the DatabaseControl given to the constructor.
 */
using MahApps.Metro.Controls;
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;

namespace RCP
{
    /// <summary>
    /// Logika interakcji dla klasy Addworkday.xaml
    /// </summary>
    public partial class Addworkingday : MetroWindow
    {
        private TimeSpan pausetime;
        private TimeSpan remotetime;
        /// <summary>
        /// The dialog's result, assigned only in okbutton_Click, so it is null until OK succeeds
        /// and should be read only after DialogResult is true.
        /// </summary>
        public Workday workday;
        private DatabaseControl databasecontrol;

        public Addworkingday(List<Token> tokenslist, DatabaseControl databasecontrol)
        {
            InitializeComponent();
            tokenscomboBox.ItemsSource = tokenslist;
            this.databasecontrol = databasecontrol;
        }

        /// <summary>
        /// Blank numeric boxes are first rewritten to "0", so an empty field means zero rather than
        /// an error. The checks then run in a fixed order, and the first failure shows its message
        /// and returns false. Equal start and end times pass, because only a start strictly later
        /// than the end is rejected.
        /// </summary>
        private bool validateInput()
        {
            if (pausemintextBox.Text == "") 
                pausemintextBox.Text = "0";

            if (remotemintextBox.Text == "")
                remotemintextBox.Text = "0";
            if (remotehoutextBox.Text == "")
                remotehoutextBox.Text = "0";


            if (starttimepicker.Value == null)
            {
                MessageBoxControl.ShowMessage(Properties.Resources.textpickstartdate, "",
                    MessageBoxButton.OK, MessageStyle.warning);
                return false;
            }
            if (endtimepicker.Value == null)
            {
                MessageBoxControl.ShowMessage(Properties.Resources.textpickenddate, "",
                    MessageBoxButton.OK, MessageStyle.warning);
                return false;
            }
            if (starttimepicker.Value > endtimepicker.Value)
            {
                MessageBoxControl.ShowMessage(Properties.Resources.textstartdatelowerthanenddate, "",
                    MessageBoxButton.OK, MessageStyle.error);
                return false;
            }
            if (tokenscomboBox.SelectedItem == null)
            {
                MessageBoxControl.ShowMessage(Properties.Resources.textpickworker, "",
                    MessageBoxButton.OK, MessageStyle.warning);
                return false;
            }
            if (!isTextboxUint(pausemintextBox))
            {
                MessageBoxControl.ShowMessage(Properties.Resources.textenterpauseminutes, "",
                    MessageBoxButton.OK, MessageStyle.warning);
                return false;
            }
            if (!isTextboxUint(remotemintextBox))
            {
                MessageBoxControl.ShowMessage(Properties.Resources.textenterremoteminutes, "",
                    MessageBoxButton.OK, MessageStyle.warning);
                return false;
            }
            if (!isTextboxUint(remotehoutextBox))
            {
                MessageBoxControl.ShowMessage(Properties.Resources.textenterremotehours, "",
                    MessageBoxButton.OK, MessageStyle.warning);
                return false;
            }

            return true;
        }
        /// <summary>
        /// Checks if input in textbox is a valid unsigned intiger
        /// </summary>
        /// <param name="textbox">textbox to check</param>
        /// <returns>is uint inside textbox</returns>
        private bool isTextboxUint(TextBox textbox)
        {
            try
            {
                Convert.ToUInt32(textbox.Text);
            }
            catch (Exception)
            {
                return false;
            }
            return true;
        }

        private void okbutton_Click(object sender, RoutedEventArgs e)
        {
            if (!validateInput())
                return;

            // Minutes beyond 59 are normalised by TimeSpan: 90 pause minutes give 1:30:00, and
            // remote 1 hour plus 75 minutes give 2:15:00.
            pausetime = new TimeSpan(0, Convert.ToInt32(pausemintextBox.Text), 0);
            remotetime = new TimeSpan(Convert.ToInt32(remotehoutextBox.Text), Convert.ToInt32(remotemintextBox.Text), 0);

            // The created day gets id 0 and the selected token. Only the Second component is
            // subtracted, so 08:15:42 becomes 08:15:00.
            workday = new Workday(0, (Token)tokenscomboBox.SelectedItem)
            {
                starttime = ((DateTime)starttimepicker.Value).AddSeconds(
                    -((DateTime)starttimepicker.Value).Second), //zerowanie sekund
                endtime = ((DateTime)endtimepicker.Value).AddSeconds(
                    -((DateTime)endtimepicker.Value).Second), //zerowanie sekund
            };
            // Work time is the raw span between the trimmed times: 08:00 to 16:30 gives 8:30:00.
            // Pause and remote time are stored separately and are not subtracted from it.
            workday.worktime = workday.endtime - workday.starttime;
            workday.pausetime = pausetime;
            workday.remotetime = remotetime;
            workday.payrate = 1.0f;
            workday.comment = commenttextBox.Text;
            // Setting DialogResult closes a window opened with ShowDialog and tells the caller to
            // read workday.
            DialogResult = true;
        }

        private void cancelbutton_Click(object sender, RoutedEventArgs e)
        {
            DialogResult = false;
        }

        private void tokenscomboBox_SelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            //gdy wybrano już datę nie ustawiaj szablonu godzin pracy
            if (starttimepicker.Value != null || endtimepicker.Value != null)
                return;
            //napewno pierwszy token do pracownika (tylko o niego chodzi wiec nie ma co tworzyć list)
            if ((tokenscomboBox.SelectedItem as Token).worker != null)
            {
                Worker worker = (tokenscomboBox.SelectedItem as Token).worker;
                //jeżeli pracownik ma prywatny szablon to ustaw wartości z jego szablonu i zakończ
                if (!worker.templateworkday.IsEmpty()) 
                {
                    // The worker's own template takes priority, and returning here skips the
                    // global settings lookup.
                    setTimeFromTemplate(worker.templateworkday);
                    return;
                }
                //pobierz szablon globalny - jeżeli nie jest pusty to ustaw wartości z niego
                Templateworkday templateworkday = new Templateworkday();
                // A fresh template is passed to getSettings and then tested with IsEmpty, so it is
                // applied only if that call leaves it non-empty.
                databasecontrol.getSettings(templateworkday);
                if (!templateworkday.IsEmpty()) 
                    setTimeFromTemplate(templateworkday);
            }

        }
        /// <summary>
        /// Ustawia pola czasu na wartości z szablonu podanego jako parametr
        /// </summary>
        /// <param name="templateworkday">szablon źródłowy</param>
        private void setTimeFromTemplate(Templateworkday templateworkday)
        {
            // Only the hour and minute of each template time are used, placed on today's date: a
            // template start of 07:45 gives today at 07:45:00. If the template end is earlier than
            // its start, validateInput rejects the day until the end date is moved.
            DateTime startdate = DateTime.Today;
            DateTime enddate = DateTime.Today;
            startdate = startdate.Add(new TimeSpan(templateworkday.starttime.Hour, templateworkday.starttime.Minute, 0));
            enddate = enddate.Add(new TimeSpan(templateworkday.endtime.Hour, templateworkday.endtime.Minute, 0));

            starttimepicker.Value = startdate;
            endtimepicker.Value = enddate;
        }
    }
}
