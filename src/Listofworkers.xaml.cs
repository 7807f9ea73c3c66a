using System.Collections.Generic;
using System.Windows;

namespace RCP
{
    /// <summary>
    /// Picks one worker from the list; worker stays null on cancel.
    /// </summary>
    public partial class Listofworkers
    {
        public Worker worker { get; set; }

        public Listofworkers(List<Worker> workers)
        {
            InitializeComponent();
            workerslistBox.ItemsSource = workers;
        }

        private void okbutton_Click(object sender, RoutedEventArgs e)
        {
            if (workerslistBox.SelectedItem == null)
                return;
            worker = workerslistBox.SelectedItem as Worker;
            DialogResult = true;
        }
    }
}
