/*
 * Dialog for editing a Templateworkday: start and end times typed as HH:mm, plus three day-group
 * check boxes. The constructor that takes a template fills the fields from it. If that template is
 * empty, it fills in 08:00, 16:00 and Monday to Friday instead and shows a not-set label. On OK,
 * validateInput checks the text format and convertTextboxes parses both times. It then builds the
 * templateworkday property, which callers read once DialogResult is true.
 */
using System;
using System.Linq;
using System.Windows;

namespace RCP
{
    /// <summary>
    /// Add workday template dialog
    /// </summary>
    public partial class Addworkdaytemplate
    {
        /// <summary>
        /// checbox monfri
        /// </summary>
        public bool monfri;
        /// <summary>
        /// checbox saturday
        /// </summary>
        public bool saturday;
        /// <summary>
        /// checbox sunday
        /// </summary>
        public bool sunday;
        /// <summary>
        /// Add work day dialog constructor
        /// </summary>
        public Addworkdaytemplate()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Default setup for workday template
        /// </summary>
        public Addworkdaytemplate(Templateworkday templateworkday)
        {
            InitializeComponent();
            if (!templateworkday.IsEmpty())
            {
                // Times are shown zero-padded, so 8:05 appears as 08:05.
                this.starttextBox.Text = templateworkday.starttime.Hour.ToString("00") + ":" + templateworkday.starttime.Minute.ToString("00");
                this.endtextBox.Text = templateworkday.endtime.Hour.ToString("00") + ":" + templateworkday.endtime.Minute.ToString("00");
                this.moncheckBox.IsChecked = templateworkday.monfri;
                this.satcheckBox.IsChecked = templateworkday.saturday;
                this.suncheckBox.IsChecked = templateworkday.sunday;
            }
            else
            {
                this.starttextBox.Text = "08:00";
                this.endtextBox.Text = "16:00";
                this.moncheckBox.IsChecked = true;
                this.satcheckBox.IsChecked = false;
                this.suncheckBox.IsChecked = false;
                this.labeltemplateNotSet.Visibility = Visibility.Visible;
            }
        }
        /// <summary>
        /// Start time math
        /// </summary>
        public DateTime starttime { get; set; }
        /// <summary>
        /// End time mathc
        /// </summary>
        public DateTime endtime { get; set; }
        /// <summary>
        /// Workday template to return
        /// </summary>
        public Templateworkday templateworkday { get; set;  }
        /// <summary>
        ///  Extract datetime form textbox string
        /// </summary>
        private bool convertTextboxes()
        {
            // The text is split at the first colon, so 8:30 gives hour 8 and minute 30, stored as
            // 2000-01-01 08:30:00. Only the time of day carries meaning, since the date is fixed.
            int index = starttextBox.Text.IndexOf(":");
            string hour = starttextBox.Text.Substring(0, index);
            string minute = starttextBox.Text.Substring(index + 1);
            try
            {
                // A non-numeric part or an out-of-range value such as 25:00 throws inside the try.
                // The error is reported through ExceptionControl and the conversion stops.
                starttime = new DateTime(2000, 1, 1, Convert.ToInt32(hour), Convert.ToInt32(minute), 0);
            }
            catch (Exception e)
            {
                new ExceptionControl(e, RCP.Properties.Resources.textenterstarttime, false);
                return false;
            }
            index = endtextBox.Text.IndexOf(":");
            hour = endtextBox.Text.Substring(0, index);
            minute = endtextBox.Text.Substring(index + 1);
            try
            {
                endtime = new DateTime(2000, 1, 1, Convert.ToInt32(hour), Convert.ToInt32(minute), 0);
            }
            catch (Exception e)
            {
                new ExceptionControl(e, RCP.Properties.Resources.textenterendtime, false);
                return false;
            }
            this.monfri = moncheckBox.IsChecked.Value;
            this.saturday = satcheckBox.IsChecked.Value;
            this.sunday = suncheckBox.IsChecked.Value;
            // The template is built only after both times have parsed, so a failed conversion
            // leaves the earlier templateworkday value in place.
            this.templateworkday = new Templateworkday(this.starttime, this.endtime, this.monfri, this.saturday, this.sunday);
            return true;
        }
        /// <summary>
        /// Input validation and convert textboxes
        /// </summary>
        private bool validateInput()
        {
            // The colon checks come first because otherwise IndexOf returns -1, and Substring(0,
            // -1) in convertTextboxes would throw outside its try blocks.
            if(!starttextBox.Text.Contains(":"))
            {
                MessageBoxControl.ShowMessage(RCP.Properties.Resources.textincorrectformatstart, "", MessageBoxButton.OK, MessageStyle.error);
                return false;
            }
            if (!endtextBox.Text.Contains(":"))
            {
                MessageBoxControl.ShowMessage(RCP.Properties.Resources.textincorrectformatend, "", MessageBoxButton.OK, MessageStyle.error);
                return false;
            }
            if (!convertTextboxes())
            {
                return false;
            }
            return true;
        }
        /// <summary>
        /// Ok button click event
        /// Validate input and close dialog
        /// </summary>
        /// <param name="sender">Sender</param>
        /// <param name="e">Arguments</param>
        private void okbutton_Click(object sender, RoutedEventArgs e)
        {
            if (!validateInput())
            {
                return;
            }
            // convertTextboxes has already read these check boxes. They are read again here to set
            // the public fields before the dialog closes.
            this.monfri = moncheckBox.IsChecked.Value;
            this.saturday = satcheckBox.IsChecked.Value;
            this.sunday = suncheckBox.IsChecked.Value;
            this.DialogResult = true;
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
    }
}
