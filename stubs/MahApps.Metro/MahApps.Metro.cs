// Stand-in for MahApps.Metro 1.x: only the members RCP's code and XAML use, on plain WPF.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Markup;
using System.Windows.Media;
using MahApps.Metro.Controls;

[assembly: XmlnsDefinition("http://metro.mahapps.com/winfx/xaml/controls", "MahApps.Metro.Controls")]

namespace MahApps.Metro.Controls
{
    public class MetroWindow : Window
    {
        bool showClose = true, showMin = true, showMax = true;
        public bool ShowCloseButton { get { return showClose; } set { showClose = value; Apply(); } }
        public bool ShowMinButton { get { return showMin; } set { showMin = value; Apply(); } }
        public bool ShowMaxRestoreButton { get { return showMax; } set { showMax = value; Apply(); } }

        // Plain windows hide min/max through ResizeMode and the close button with the caption.
        void Apply()
        {
            // Unlike MahApps, which hides each title-bar button on its own, this stub changes
            // nothing when only the minimize button is hidden and removes the whole title bar when
            // the close button is hidden.
            if (!showMin && !showMax) ResizeMode = ResizeMode.NoResize;
            else if (!showMax) ResizeMode = ResizeMode.CanMinimize;
            if (!showClose) WindowStyle = WindowStyle.None;
        }
    }

    public class SplitButton : ComboBox { }

    public static class TreeHelper
    {
        public static IEnumerable<DependencyObject> GetChildObjects(DependencyObject parent, bool forceUsingTheVisualTreeHelper)
        {
            if (parent == null) return Enumerable.Empty<DependencyObject>();
            if (forceUsingTheVisualTreeHelper || !(parent is FrameworkElement || parent is FrameworkContentElement))
                return Enumerable.Range(0, VisualTreeHelper.GetChildrenCount(parent)).Select(i => VisualTreeHelper.GetChild(parent, i));
            return LogicalTreeHelper.GetChildren(parent).OfType<DependencyObject>();
        }
    }
}

namespace MahApps.Metro.Controls.Dialogs
{
    public static class DialogManager
    {
        public static Task ShowMessageAsync(this MetroWindow window, string title, string message)
        {
            // This stub shows a plain MessageBox and its Task carries no result, unlike MahApps,
            // whose dialog returns a MessageDialogResult.
            return window.Dispatcher.InvokeAsync(() => MessageBox.Show(window, message, title)).Task;
        }
    }
}

namespace MahApps.Metro
{
    public class Accent
    {
        readonly Uri source;
        ResourceDictionary resources;
        public Accent(string name, Uri resourceAddress) { Name = name; source = resourceAddress; }
        public string Name { get; }
        public ResourceDictionary Resources => resources ?? (resources = source == null ? new ResourceDictionary() : new ResourceDictionary { Source = source });
    }

    public class AppTheme : Accent
    {
        public AppTheme(string name, Uri resourceAddress) : base(name, resourceAddress) { }
    }

    public static class ThemeManager
    {
        static readonly List<Accent> accents = new List<Accent>();
        // The plain controls of this stand-in need no theme resources: the one theme is empty.
        static readonly List<AppTheme> themes = new List<AppTheme> { new AppTheme("BaseLight", null) };

        public static bool AddAccent(string name, Uri resourceAddress)
        {
            if (GetAccent(name) != null) return false;
            accents.Add(new Accent(name, resourceAddress));
            return true;
        }

        public static Accent GetAccent(string name) => accents.FirstOrDefault(a => a.Name == name);

        public static Tuple<AppTheme, Accent> DetectAppStyle(Application app)
        {
            var merged = app.Resources.MergedDictionaries;
            return Tuple.Create(themes.FirstOrDefault(t => merged.Contains(t.Resources)) ?? themes[0],
                accents.FirstOrDefault(a => merged.Contains(a.Resources)));
        }

        public static void ChangeAppStyle(Application app, Accent newAccent, AppTheme newTheme)
        {
            var merged = app.Resources.MergedDictionaries;
            foreach (var old in themes.Concat(accents).Select(a => a.Resources).Where(merged.Contains).ToList())
                merged.Remove(old);
            merged.Add(newTheme.Resources);
            merged.Add(newAccent.Resources);
        }
    }
}
