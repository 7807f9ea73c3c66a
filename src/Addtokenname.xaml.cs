using System.Windows;

namespace RCP
{
    /// <summary>
    /// Dialog for adding or editing token name
    /// </summary>
    public partial class Addtokenname
    {
        /// <summary>
        /// Set only when OK is pressed; it stays null on cancel.
        /// </summary>
        public string tokenname { get; set; }
        /// <summary>
        /// Add token name constructor
        /// </summary>
        /// <param name="oldname">When editing name send old name to be shown in textbox</param>
        public Addtokenname(string oldname)
        {
            InitializeComponent();
            nametextBox.Text = oldname;
        }
        /// <summary>
        /// Close dialog and set token name and DialogResult
        /// </summary>
        /// <param name="sender">Sender</param>
        /// <param name="e">Arguments</param>
        private void okbutton_Click(object sender, RoutedEventArgs e)
        {
            // The text is taken as typed; an empty name is accepted.
            this.tokenname = nametextBox.Text;
            this.DialogResult = true;
        }
        /// <summary>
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
