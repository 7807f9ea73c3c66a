/*
 * Dialog that turns a chosen worker token, a leave type and a start and end time into Workday
 * records for the caller to read from generatedWorkdays once DialogResult is true. It makes one
 * record per calendar day in the range, minus the days it skips. The radio-button handlers set the
 * type code, pay rate and comment that every generated day copies. validateInput must pass before
 * okbutton_Click builds the days. The rules for each day come from a Templateworkday: the worker's
 * own if it is not empty, otherwise the global one loaded through DatabaseControl. The two
 * template buttons open Addworkdaytemplate to edit and store either template, and choosing a token
 * prefills the time pickers from the template.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;

namespace RCP
{
    /// <summary>
    /// Add vacation dialog
    /// </summary>
    public partial class Addvacation
    {
        /// <summary>
        /// Type of workday
        /// </summary>
        int eventID;
        /// <summary>
        /// Rate of pay for certain type of workday
        /// </summary>
        float ispaid = 1;
        /// <summary>
        /// Comment of certain type of workday
        /// </summary>
        string workdaycomment = "";
        /// <summary>
        /// Generated - Workdays from start date to end date to return
        /// </summary>
        public List<Workday> generatedWorkdays = new List<Workday>();
        /// <summary>
        /// Reference to DatabaseControl
        /// </summary>
        DatabaseControl databasecontrol;
        /// <summary>
        /// Selected - Workday - to return
        /// </summary>
        public Workday workday;
        /// <summary>
        /// Add vacation dialog constructor
        /// </summary>
        /// <param name="tokenslist">Token list</param>
        /// <param name="databasecontrol">Reference to DatabaseControl</param>
        public Addvacation(List<Token> tokenslist, DatabaseControl databasecontrol)
        {
            InitializeComponent();
            // The combo box shows the Token objects themselves, so later handlers cast
            // SelectedItem back to Token.
            tokenscomboBox.ItemsSource = tokenslist;
            this.databasecontrol = databasecontrol;
        }
        /// <summary>
        /// Validate input
        /// </summary>
        /// <returns>True if input is validated</returns>
        private bool validateInput()
        {
            // The checks run in this order and stop at the first failure with a message. eventID
            // stays 0 until one of the leave-type radio buttons is checked, so that check blocks a
            // missing type.
            if (starttimepicker.Value == null)
            {
                MessageBoxControl.ShowMessage(RCP.Properties.Resources.textpickstartdate, "", MessageBoxButton.OK, MessageStyle.warning);
                return false;
            }
            if (endtimepicker.Value == null)
            {
                MessageBoxControl.ShowMessage(RCP.Properties.Resources.textpickenddate, "", MessageBoxButton.OK, MessageStyle.warning);
                return false;
            }
            if(starttimepicker.Value > endtimepicker.Value)
            {
                MessageBoxControl.ShowMessage(RCP.Properties.Resources.textstartdatelowerthanenddate, "", MessageBoxButton.OK, MessageStyle.error);
                return false;
            }
            if (tokenscomboBox.SelectedItem == null)
            {
                MessageBoxControl.ShowMessage(RCP.Properties.Resources.textpickworker, "", MessageBoxButton.OK, MessageStyle.warning);
                return false;
            }
            if (this.eventID == 0)
            {
                MessageBoxControl.ShowMessage(RCP.Properties.Resources.textpicktype, "", MessageBoxButton.OK, MessageStyle.warning);
                return false;
            }
            // Removes the seconds from both pickers in place, so 08:00:37 becomes 08:00:00.
            // Fractions of a second are left as they are. The generated start and end times
            // inherit these trimmed values.
            starttimepicker.Value = starttimepicker.Value.Value.AddSeconds(-starttimepicker.Value.Value.Second);
            endtimepicker.Value = endtimepicker.Value.Value.AddSeconds(-endtimepicker.Value.Value.Second);
            return true;
        }
        /// <summary>
        /// Cancel button click event
        /// Close dialog
        /// </summary>
        /// <param name="sender">Sender</param>
        /// <param name="e">Arguments</param>
        private void cancelbutton_Click(object sender, RoutedEventArgs e)
        {
            this.DialogResult = false;
        }
        /// <summary>
        /// OK button click event
        /// Process input and add vacation and close dialog
        /// </summary>
        /// <param name="sender">Sender</param>
        /// <param name="e">Arguments</param>
        private void okbutton_Click(object sender, RoutedEventArgs e)
        {
            if (!validateInput())
            {
                return;
            }
            Templateworkday templateworkday = new Templateworkday();
            Token token = (tokenscomboBox.SelectedItem as Token);
            
            // A token with no worker cannot be given leave days, so the dialog stays open after
            // the message.
            if (token.worker == null)
            {
                MessageBoxControl.ShowMessage(RCP.Properties.Resources.textconnectworkerwithcard, "", MessageBoxButton.OK, MessageStyle.defaultstyle);
                return;
            }

            // templateworkday ends up as either the worker's own template object or a fresh one
            // filled from the global settings. The loop below rewrites its start and end dates.
            if (token.worker.templateworkday.IsEmpty() == false)
            {
                templateworkday = token.worker.templateworkday;
            }
            else
            {
                databasecontrol.getSettings(templateworkday);
            }

            // Reached when neither the worker nor the global settings supply a template, so there
            // are no working hours to build days from.
            if (templateworkday.IsEmpty())
            {
                MessageBoxControl.ShowMessage(RCP.Properties.Resources.textunabletoaddvacation, "", MessageBoxButton.OK, MessageStyle.error);
                return;
            }



            // One pass for each calendar day from the start date to the end date. For example,
            // Monday 08:00 to Wednesday 16:00 passes i = 0, 1, 2. Equal start and end give no
            // passes and an empty list.
            int lastday = (endtimepicker.Value.Value.Date - starttimepicker.Value.Value.Date).Days;
            for (int i = 0; endtimepicker.Value.Value > starttimepicker.Value.Value && i <= lastday; i++)
            {
                Workday tempworkday = new Workday(eventID, token);

                if (i == 0) //if first day
                {
                    // Only hours are compared. A start at 17:05 with a template end of 16:00 skips
                    // day 0, while a start at 16:30 does not.
                    if (starttimepicker.Value.Value.Hour > templateworkday.endtime.Hour) //if vacation starts after work, skip this day
                    {
                        MessageBoxControl.ShowMessage(RCP.Properties.Resources.textvacationstarttoolate, "", MessageBoxButton.OK, MessageStyle.error);
                        continue;
                    }
                    else if   ( ((int)(starttimepicker.Value.Value.DayOfWeek) > 0 && (int)(starttimepicker.Value.Value.DayOfWeek) < 6) && !templateworkday.monfri
                                ||starttimepicker.Value.Value.DayOfWeek == DayOfWeek.Saturday && !templateworkday.saturday
                                ||(int)(starttimepicker.Value.Value.DayOfWeek) == 0 && !templateworkday.sunday)
                    {
                        // DayOfWeek gives Sunday 0 and Saturday 6, so 1 to 5 is Monday to Friday.
                        // A day whose group is unchecked in the template is left out without a
                        // message.
                        continue;
                    }
                    // The first day starts at the exact picked time rather than at the template
                    // start.
                    tempworkday.starttime = starttimepicker.Value.Value;
                }
                else
                {
                    // These four steps move the template start onto the picked start date while
                    // keeping its hour and minute, then add i days. With a picked start on the
                    // 10th and a template date on the 1st, AddDays(9) and then AddDays(i) give the
                    // 10th plus i. The field still holds the previous pass's value, so each pass
                    // first resets it to the start date and only then adds i.
                    templateworkday.starttime = templateworkday.starttime.AddYears(starttimepicker.Value.Value.Year - templateworkday.starttime.Year);
                    templateworkday.starttime = templateworkday.starttime.AddMonths(starttimepicker.Value.Value.Month - templateworkday.starttime.Month);
                    templateworkday.starttime = templateworkday.starttime.AddDays(starttimepicker.Value.Value.Day - templateworkday.starttime.Day);
                    templateworkday.starttime = templateworkday.starttime.AddDays(i);

                    // The same weekday filter as on day 0, applied to the shifted date of this
                    // pass.
                    if (((int)templateworkday.starttime.DayOfWeek > 0 && (int)templateworkday.starttime.DayOfWeek < 6) && !templateworkday.monfri
                                || templateworkday.starttime.DayOfWeek == DayOfWeek.Saturday && !templateworkday.saturday
                                || (int)templateworkday.starttime.DayOfWeek == 0 && !templateworkday.sunday)
                    {
                        continue;
                    }

                    tempworkday.starttime = templateworkday.starttime;
                }

                // On a one-day range i is both 0 and lastday, so that single day runs from the
                // picked start to the picked end.
                if (i == lastday)
                {
                    // Only hours are compared. An end at 07:45 with a template start of 08:00
                    // drops the last day, and the continue also skips adding it.
                    if(endtimepicker.Value.Value.Hour < templateworkday.starttime.Hour)
                    {
                        MessageBoxControl.ShowMessage(RCP.Properties.Resources.textvacationendtooearly, "", MessageBoxButton.OK, MessageStyle.error);
                        continue;
                    }
                    // The last day ends at the exact picked time rather than at the template end.
                    tempworkday.endtime = endtimepicker.Value.Value;
                }
                else
                {
                    // Moves the template end onto the picked start date plus i, in the same way as
                    // the start time above.
                    templateworkday.endtime = templateworkday.endtime.AddYears(starttimepicker.Value.Value.Year - templateworkday.endtime.Year);
                    templateworkday.endtime = templateworkday.endtime.AddMonths(starttimepicker.Value.Value.Month - templateworkday.endtime.Month);
                    templateworkday.endtime = templateworkday.endtime.AddDays(starttimepicker.Value.Value.Day - templateworkday.endtime.Day);
                    templateworkday.endtime = templateworkday.endtime.AddDays(i);
                    tempworkday.endtime = templateworkday.endtime;
                }
                // Example: Monday 08:00 to Wednesday 16:00 with an 08:00 to 16:00 Monday-to-Friday
                // template gives three days of 8 hours each, Monday, Tuesday and Wednesday, each
                // from 08:00 to 16:00.
                tempworkday.worktime = tempworkday.endtime - tempworkday.starttime;
                tempworkday.payrate = ispaid;
                tempworkday.comment = workdaycomment;
                generatedWorkdays.Add(tempworkday);
            }
            // The dialog returns true even when every day was skipped, so the caller may receive
            // an empty generatedWorkdays.
            this.DialogResult = true;
        }

        /// <summary>
        /// Vacation selected
        /// </summary>
        private void vacationradioButton_Checked(object sender, RoutedEventArgs e)
        {
            // The five type handlers set codes 1 to 5 with pay rates 1, 1, 0.8, 0 and 0. Each
            // generated day copies the code, the rate and the comment.
            this.eventID = 1;
            this.ispaid = 1;
            this.workdaycomment = RCP.Properties.Resources.textvacation;
        }
        /// <summary>
        /// Request leave selected
        /// </summary>
        private void requestradioButton_Checked(object sender, RoutedEventArgs e)
        {
            this.eventID = 2;
            this.ispaid = 1;
            this.workdaycomment = RCP.Properties.Resources.textrequestleave;
        }
        /// <summary>
        /// Health leave selected
        /// </summary>
        private void healthradioButton_Checked(object sender, RoutedEventArgs e)
        {
            // A health leave day is paid at 0.8 of the normal rate.
            this.eventID = 3;
            this.ispaid = 0.8f;
            this.workdaycomment = RCP.Properties.Resources.texthealthleave;
        }
        /// <summary>
        /// Absence selected
        /// </summary>
        private void absenceradioButton_Checked(object sender, RoutedEventArgs e)
        {
            // Absence and unpaid leave both carry a rate of 0 but keep different type codes and
            // comments.
            this.eventID = 4;
            this.ispaid = 0;
            this.workdaycomment = RCP.Properties.Resources.textabsence;
        }
        /// <summary>
        /// Unpaid leave selected
        /// </summary>
        private void unpaidleaveradioButton_Checked(object sender, RoutedEventArgs e)
        {
            this.eventID = 5;
            this.ispaid = 0;
            this.workdaycomment = RCP.Properties.Resources.textunpaidleave;
        }
        /// <summary>
        /// Set workday template
        /// </summary>
        private void templateworkdaybutton_Click(object sender, RoutedEventArgs e)
        {
            // The template given to getSettings starts with default dates and all day flags off,
            // and the method fills it in. A false result stops here without opening the editor.
            Templateworkday templatework = new Templateworkday(new DateTime(), new DateTime(), false, false, false);
            if (!databasecontrol.getSettings(templatework))
            {
                return;
            }
            // The editor runs modally while this dialog is disabled. The global settings are saved
            // only when the editor returns true.
            Addworkdaytemplate template = new Addworkdaytemplate(templatework);
            template.Owner = this;
            this.IsEnabled = false;
            template.ShowDialog();
            this.IsEnabled = true;
            if (template.DialogResult == true) //databasecontrol, set default settings
            {
                databasecontrol.setSettings(template.templateworkday);
            }
        }
        /// <summary>
        /// Set workday template for worker
        /// </summary>
        private void templateworkdayworkerbutton_Click(object sender, RoutedEventArgs e)
        {
            // Edits the selected worker's own template instead of the global one, so it needs a
            // token that is linked to a worker.
            if (tokenscomboBox.SelectedItem == null)
            {
                MessageBoxControl.ShowMessage(RCP.Properties.Resources.textpickaworker, "", MessageBoxButton.OK, MessageStyle.warning);
                return;
            }
            if ((tokenscomboBox.SelectedItem as Token).worker == null)
            {
                MessageBoxControl.ShowMessage(RCP.Properties.Resources.texthavetoconnectworkerfirst, "", MessageBoxButton.OK, MessageStyle.error);
                return;
            }

            Worker worker = (tokenscomboBox.SelectedItem as Token).worker;
            Addworkdaytemplate template = new Addworkdaytemplate(worker.templateworkday);
            template.Owner = this;
            this.IsEnabled = false;
            template.ShowDialog();
            this.IsEnabled = true;
            if (template.DialogResult == true) //databasecontrol, set worker settings
            {
                // The edited template replaces the worker's template in memory and is then written
                // through updateWorkerDefaultWorkday.
                worker.templateworkday = template.templateworkday;
                databasecontrol.updateWorkerDefaultWorkday(worker);
            }
        }
        /// <summary>
        /// Token selection event
        /// Set time from workday template
        /// </summary>
        private void tokenscomboBox_SelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            // The pickers are prefilled only while both are empty, so times the user has already
            // entered are not overwritten.
            if(starttimepicker.Value != null || endtimepicker.Value != null)
            {
                return;
            }
            // The worker's own template takes priority. The global settings are used only when the
            // worker's template is empty, and nothing is filled in if both are empty.
            if ((tokenscomboBox.SelectedItem as Token).worker != null)
            {
                Worker worker = (tokenscomboBox.SelectedItem as Token).worker;
                if (worker.templateworkday.IsEmpty() == false)
                {
                    setTimeFromTemplate(worker.templateworkday);
                    return;
                }
                Templateworkday templateworkday = new Templateworkday();
                databasecontrol.getSettings(templateworkday);
                if (!templateworkday.IsEmpty())
                {
                    setTimeFromTemplate(templateworkday);
                }
            }
        }
        /// <summary>
        /// Set time from workday template
        /// </summary>
        private void setTimeFromTemplate(Templateworkday templateworkday)
        {
            // Only the hour and minute are taken from the template and placed on today's date. An
            // 08:00 to 16:00 template gives today 08:00 and today 16:00, with seconds at zero.
            var start = DateTime.Today;
            var end = DateTime.Today;
            start = start.Add(new TimeSpan(templateworkday.starttime.Hour, templateworkday.starttime.Minute, 0));
            end = end.Add(new TimeSpan(templateworkday.endtime.Hour, templateworkday.endtime.Minute, 0));
            starttimepicker.Value = start;
            endtimepicker.Value = end;
        }
    }
}
