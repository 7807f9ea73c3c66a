/*
 * Shows the contact information with the application version put into the resource text, and
 * closes when OK is clicked.
 */
using MahApps.Metro.Controls;
using System.Windows;
using System.Windows.Controls;

namespace RCP
{
    /// <summary>
    /// Logika interakcji dla klasy ContactWindow.xaml
    /// </summary>
    public partial class ContactWindow : MetroWindow
    {
        public ContactWindow()
        {
            InitializeComponent();
            // The text resource takes the version as its format argument.
            contacttextBlock.Text = string.Format(Properties.Resources.textcontactwindow, Constants.appversion);
        }

        private void okbutton_Click(object sender, RoutedEventArgs e)
        {
            this.Close();
        }
    }
}
