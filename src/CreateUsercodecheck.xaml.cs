/*
 * Asks the user to type a code that was sent to them and compares it with the code given to the
 * constructor. A match sets DialogResult to true, which closes the dialog. A mismatch shows an
 * error and keeps the dialog open, and Cancel closes it with false.
 */
using MahApps.Metro.Controls;
using System;
using System.Windows;
using System.Windows.Controls;

namespace RCP
{
    /// <summary>
    /// Logika interakcji dla klasy Createusercodecheck.xaml
    /// </summary>
    /// 
    public partial class Createusercodecheck : MetroWindow
    {
     
        string code;
        public Createusercodecheck(string code)
        {
            this.code = code;
            InitializeComponent();
        }

        private void okbutton_Click(object sender, RoutedEventArgs e)
        {
            // Spaces and line feeds are removed before the comparison, which is exact and
            // case-sensitive. For example, "12 34" matches the code "1234".
            if (codetextBox.Text.Replace(" ","").Replace("\n","") == code) 
            {
                this.DialogResult = true;
                
            }
                else
            {
           
                MessageBoxControl.ShowMessage(Properties.Resources.textcodeincorrenct, "", MessageBoxButton.OK, MessageStyle.error);
            }
        }

        private void cancelbutton_Click(object sender, RoutedEventArgs e)
        {
            DialogResult = false;
        }
    }
}
