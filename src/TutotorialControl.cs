/*
 * Shows a one-time tutorial message for tabs 0 to 4, each guarded by its own setting flag.
 */
using System.Windows;

namespace RCP
{
    public class TutotorialControl
    {
        /// <summary>
        /// When the tab's flag is set, the flag is cleared, the tab's text is shown and the
        /// settings are saved. Each tutorial therefore appears once until SetTutorialSettingTrue
        /// sets the flags again. A cleared flag or any other index returns without showing or
        /// saving. The dialog is not awaited, so Save runs while it is still open.
        /// </summary>
        public static void ShowTutorialIfSet(MahApps.Metro.Controls.MetroWindow window,int tabIndex)
        {
            string tutorialText = "";
            switch (tabIndex)
            {
                case 0:
                    if (Properties.Settings.Default.tutorial0)
                    {
                        tutorialText = Properties.Resources.texttutorial0;
                        Properties.Settings.Default.tutorial0 = false;
                    }
                    else return;
                    break;
                case 1:
                    if (Properties.Settings.Default.tutorial1)
                    {
                        tutorialText = Properties.Resources.texttutorial1;
                        Properties.Settings.Default.tutorial1 = false;
                    }
                    else return;
                    break;
                case 2:
                    if (Properties.Settings.Default.tutorial2)
                    {
                        tutorialText = Properties.Resources.texttutorial2;
                        Properties.Settings.Default.tutorial2 = false;
                    }
                    else return;
                    break;
                case 3:
                    if (Properties.Settings.Default.tutorial3)
                    {
                        tutorialText = Properties.Resources.texttutorial3;
                        Properties.Settings.Default.tutorial3 = false;
                    }
                    else return;
                    break;
                case 4:
                    if (Properties.Settings.Default.tutorial4)
                    {
                        tutorialText = Properties.Resources.texttutorial4;
                        Properties.Settings.Default.tutorial4 = false;
                    }
                    else return;
                    break;
                default:
                    return;
            }
            MahApps.Metro.Controls.Dialogs.DialogManager.ShowMessageAsync(window, Properties.Resources.titletutorial, tutorialText);
            Properties.Settings.Default.Save();

        }
    }
}
