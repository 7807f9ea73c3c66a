/*
 * Static helpers let view-model code show messages without holding window references. ShowMessage
 * builds a modal, styled box. ShowAutoClosingMessage creates non-modal alerts owned by the main
 * window and stacks them upward from its bottom edge. ActiveAutoCloseWindowsCounter is the state
 * shared by showing and closing: each show takes the next slot, and the close handler empties the
 * stack only when the most recently shown alert closes.
 */
using MahApps.Metro.Controls;
using System;
using System.Linq;
using System.Windows;
using System.Media;
using System.Windows.Media;

namespace RCP
{
    //всплывающие окна с сообщениями должны создаваться через этот класс
    //позволяет использовать классы зависимые от UI в основном классе без наруенения патерна MVVM
    //http://www.codeproject.com/Articles/601143/Completely-decoupling-a-WPF-MVVM-Application-from
    
    public sealed class MessageBoxControl
    {
        private MessageBoxControl _Instance = null;

        public static int ActiveAutoCloseWindowsCounter { get; private set; }

        public MessageBoxControl Instance
        {
            get { if (null == _Instance) { _Instance = new MessageBoxControl(); } return (_Instance); }
            set { _Instance = value; }
        }

        private MessageBoxControl() { }

        public static MessageBoxResult ShowMessage(string message, string caption, MessageBoxButton button = MessageBoxButton.OK, MessageStyle styleEnum = MessageStyle.defaultstyle)
        {
            ResourceDictionary dict = new ResourceDictionary();
            dict.Source = new System.Uri("Dictionary1.xaml", UriKind.Relative);

            MessageBoxImage image;
            Style style;
            switch (styleEnum)
            {
                case MessageStyle.error:
                    style = (Style)dict["MessageBoxStyleError"];
                    image = MessageBoxImage.Hand;
                    break;

                case MessageStyle.warning:
                    style = (Style)dict["MessageBoxStyleWarning"];
                    image = MessageBoxImage.Exclamation;
                    break;
                    
                case MessageStyle.defaultstyle:
                default:
                    style = (Style)dict["MessageBoxStyle1"];
                    image = MessageBoxImage.None;
                    break;
            }

            return Xceed.Wpf.Toolkit.MessageBox.Show(message, caption, button, image, style);

            
        }
        /// <summary>
        /// Показывает внизу окна сообщение.
        /// </summary>
        
        public static void ShowAutoClosingMessage(string message, string caption, MessageStyle styleEnum = MessageStyle.alertdefault)
        {
            ResourceDictionary dict = new ResourceDictionary();
            dict.Source = new System.Uri("Dictionary1.xaml", UriKind.Relative);

            SolidColorBrush color;
            Window mainwindow = Application.Current.MainWindow;

            switch (styleEnum)
            {
                case MessageStyle.alerterror:
                    // FindResource throws if the key is not found, and the as cast gives null if
                    // the resource is not a SolidColorBrush.
                    color = mainwindow.FindResource("alerterror") as SolidColorBrush;
                    break;

                case MessageStyle.alertwarning:
                    color = mainwindow.FindResource("alertwarning") as SolidColorBrush;
                    break;
                    
                case MessageStyle.alertdefault:
                default:
                    color = mainwindow.FindResource("alertdefault") as SolidColorBrush;
                    break;
            }

            AutoClosingMessageBox autoclosingwindow = new AutoClosingMessageBox(color, message);
            autoclosingwindow.Owner = mainwindow;
            // Each active alert pushes the new one up by one height above a 25 unit margin: with
            // ActualHeight 600, Height 50 and counter 2, Top is 600 - 50 - 25 - 100 = 425.
            autoclosingwindow.Top =  mainwindow.ActualHeight - autoclosingwindow.Height - 25 - autoclosingwindow.Height * ActiveAutoCloseWindowsCounter;
            autoclosingwindow.Left = (mainwindow.ActualWidth - autoclosingwindow.Width) / 2;


            // The main window's own offset is added only in the Normal state, so a maximized or
            // minimized window uses the relative values as they are.
            if (mainwindow.WindowState == WindowState.Normal)
            {
                autoclosingwindow.Top = autoclosingwindow.Top + mainwindow.Top;
                autoclosingwindow.Left = autoclosingwindow.Left + mainwindow.Left;
            }

            ActiveAutoCloseWindowsCounter++;

            autoclosingwindow.PositionCounter = ActiveAutoCloseWindowsCounter;
            autoclosingwindow.Closed += AutoClosingWindowClosed;
            autoclosingwindow.Show();
     
        }

        private static void AutoClosingWindowClosed(object sender, EventArgs e)
        {
            var window = sender as AutoClosingMessageBox;
            // Only the newest alert resets the stack: with alerts 1, 2 and 3 open, closing 2
            // changes nothing, while closing 3 sets the counter to 0, so the next alert takes the
            // bottom slot even if 1 is still open.
            if (window.PositionCounter == ActiveAutoCloseWindowsCounter)
            {
                ActiveAutoCloseWindowsCounter = 0;
            }
        
        }
    }
}
