/*
 * Window with no code-behind logic beyond loading its XAML layout in the constructor.
 */
using MahApps.Metro.Controls;
using System.Windows;
using System.Windows.Controls;

namespace RCP
{
    /// <summary>
    /// Interaction logic for ProgressWindow.xaml
    /// </summary>
    public partial class Progresswindow : MetroWindow
    {
        public Progresswindow()
        {
            InitializeComponent();
        }
    }
}
