using System;
using System.Linq;
using System.Windows;

namespace RCP
{
    /// <summary>
    /// Add token manually dialog class
    /// </summary>
    public partial class Addtokenmanually
    {
        /// <summary>
        /// Reference to MainWindowViewModel
        /// </summary>
        public MainWindowViewModel MainWindowViewModel;
        /// <summary>
        /// Token to return 
        /// </summary>
        public Token tokentoreturn { get; set; }
        /// <summary>
        /// Auxiliary token methods
        /// </summary>
        Token tokenmethods = new Token();
        /// <summary>
        /// Add token manually dialog constructor
        /// </summary>
        /// <param name="dataprocess">Referenece to MainWindowViewModel</param>
        public Addtokenmanually(MainWindowViewModel dataprocess)
        {
            MainWindowViewModel = dataprocess;
            InitializeComponent();
        }
        /// <summary>
        /// Validate input
        /// </summary>
        /// <returns>True if input is validated</returns>
        private bool validateInput()
        {
            // MaxLength caps input at 10 characters, so this rejects anything shorter. The RFID
            // must be exactly 10 characters.
            if(textBox.Text.Length != 10)
            {
                MessageBoxControl.ShowMessage(RCP.Properties.Resources.textRFIDmustcontain, "", MessageBoxButton.OK, MessageStyle.warning);
                return false;
            }
            try
            {
                // This is only a format check; the byte array is discarded. Any exception from the
                // conversion counts as invalid input.
                tokenmethods.StringToByteArray(textBox.Text);
            }
            catch(Exception error)
            {
                new ExceptionControl(error, RCP.Properties.Resources.textentercorrectRFID, false);
                return false;
            }

            // Rejects a duplicate when an existing token's RFIDstring equals the typed text.
            if (MainWindowViewModel.tokenslist.Any(item => item.RFIDstring == textBox.Text))
            {
                MessageBoxControl.ShowMessage(RCP.Properties.Resources.texttokenalreadyexist, "", MessageBoxButton.OK, MessageStyle.warning);
                return false;
            }

            // tokentoreturn is set only after every check passes, so callers should read it only
            // when DialogResult is true.
            this.tokentoreturn = new Token(textBox.Text, 0, "");

            return true;
        }
        /// <summary>
        /// Cancel button click event
        /// Close dialoge
        /// </summary>
        /// <param name="sender">Sender</param>
        /// <param name="e">Arguments</param>
        private void cancelbutton_Click(object sender, RoutedEventArgs e)
        {
            this.DialogResult = false;
        }
        /// <summary>
        /// OK button click event
        /// Validate input and if input va,id - close dialog
        /// </summary>
        /// <param name="sender">Sender</param>
        /// <param name="e">Arguments</param>
        private void okbutton_Click(object sender, RoutedEventArgs e)
        {
            if (!validateInput())
            {
                return;
            }

            // Setting DialogResult closes the modal dialog; on a failed validation it stays open.
            this.DialogResult = true;
        }
    }

}
