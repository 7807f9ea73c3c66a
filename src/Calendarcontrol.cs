/*
 * Draws a year calendar as a grid with one row per month and 31 day columns, where each cell's
 * background is picked by a byte day-type code held in the row's Month object. The constructor
 * builds everything once, in order: colours, legend, month labels and day columns, then twelve
 * empty Month rows bound to the grid. insertData later fills those rows for the year chosen in the
 * year combo box. It marks every cell as no data or as a nonexistent date, writes the workday
 * types, and then lays public holidays for the current culture on top. wipeCalendar swaps in fresh
 * Month objects and empties the reports grid.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using System.Globalization;
using System.Windows.Media;
using System.Windows.Shapes;
using System.Data;

namespace RCP
{
    public class Calendarcontrol
    {
        /// <summary>
        /// Owning window; every grid, panel and combo box this class reads or fills is reached
        /// through it.
        /// </summary>
        private MainWindow window;

        /// <summary>
        /// Row order is month order, so index 0 is January; createHolidays and insertData index it
        /// by month number minus one.
        /// </summary>
        public List<Month> monthslist = new List<Month>();

        /// <summary>
        /// Month names cut to three letters with the first letter upper-cased, so "january" becomes
        /// "Jan". Take(12) drops the thirteenth entry that MonthNames carries. The array's length
        /// of 12 sets how many rows and month labels are made.
        /// </summary>
        private readonly string[] monthsnames = DateTimeFormatInfo.CurrentInfo.MonthNames
                            .Select((s) => s.Length > 3 ? s.Substring(0, 3) : s)
                            .Take(12)
                            .Select((s) => s.First().ToString().ToUpper() + s.Substring(1)).ToArray();
        /// <summary>
        /// Filled in by createColors and read by (int)daytypes value, so position n holds the brush
        /// and legend text for the day type whose value is n.
        /// </summary>
        private List<Calendarcolor> colortypes = new List<Calendarcolor>();

        /// <summary>
        /// createCalendar has to run first because the column triggers and the legend read
        /// colortypes. The grid is then bound to the fresh, empty month rows.
        /// </summary>
        public Calendarcontrol(MainWindow Window)
        {
            window = Window;

            createCalendar();

            monthslist = createMonths();

            window.calendardataGrid.ItemsSource = monthslist;
        }

        /// <summary>
        /// Adds one empty entry per daytypes value and then fills each by casting the enum to an
        /// index. This works only while the enum values run 0 to count-1. Each resource key must
        /// exist as a Color in the application resources, or the cast throws.
        /// </summary>
        void createColors()
        {
            foreach (daytypes type in Enum.GetValues(typeof(daytypes)))
            {
                colortypes.Add(new Calendarcolor());
            }

            colortypes[(int)daytypes.nonexisting].color = new SolidColorBrush((Color)Application.Current.Resources["nonexistingcolor"]);
            colortypes[(int)daytypes.nonexisting].description = Properties.Resources.textdaynotexist;
            colortypes[(int)daytypes.normalwork].color = new SolidColorBrush((Color)Application.Current.Resources["normalworkcolor"]);
            colortypes[(int)daytypes.normalwork].description = Properties.Resources.textworkday;
            colortypes[(int)daytypes.vacation].color = new SolidColorBrush((Color)Application.Current.Resources["vacationcolor"]);
            colortypes[(int)daytypes.vacation].description = Properties.Resources.textvacation;
            colortypes[(int)daytypes.request].color = new SolidColorBrush((Color)Application.Current.Resources["requestcolor"]);
            colortypes[(int)daytypes.request].description = Properties.Resources.textrequestleave;
            colortypes[(int)daytypes.health].color = new SolidColorBrush((Color)Application.Current.Resources["healthcolor"]);
            colortypes[(int)daytypes.health].description = Properties.Resources.texthealthleave;
            colortypes[(int)daytypes.absence].color = new SolidColorBrush((Color)Application.Current.Resources["absencecolor"]);
            colortypes[(int)daytypes.absence].description = Properties.Resources.textabsence;
            colortypes[(int)daytypes.unpaidvacation].color = new SolidColorBrush((Color)Application.Current.Resources["unpaidvacationcolor"]);
            colortypes[(int)daytypes.unpaidvacation].description = Properties.Resources.textunpaidleave;
            colortypes[(int)daytypes.nodata].color = new SolidColorBrush((Color)Application.Current.Resources["nodatacolor"]);
            colortypes[(int)daytypes.nodata].description = Properties.Resources.textnodata;
            colortypes[(int)daytypes.holiday].color = new SolidColorBrush((Color)Application.Current.Resources["holidaycolor"]);
            colortypes[(int)daytypes.holiday].description = Properties.Resources.textholiday;
        }
        /// <summary>
        /// Makes one new Month per month name, so the result always has twelve rows.
        /// </summary>
        List<Month> createMonths()
        {
            List<Month> monthlist = new List<Month>();

            for (int i = 0; i < monthsnames.Length; i++)
            {
                Month month = new Month();

                //create month list
                monthlist.Add(month);
            }

            return monthlist;
        }
        /// <summary>
        /// Gets the public holiday dates of the given year for the current culture and marks those
        /// cells as holidays.
        /// </summary>
        void createHolidays(int year)
        {
            string loc = (CultureInfo.CurrentCulture).ToString();
            IDictionary<DateTime, string> isDictionary;
            // The match is on the exact culture name. ru-RU gets no holidays, and any culture not
            // listed falls back to the Polish holiday set.
            switch (loc)
            {
                case "pl-PL":
                    isDictionary = new PublicHoliday.PolandPublicHoliday().PublicHolidayNames(year);
                    break;
                case "de-DE":
                    isDictionary = new PublicHoliday.GermanPublicHoliday().PublicHolidayNames(year);
                    break;
                case "en-GB":
                    isDictionary = new PublicHoliday.UKBankHoliday().PublicHolidayNames(year);
                    break;
                case "en-US":
                    isDictionary = new PublicHoliday.USAPublicHoliday().PublicHolidayNames(year);
                    break;
                case "ru-RU":
                    isDictionary = new Dictionary<DateTime, string>();
                    break;
                case "fr-FR":
                    isDictionary = new PublicHoliday.FrancePublicHoliday().PublicHolidayNames(year);
                    break;
                default:
                    isDictionary = new PublicHoliday.PolandPublicHoliday().PublicHolidayNames(year);
                    break;
            }



            // Only the month and day of each key are used. The cell at [month-1][day-1] is
            // overwritten whatever it held before, so a holiday replaces a recorded workday type.
            foreach (KeyValuePair<DateTime, string> day in isDictionary)
            {
                monthslist[day.Key.Month-1].days[day.Key.Day-1] = (byte)(daytypes.holiday);
            }

        }
        /// <summary>
        /// One legend row per day type, with a 20x25 swatch in that type's brush and its
        /// description beside it.
        /// </summary>
        void createLegend()
        {
            foreach (daytypes type in Enum.GetValues(typeof(daytypes)))
            {
                StackPanel sp = new StackPanel();
                sp.Orientation = Orientation.Horizontal;
                Rectangle rect = new Rectangle { Width = 20, Height = 25, Fill = colortypes[(int)type].color, Stroke = Brushes.Black, StrokeThickness = 1 };
                Label label = new Label();
                label.FontSize = 10;
                label.Content = colortypes[(int)type].description;

                sp.Children.Add(rect);
                sp.Children.Add(label);
                window.legendstackpanel.Children.Add(sp);
            }
        }
        /// <summary>
        /// Builds the fixed parts of the calendar. It puts month labels in the months panel and
        /// adds 31 day columns to the grid.
        /// </summary>
        void createCalendar()
        {
            createColors();
            createLegend();

            //add month names
            foreach (String month in monthsnames)
            {

                Label monthtext = new Label();
                monthtext.Content = month;
                monthtext.FontSize = 10;
                monthtext.HorizontalContentAlignment = HorizontalAlignment.Right;
                monthtext.ClipToBounds = false;
                monthtext.Padding = new Thickness(0, -2, 0, 0);
                monthtext.HorizontalAlignment = HorizontalAlignment.Right;
                monthtext.Height = 25;

                window.monthsstackpanel.Children.Add(monthtext);
            }

            //calendar
            {
                // Column i shows day i of each month. Its header runs 1 to 31, while its binding
                // index runs 0 to 30.
                for (int i = 1; i <= 31; i++)
                {
                    DataGridTemplateColumn dayscolumn = new DataGridTemplateColumn();
                    dayscolumn.Header = i.ToString();
                    Style style = new Style();
                    style.TargetType = typeof(DataGridCell);

                    // Each day type adds one DataTrigger to the column's cell style. When the
                    // bound byte equals that type's value, the cell background is set to the
                    // matching brush.
                    foreach (daytypes type in Enum.GetValues(typeof(daytypes)))
                    {
                        DataTrigger trigger = new DataTrigger();

                        // The path indexes the row's days collection, so column 3 binds "days[2]".
                        Binding binding = new Binding("days" + "[" + (i - 1) + "]");
                        binding.Mode = BindingMode.Default;
                        binding.UpdateSourceTrigger = UpdateSourceTrigger.PropertyChanged;
                        trigger.Binding = binding;

                        // Stored as a byte so the trigger's equality test matches the byte
                        // elements of days.
                        trigger.Value = (byte)type;
                        Setter setter = new Setter();

                        setter.Property = DataGridCell.BackgroundProperty;
                        setter.Value = colortypes[(int)type].color;
                        trigger.Setters.Add(setter);
                        style.Triggers.Add(trigger);
                    }

                    dayscolumn.CellStyle = style;
                    window.calendardataGrid.Columns.Add(dayscolumn);
                }
            }
        }

        /// <summary>
        /// Rebuilds every month row for the year chosen in yearcomboBox from the given workdays,
        /// then adds holidays and redraws the grid. If no year is chosen, it shows a prompt and
        /// returns with the grid unchanged.
        /// </summary>
        public void insertData(List<Workday> workdays)
        {

            if (window.yearcomboBox.SelectedItem == null)
            {
                MessageBoxControl.ShowMessage(Properties.Resources.textpickyear, "", MessageBoxButton.OK, MessageStyle.defaultstyle);
                return;
            }

            // The year is read from the selected ComboBoxItem's content, which must convert to an
            // integer.
            int year = Convert.ToInt32(((ComboBoxItem)window.yearcomboBox.SelectedItem).Content);

            for (int i = 0; i < monthsnames.Length; i++)
            {
                for (int j = 0; j < 31; j++)
                {
                    // Each cell is first reset to no data, so nothing from a previous year is left
                    // behind.
                    monthslist[i].days[j] = (byte)(daytypes.nodata);

                    // The DateTime constructor is used as a validity test. For example, 30
                    // February throws, and that cell becomes nonexisting.
                    try
                    {
                        DateTime testdate = new DateTime(year, i + 1, j + 1);
                    }
                    catch (Exception)
                    {
                        monthslist[i].days[j] = (byte)daytypes.nonexisting;
                    }
                }

                // This loop sits inside the month loop, so it runs once per month. Each month
                // reset above is followed by writing its workdays again in the same pass, so every
                // month ends up holding its workdays. Only the month and day of starttime are
                // used, not its year.
                foreach (Workday result in workdays)
                {
                    // The stored day type is the workday's typebyte plus one.
                    monthslist[result.starttime.Month - 1].days[result.starttime.Day - 1] = (byte)(result.typebyte + 1);
                }
            }
            // Holidays come after the workdays so that they take precedence.
            createHolidays(year);
            window.calendardataGrid.ItemsSource = monthslist;
            // The same list instance is assigned again, so Refresh is what makes the grid re-read
            // the changed rows.
            window.calendardataGrid.Items.Refresh();
        }
        /// <summary>
        /// Clears every day mark from the calendar grid and unbinds the reports grid.
        /// </summary>
        public void wipeCalendar()
        {
            wipeMonths();
            window.calendardataGrid.ItemsSource = monthslist;
            window.calendardataGrid.Items.Refresh();
            window.calendarreportsdataGrid.ItemsSource = null;
        }
        /// <summary>
        /// Replaces each entry rather than the list itself, which keeps monthslist as the same
        /// object the grid is bound to.
        /// </summary>
        void wipeMonths()
        {
            for (int i = 0; i < monthslist.Count; i++)
                monthslist[i] = new Month();
        }
    }



}
