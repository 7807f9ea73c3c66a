using System.Windows;

namespace RCP
{
    /// <summary>
    /// Asks what to do with a card held to the reader that has no worker. A card already stored
    /// (newcard false) cannot be kept as a card only.
    /// </summary>
    public partial class Foundnewtoken
    {
        public enum choices { newworker, existing, onlycard }
        public choices choice { get; set; }

        public Foundnewtoken(bool newcard)
        {
            InitializeComponent();
            if (!newcard)
                onlycardbutton.Visibility = Visibility.Collapsed;
        }

        private void choose(choices choice)
        {
            this.choice = choice;
            DialogResult = true;
        }

        private void newworkerbutton_Click(object sender, RoutedEventArgs e) { choose(choices.newworker); }
        private void existingbutton_Click(object sender, RoutedEventArgs e) { choose(choices.existing); }
        private void onlycardbutton_Click(object sender, RoutedEventArgs e) { choose(choices.onlycard); }
    }
}
