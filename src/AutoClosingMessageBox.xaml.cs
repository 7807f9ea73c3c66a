/*
 * Shows a coloured message window with its title-bar buttons hidden, which closes itself after
 * five seconds through a DispatcherTimer started in the constructor. The exit button closes it
 * sooner.
 */
using System;
using System.Windows;
using System.Windows.Media;
using System.Windows.Threading;
using MahApps.Metro.Controls;
using System.Windows.Controls;

namespace RCP
{
    /// <summary>
    /// Interaction logic for AutoClosingMessageBox.xaml
    /// </summary>
    public partial class AutoClosingMessageBox : MetroWindow
    {
        public int PositionCounter { get; set; }
        private DispatcherTimer timer = new DispatcherTimer();
        public AutoClosingMessageBox(System.Windows.Media.SolidColorBrush backcolor, string message)
        {
            InitializeComponent();
            backgroundBorder.Background = backcolor;
            ShowCloseButton = false;
            ShowMinButton = false;
            ShowMaxRestoreButton = false;
            MessageText.Text = message;
            SetTimerParametersAndStart();
        }

        private void SetTimerParametersAndStart()
        {
            // The five-second interval means the first Tick fires five seconds after construction
            // and closes the window.
            timer.Interval = new TimeSpan(0, 0, 5);
            timer.Tick += new EventHandler(Timer_Tick);
            timer.Start();
        }

        private void Timer_Tick(object sender, EventArgs e)
        {
            Close();
        }

        private void ExitButton_Click(object sender, RoutedEventArgs e)
        {
            // Stopping the timer first keeps a later Tick from calling Close again on the window
            // being closed.
            timer.Stop();
            Close();
        }
    }
}
