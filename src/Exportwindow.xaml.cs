/*
 * A dialog where the user picks workers, a date range, a format and whether to add pay. The
 * constructor preselects the workers and dates passed in. The click handler checks the choices,
 * asks for a file name and passes everything to ExportControl.export. A warning appears when the
 * choices are incomplete or nothing falls in the range, and the window closes only after a
 * successful write.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;

namespace RCP
{
    /// <summary>
    /// Export of the chosen workers' workdays in the chosen interval; the writing is ExportControl's.
    /// </summary>
    public partial class Exportwindow
    {
        private readonly List<Workday> workdays;
        private readonly ExportControl exportControl = new ExportControl();

        public Exportwindow(List<Worker> workers, List<Workday> workdays, List<Token> tokens, List<Worker> selectedWorkers, DateTime? start, DateTime? end)
        {
            InitializeComponent();
            this.workdays = workdays;
            workerslistBox.ItemsSource = workers;
            foreach (Worker worker in selectedWorkers)
                workerslistBox.SelectedItems.Add(worker);
            startdatepicker.SelectedDate = start;
            enddatepicker.SelectedDate = end;
        }

        private void exportbutton_Click(object sender, RoutedEventArgs e)
        {
            if (startdatepicker.SelectedDate == null || enddatepicker.SelectedDate == null || workerslistBox.SelectedItems.Count == 0)
            {
                MessageBoxControl.ShowMessage(Properties.Resources.textnodatatoexport, "", MessageBoxButton.OK, MessageStyle.warning);
                return;
            }
            // If no radio button is checked the format falls back to xls, and the enum name
            // becomes the extension in the filter and in DefaultExt.
            exportformats format = odsradioButton.IsChecked == true ? exportformats.ods : csvradioButton.IsChecked == true ? exportformats.csv
                : pdfradioButton.IsChecked == true ? exportformats.pdf : exportformats.xls;
            string label = format == exportformats.ods ? Properties.Resources.labelopenoffice : format == exportformats.csv ? Properties.Resources.labelcsv
                : format == exportformats.pdf ? Properties.Resources.labeldocumentpdf : Properties.Resources.labelmicrosoft;
            var dialog = new Microsoft.Win32.SaveFileDialog { Filter = label + "|*." + format, DefaultExt = format.ToString(), FileName = Properties.Resources.exportworktimetitle };
            if (dialog.ShowDialog(this) != true)
                return;
            try
            {
                // The start is taken at midnight and the end at the last tick of its day, so the
                // inclusive interval covers whole days: end day D becomes D at 23:59:59.9999999.
                if (!exportControl.export(format, dialog.FileName, workerslistBox.SelectedItems.Cast<Worker>().ToList(), workdays,
                    startdatepicker.SelectedDate.Value.Date, enddatepicker.SelectedDate.Value.Date.AddDays(1).AddTicks(-1), salarycheckBox.IsChecked == true))
                {
                    MessageBoxControl.ShowMessage(Properties.Resources.textnodatatoexport, "", MessageBoxButton.OK, MessageStyle.warning);
                    return;
                }
                DialogResult = true;
            }
            catch (Exception ex)
            {
                // Any failure while writing, such as an IOException from a file that cannot be
                // created, goes to ExceptionControl and the window stays open.
                new ExceptionControl(ex, Properties.Resources.exporterroroccured, false);
            }
        }
    }
}
