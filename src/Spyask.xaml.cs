/*
 * Dialog whose checkbox starts from the spy setting. OK closes it with true, and the checkbox
 * value is not saved here.
 */
using System.Windows;
using System.Windows.Controls;

namespace RCP {
    /// <summary>
    /// Interaction logic for Spyask.xaml
    /// </summary>
    public partial class Spyask : MahApps.Metro.Controls.MetroWindow {
        public Spyask() {
            InitializeComponent();
            checkBox.IsChecked = Properties.Settings.Default.spy;
        }

        private void okbutton_Click(object sender, RoutedEventArgs e) {
            DialogResult = true;
        }

    }
}
