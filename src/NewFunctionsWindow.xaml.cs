/*
 * Feedback dialog: OK emails the slider rating and typed notes, then closes with a true result,
 * and Cancel closes with false.
 */
using MahApps.Metro.Controls;
using System.Windows;
using System.Windows.Controls;

namespace RCP
{
    /// <summary>
    /// Logika interakcji dla klasy NewFunctionsWindow.xaml
    /// </summary>
    public partial class NewFunctionsWindow : MetroWindow
    {
        private Emailcontrol Emailcontrol = new Emailcontrol();
        public NewFunctionsWindow()
        {
            InitializeComponent();
        }

        private void cancelbutton_Click(object sender, RoutedEventArgs e)
        {
            DialogResult = false;
        }

        private void okbutton_Click(object sender, RoutedEventArgs e)
        {   
            double score = slider.Value;
            string notes = changesTextBox.Text;
            // The double uses current culture formatting, so a value of 7.5 may appear with a
            // decimal comma.
            string content = "Ocena aplikacji " + score + "/10" + "\n"
                             + "Zmiany: " + notes;

            Emailcontrol.sendEmail("Suggested changes", content, "app-feedback@vendor.example");
            // DialogResult is set only after sendEmail returns, so an exception there leaves the
            // dialog open.
            DialogResult = true;
        }
    }
}
