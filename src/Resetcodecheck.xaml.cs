/*
 * Dialog that closes with true only when the typed text matches the code passed to its
 * constructor.
 */
using System;
using System.Windows;
using System.Windows.Controls;

namespace RCP {
    /// <summary>
    /// Interaction logic for Resetcodecheck.xaml
    /// </summary>
    public partial class Resetcodecheck :MahApps.Metro.Controls.MetroWindow {
        public Resetcodecheck(string code) {
            this.code = code;
            InitializeComponent();
        }
        private string code {
            get;
            set;
        }

        /// <summary>
        /// Spaces and line feeds are stripped before an exact, case-sensitive comparison, so "12
        /// 34" matches "1234". On a mismatch an error box shows and the dialog stays open.
        /// </summary>
        private void okbutton_Click(object sender, RoutedEventArgs e) {
            if (codetextBox.Text.Replace(" ", "").Replace("\n", "") == code) {
                DialogResult = true;
            } else {
                MessageBoxControl.ShowMessage(Properties.Resources.textcodeincorrenct, "", MessageBoxButton.OK, MessageStyle.error);
            }
        }

        private void cancelbutton_Click(object sender, RoutedEventArgs e) {
            this.DialogResult = false;
        }
    }
}
