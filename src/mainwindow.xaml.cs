using System;
using System.CodeDom.Compiler;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Threading.Tasks;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Markup;
using System.Windows.Media.Imaging;
using System.Windows.Threading;
using MahApps.Metro;
using MahApps.Metro.Controls.Dialogs;
using NAppUpdate.Framework.Common;

namespace RCP
{
    /// <summary>
    /// Logika interakcji dla klasy MainWindow.xaml
    /// </summary>
    public partial class MainWindow : MahApps.Metro.Controls.MetroWindow
    {
        #region ELEMENTS
        static Parser parser = new Parser();
        static USB usb = new USB(parser);
        static WorkTimeProcess workTimeProcess = new WorkTimeProcess();
        static Device Device = new Device(usb, parser);
        static MainWindowViewModel MainWindowViewModel = new MainWindowViewModel(workTimeProcess);
        static DatabaseControl databaseControl = new DatabaseControl(MainWindowViewModel);
        static Authentication authentication = new Authentication(databaseControl);
        static UpdateControl updateControl = new UpdateControl();
        static ExportControl exportControl = new ExportControl();
        static private Calendarcontrol calendarControl;
        static LanguageControl languageControl = new LanguageControl();
        static OnlineReporting onlineReporting = new OnlineReporting();
        static FileControl fileControl = new FileControl();
        static OldRCPDataParser oldRCPDataParser = new OldRCPDataParser();

        static bool workdayslistdoubleclick = true;

        #endregion

        #region Initialize

        public MainWindow()
        {
            InitializeComponent();
        }

        private double startwindowwidth;
        private double startwindowheight;
        private void getWindowSize()
        {
            startwindowwidth = this.Width;
            startwindowheight = this.Height;
        }

        private void Window_Loaded(object sender, RoutedEventArgs e)
        {
            FrameworkElement.LanguageProperty.OverrideMetadata(typeof(FrameworkElement),
            new FrameworkPropertyMetadata(XmlLanguage.GetLanguage(System.Globalization.CultureInfo.CurrentCulture.IetfLanguageTag)));

            Device.startTimerRFID(1);

            Device.RFIDcardapplied += new EventHandler<byte[]>(RFIDCardApplied);
            Device.progressbartoupdate += new EventHandler<Progressargs>(OnProgressbarToUpdate);
            Device.timerRfidFailedPing += SetConnectButtonVisual;
            MainWindowViewModel.eventslistready += new EventHandler<EventsListArgs>(OnEventsListReady);
            MainWindowViewModel.tokenschanged += new EventHandler<Tokenargs>(OnTokensChanged);
            MainWindowViewModel.workdaylistchanged += new EventHandler<Workdaysargs>(OnWorkdayslistchanged);

            authentication.authattempt += new EventHandler<string>(OnAuthAttempt);

            usb.timeoutoccured += Device.TimeoutOccured;

            usb.timeoutoccured += SetConnectButtonVisual;

            calendarControl = new Calendarcontrol(this);
            setDefaultDate();
            parser.setDatabasecontrol(databaseControl);
            databaseControl.connect(!Properties.Settings.Default.firsttime);
            databaseControl.repairDatabaseIfNeeded();

            databaseControl.importWorkers(MainWindowViewModel.workerslist);
            databaseControl.importTokens(MainWindowViewModel.tokenslist);
            databaseControl.importActions(MainWindowViewModel.eventslist);
            databaseControl.importDeletedActions(MainWindowViewModel.deletedeventslist);
            databaseControl.importWorkdays(MainWindowViewModel.workdayslist);
            databaseControl.ifNotExistCreateUUID();
            databaseControl.createHardwareVersionIfNotExists();


            workTimeProcess.databasecontrol =databaseControl;
            MainWindowViewModel.prepareWorkDaysData();
            firstRunActivities();
            refreshWorkerslist();
            refreshTokenslist();
            refreshEventslist(Properties.Settings.Default.showdeleted);
            refreshWorkdayslist();
            fillYearCombobox();
            fillLanguageBox();
            fillCompanyInfo();

            SetDeletedEventsCheckbox();

            ContainersControl.SetDataGrids(new DataGrid[] { workersdataGrid,tokensdataGrid,eventsworkerslistView,eventslistView,calendarreportsdataGrid,reportsworkerslistView,workdaylistView });

            ThemeManager.AddAccent("AccentColorBrush", new Uri("pack://application:,,,/Customaccenttabcontrol.xaml"));
            var theme = ThemeManager.DetectAppStyle(Application.Current);
            ThemeManager.ChangeAppStyle(Application.Current, ThemeManager.GetAccent("AccentColorBrush"), theme.Item1);

            ContainersControl.HidSpecificColumnsInDataGrids();
        }

        private void firstRunActivities()
        {
            DisableAndExecute(() => { 
            Spy.start();

            searchupdatescheckBox.IsChecked = Properties.Settings.Default.lookupdates;

            if (Properties.Settings.Default.firsttime == true)
            {
                Spyask spyask = new Spyask();
                spyask.Owner = this;
                spyask.ShowDialog();
                if (spyask.DialogResult == true)
                {
                    Properties.Settings.Default.spy= spyask.checkBox.IsChecked.Value ;
                    Properties.Settings.Default.firsttime = false;
                    Properties.Settings.Default.Save();
                }
                showWelcomeDialog();

            }

            if (Properties.Settings.Default.lookupdates)
            {
                updateControl.askForUpdate(false);
            }
            });
        }


        #endregion
        #region CONNECT


        private async Task<bool> ConnectProcedure()
        {
            usb.findAndEnterHID();
            await Task.Delay(1000);
            if (!usb.findAndOpenHID())
            {
                return false;
            }
            Device.resetLastRFIDDevice();
            Spy.connectingcounter++;
            await Task.Delay(100);
            string hardversion;
            if (Device.getHardwareVersion(out hardversion))
            {
                databaseControl.updateHardwareVersion(hardversion);
            }
            if(hardversion== Constants.E303VersionString)
            {
                deleteeventsdevicebutton.Visibility = Visibility.Visible;
            }

            return true;
        }

        private async Task AfterConnectProcedure()
        {
            if (MessageBoxControl.ShowMessage(Properties.Resources.textsynchronizedevice, Properties.Resources.textquestion, MessageBoxButton.YesNo, MessageStyle.defaultstyle) == MessageBoxResult.Yes)
            {
                Device.synchroniseDevice();
            }

            if (MessageBoxControl.ShowMessage(Properties.Resources.textreadevents, Properties.Resources.textquestion, MessageBoxButton.YesNo, MessageStyle.defaultstyle) == MessageBoxResult.Yes)
            {
                sendbutton.IsEnabled = false;
                startoverbutton.IsEnabled = false;
                progressbar.Visibility = Visibility.Visible;

                Task<List<Abstractevent>> mytask = new Task<List<Abstractevent>>(() =>
                {
                    return Device.readEventsFromDevice();
                }, TaskCreationOptions.LongRunning);

                mytask.Start();

                List<Abstractevent> recivedevents = await mytask;
                MainWindowViewModel.ProcessNewEvents(recivedevents);
                DrawCalendar();
                progressbar.Visibility = Visibility.Hidden;
                sendbutton.IsEnabled = true;
                startoverbutton.IsEnabled = true;
            }
            Device.startTimerRFID(1);

        }


        private async Task DisconnectProcedure()
        {
            Device.stopTimerRFID();
            if(Device.hardwareVersion == Constants.E303VersionString)
                usb.sendToDevice(parser.createDisconnectFrame());
            usb.disconnect();
            usb.dispose();
        }

        private async void connect_Click(object sender, RoutedEventArgs e)
        {
            if (usb.state() == false)
            {
                if ((await ConnectProcedure()))
                {
                    connectButtonImage.Source = new BitmapImage(new Uri("/icons/appbar.transit.connection.departure.png",UriKind.Relative));
                    connectButtonText.Text= Properties.Resources.buttondisconnect;
                    await AfterConnectProcedure();
                }
            }
            else
            {
                await DisconnectProcedure();
                connectButtonImage.Source = new BitmapImage(new Uri("/icons/appbar.connect.png", UriKind.Relative));
                connectButtonText.Text = Properties.Resources.connectbutton;
            }           
        }

        #endregion

        #region DOWNLOAD EVENTS

        private async void send_Click(object sender, RoutedEventArgs e)
        {

            sendbutton.IsEnabled = false;
            startoverbutton.IsEnabled = false;
            progressbar.Visibility = Visibility.Visible;

            Task<List<Abstractevent>> mytask = new Task<List<Abstractevent>>(() =>
            {
                return Device.readEventsFromDevice();
            }, TaskCreationOptions.LongRunning);

            mytask.Start();
            
            List<Abstractevent> recivedevents = await mytask;
            MainWindowViewModel.ProcessNewEvents(recivedevents);
            DrawCalendar();

            progressbar.Visibility = Visibility.Collapsed;

            sendbutton.IsEnabled = true;
            startoverbutton.IsEnabled = true;

        }
        #endregion

        private void debugbutton_Click(object sender, RoutedEventArgs e)
        {
            DisableAndExecute(() => {
                Window addwindow = new Addworkdaytemplate();
                addwindow.Owner = this;
                addwindow.ShowDialog();
            });
        }
        #region EVENTS


        public void OnProgressbarToUpdate(object source, Progressargs args)
        {
            if (progressbar.Dispatcher.CheckAccess())
                progressbar.Value = args.percent;
            else
                progressbar.Dispatcher.Invoke(new Action(() => { progressbar.Value = args.percent; }));
        }
        public void OnAuthAttempt(object source, string state)
        {
            versionlabel.Content = Properties.Resources.titleplusversion + " - " + state;
        }
        public void OnEventsListReady(object sender, EventsListArgs args)
        {
            if (eventslistView.Dispatcher.CheckAccess())
            {
                DateTime endtimewithhours = enddatepicker.SelectedDate.Value.Add(new TimeSpan(23, 59, 59));
                if (eventsworkerslistView.SelectedItem != null)
                {
                    Worker worker = eventsworkerslistView.SelectedItem as Worker;
                    List<Abstractevent> combined = new List<Abstractevent>();

                    foreach (Token token in MainWindowViewModel.tokenslist)
                        if (token.worker == worker)
                        {
                            combined.AddRange(MainWindowViewModel.eventslist.Where(x => ((x.eventdate > startdatepicker.SelectedDate | x.eventdate == new DateTime()) && x.eventdate < endtimewithhours && x.GetType() == typeof(CardEvent) ? (x as CardEvent).RFID.SequenceEqual(token.RFID) : false)));
                            if (Properties.Settings.Default.showdeleted)
                                combined.AddRange(MainWindowViewModel.deletedeventslist.Where(x => ((x.eventdate > startdatepicker.SelectedDate | x.eventdate == new DateTime()) && x.eventdate < endtimewithhours && x.GetType() == typeof(CardEvent) ? (x as CardEvent).RFID.SequenceEqual(token.RFID) : false)));
                        }

                    eventslistView.ItemsSource = null;
                    eventslistView.ItemsSource = combined;
                }
                else
                {

                    eventslistView.ItemsSource = null;
                    List<Abstractevent> combined = new List<Abstractevent>();
                    combined.AddRange(MainWindowViewModel.eventslist.Where(x => ((x.eventdate > startdatepicker.SelectedDate | x.eventdate == new DateTime()) && x.eventdate < endtimewithhours)));
                    if(Properties.Settings.Default.showdeleted)
                        combined.AddRange(MainWindowViewModel.deletedeventslist.Where(x => ((x.eventdate > startdatepicker.SelectedDate | x.eventdate == new DateTime()) && x.eventdate < endtimewithhours)));
                    eventslistView.ItemsSource = combined;

                }
                eventslistView.Items.Refresh();
            }
            else
            {
                eventslistView.Dispatcher.Invoke(new Action(() =>
                {
                    DateTime endtimewithhours = enddatepicker.SelectedDate.Value.Add(new TimeSpan(23, 59, 59));
                    if (eventsworkerslistView.SelectedItem != null)
                    {
                        Worker worker = eventsworkerslistView.SelectedItem as Worker;

                        List<Abstractevent> combined = new List<Abstractevent>();
                        foreach (Token token in MainWindowViewModel.tokenslist)
                            if (token.worker == worker)
                                combined.AddRange(MainWindowViewModel.eventslist.Where(x => ((x.eventdate > startdatepicker.SelectedDate | x.eventdate == new DateTime()) && x.eventdate < endtimewithhours && x.GetType() == typeof(CardEvent) ? (x as CardEvent).RFID.SequenceEqual(token.RFID) : false)));


                        eventslistView.ItemsSource = null;
                        eventslistView.ItemsSource = combined;
                    }
                    else
                    {

                        eventslistView.ItemsSource = null;
                        eventslistView.ItemsSource = MainWindowViewModel.eventslist.Where(x => ((x.eventdate > startdatepicker.SelectedDate) && x.eventdate < endtimewithhours));

                    }
                    eventslistView.Items.Refresh();

                }));
            }
        }

        public void OnTokensChanged(object sender, Tokenargs args)
        {
            if (tokensdataGrid.Dispatcher.CheckAccess())
            {
                tokensdataGrid.ItemsSource = null;
                tokensdataGrid.ItemsSource = args.tokenslist;
                tokensdataGrid.Items.Refresh();
            }
            else
            {
                tokensdataGrid.Dispatcher.Invoke(new Action(() =>
                {
                    tokensdataGrid.ItemsSource = null;
                    tokensdataGrid.ItemsSource = args.tokenslist;
                    tokensdataGrid.Items.Refresh();
                }));
            }
        }


        private void OnWorkdayslistchanged(object sender, Workdaysargs args)
        {
            if (workdaylistView.Dispatcher.CheckAccess())
            {
                MainWindowViewModel.workdayslist = sortWorkdayslist(MainWindowViewModel.workdayslist);
                DateTime endtimewithhours = enddatepickerreports.SelectedDate.Value.Add(new TimeSpan(23, 59, 59));
                if (reportsworkerslistView.SelectedItem != null)
                {
                    Worker worker = reportsworkerslistView.SelectedItem as Worker;

                    List<Workday> combined = new List<Workday>();
                    foreach (Token token in MainWindowViewModel.tokenslist)
                        if (token.worker == worker)
                            combined.AddRange(MainWindowViewModel.workdayslist.Where(x => ((x.starttime > startdatepickerreports.SelectedDate | x.starttime == new DateTime()) && x.starttime < endtimewithhours ? x.token== token : false)));


                    workdaylistView.ItemsSource = null;
                    workdaylistView.ItemsSource = combined;
                }
                else
                {

                    workdaylistView.ItemsSource = null;
                    workdaylistView.ItemsSource = MainWindowViewModel.workdayslist.Where(x => ((x.starttime > startdatepickerreports.SelectedDate | x.starttime == new DateTime()) && x.starttime < endtimewithhours));

                }
                workdaylistView.Items.Refresh();

            }
            else
            {
                workdaylistView.Dispatcher.Invoke(new Action(() =>
                {
                    MainWindowViewModel.workdayslist = sortWorkdayslist(MainWindowViewModel.workdayslist);
                    DateTime endtimewithhours = enddatepickerreports.SelectedDate.Value.Add(new TimeSpan(23, 59, 59));
                    if (reportsworkerslistView.SelectedItem != null)
                    {
                           Worker worker = reportsworkerslistView.SelectedItem as Worker;

                        List<Workday> combined = new List<Workday>();
                        foreach (Token token in MainWindowViewModel.tokenslist)
                            if (token.worker == worker)
                                combined.AddRange(MainWindowViewModel.workdayslist.Where(x => ((x.starttime > startdatepickerreports.SelectedDate | x.starttime == new DateTime()) && x.starttime < endtimewithhours ? x.token == token : false)));


                        workdaylistView.ItemsSource = null;
                        workdaylistView.ItemsSource = combined;
                    }
                    else
                    {

                        workdaylistView.ItemsSource = null;
                        workdaylistView.ItemsSource = MainWindowViewModel.workdayslist.Where(x => ((x.starttime > startdatepickerreports.SelectedDate | x.starttime == new DateTime()) && x.starttime < endtimewithhours));

                    }
                    workdaylistView.Items.Refresh();

                }));
            }
        }

        #endregion

        #region WORKERS MANAGMETN

        private void addworkerbutton_Click(object sender, RoutedEventArgs e)
        {
            DisableAndExecute(() => {


                if (!authentication.loggedin)
                {
                    if (!askForLogin())
                        return;
                }

                Addworker addworker = new Addworker();
                addworker.Owner = this;
                addworker.ShowDialog();

                if (addworker.DialogResult.Value == true)
                {
                    if (!databaseControl.addWorker(addworker.worker))
                    {
                        return;
                    }
                    int id = 0;
                    databaseControl.getLastRowID(ref id);
                    addworker.worker.updateID(id);
                    MainWindowViewModel.workerslist.Add(addworker.worker);
                    refreshWorkerslist();
                }
            });
        }

        private void deleteworkerbutton_Click(object sender, RoutedEventArgs e)
        {
            if (!authentication.loggedin)
            {
                if (!askForLogin())
                    return;

            }
            Worker worker = workersdataGrid.SelectedItem as Worker;
            if (worker == null)
            {
                MessageBoxControl.ShowMessage(Properties.Resources.textpickworker, "", MessageBoxButton.OK, MessageStyle.defaultstyle);
                return;
            }
            if (MessageBoxControl.ShowMessage(Properties.Resources.textareyousure, Properties.Resources.textquestion, MessageBoxButton.YesNo, MessageStyle.defaultstyle) == MessageBoxResult.No)
            {
                return;
            }

            foreach (Token token in MainWindowViewModel.tokenslist)
            {
                if (token.worker == worker)
                {
                    Worker undefined_worker = new Worker();
                    undefined_worker.IDdatabase = 0;

                    if (!databaseControl.connectTokenWithWorker(token, undefined_worker))
                    {
                        return;
                    }
                    else

                        token.worker = null;


                }
            }

            databaseControl.deleteLinkedNotes(worker);

            if (!databaseControl.deleteWorker(worker))
            {
                return;
            }

            if (MainWindowViewModel.workerslist.Remove(worker) == false)
            {
                MessageBoxControl.ShowMessage(Properties.Resources.texterrordeletingworkerlist, "", MessageBoxButton.OK, MessageStyle.defaultstyle);
            }

            refreshWorkerslist();
            refreshTokenslist();
            refreshWorkdayslist();

        }

        private void workerpropertiesbutton_Click(object sender, RoutedEventArgs e)
        {
            DisableAndExecute(() => {

                if (!authentication.loggedin)
                {
                    if (!askForLogin())
                        return;
                }

                Worker worker = workersdataGrid.SelectedItem as Worker;
                if (worker == null)
                {
                    MessageBoxControl.ShowMessage(Properties.Resources.textpickworker, "", MessageBoxButton.OK, MessageStyle.defaultstyle);
                    return;
                }
                Addworker addworker = new Addworker(worker);
                addworker.Owner = this;
                addworker.ShowDialog();

                if (addworker.DialogResult.Value == true)
                {
                    if (!databaseControl.updateWorker(addworker.worker))
                    {
                        return;
                    }
                    int index = MainWindowViewModel.workerslist.FindIndex(item => item.IDdatabase == worker.IDdatabase);
                    MainWindowViewModel.workerslist[index] = addworker.worker;
                    foreach (Token token in MainWindowViewModel.tokenslist)
                        if (token.worker == worker)
                            token.worker = addworker.worker;

                    refreshWorkerslist();
                    refreshTokenslist();
                    refreshWorkdayslist();
                }
            });
        }
        #endregion

        #region TOKENS MANAGMENT
        private void RFIDCardApplied(object sender, byte[] args)
        {
            DisableAndExecute(() => {

                if (!authentication.loggedin)
                {
                    if (!askForLogin())
                        return;
                }


                Boolean isnewcard;
                Token RFIDfound = MainWindowViewModel.GetTokenOrCreateNew(args, out isnewcard);
                if (isnewcard)
                {
                    Foundnewtoken foundnewtoken = new Foundnewtoken(true);
                    foundnewtoken.Owner = this;
                    foundnewtoken.ShowDialog();
                    if (foundnewtoken.DialogResult == false)
                        return;

                    switch (foundnewtoken.choice)
                    {
                        case Foundnewtoken.choices.newworker:
                            {
                                Addworker addworker = new Addworker();
                                addworker.Owner = this;
                                addworker.ShowDialog();
                                if (addworker.DialogResult.Value == true)
                                {
                                    if (!databaseControl.addWorker(addworker.worker))
                                    {
                                        return;
                                    }
                                    int id = 0;
                                    databaseControl.getLastRowID(ref id);
                                    addworker.worker.updateID(id);
                                    MainWindowViewModel.workerslist.Add(addworker.worker);
                                    refreshWorkerslist();
                                    RFIDfound.worker = addworker.worker;
                                    if (!databaseControl.addToken(RFIDfound))
                                    {
                                        return;
                                    }
                                    databaseControl.getLastRowID(ref id);
                                    RFIDfound.IDdatabase = id;
                                    MainWindowViewModel.tokenslist.Add(RFIDfound);
                                    refreshTokenslist();
                                    refreshWorkdayslist();
                                }
                            }
                            break;
                        case Foundnewtoken.choices.existing:
                            {
                                Listofworkers selectworker = new Listofworkers(MainWindowViewModel.workerslist);
                                selectworker.Owner = this;
                                selectworker.ShowDialog();
                                if (selectworker.DialogResult == true)
                                {
                                    RFIDfound.worker = selectworker.worker;

                                    if (!databaseControl.addToken(RFIDfound))
                                    {
                                        return;
                                    }
                                    int id = 0;
                                    databaseControl.getLastRowID(ref id);
                                    RFIDfound.IDdatabase = id;
                                    MainWindowViewModel.tokenslist.Add(RFIDfound);
                                    refreshTokenslist();
                                    refreshWorkdayslist();
                                }
                            }

                            break;
                        case Foundnewtoken.choices.onlycard:
                            {
                                RFIDfound.worker = null;
                                if (!databaseControl.addToken(RFIDfound))
                                {
                                    return;
                                }
                                int id = 0;
                                databaseControl.getLastRowID(ref id);
                                RFIDfound.IDdatabase = id;
                                MainWindowViewModel.tokenslist.Add(RFIDfound);
                                refreshTokenslist();
                                refreshWorkdayslist();

                            }
                            break;
                    }

                }
                else
                {
                    if (RFIDfound.worker == null)
                    {
                        Foundnewtoken foundnewtoken = new Foundnewtoken(false);
                        foundnewtoken.Owner = this;
                        foundnewtoken.ShowDialog();
                        if (foundnewtoken.DialogResult == false)
                            return;

                        switch (foundnewtoken.choice)
                        {
                            case Foundnewtoken.choices.newworker:
                                {
                                    Addworker addworker = new Addworker();
                                    addworker.Owner = this;
                                    addworker.ShowDialog();
                                    if (addworker.DialogResult.Value == true)
                                    {
                                        if (!databaseControl.addWorker(addworker.worker))
                                        {
                                            return;
                                        }
                                        int id = 0;
                                        databaseControl.getLastRowID(ref id);
                                        addworker.worker.updateID(id);
                                        MainWindowViewModel.workerslist.Add(addworker.worker);
                                        refreshWorkerslist();

                                        if (!databaseControl.connectTokenWithWorker(RFIDfound, addworker.worker))
                                        {
                                            return;
                                        }
                                        int index = MainWindowViewModel.tokenslist.IndexOf(RFIDfound);
                                        RFIDfound.worker = addworker.worker;
                                        MainWindowViewModel.tokenslist[index] = RFIDfound;

                                        refreshTokenslist();
                                        refreshWorkdayslist();
                                    }
                                }
                                break;
                            case Foundnewtoken.choices.existing:
                                {
                                    Listofworkers selectworker = new Listofworkers(MainWindowViewModel.workerslist);
                                    selectworker.Owner = this;
                                    selectworker.ShowDialog();
                                    if (selectworker.DialogResult == true)
                                    {
                                        RFIDfound.worker = selectworker.worker;

                                        if (!databaseControl.connectTokenWithWorker(RFIDfound, selectworker.worker))
                                        {
                                            return;
                                        }
                                        int index = MainWindowViewModel.tokenslist.IndexOf(RFIDfound);
                                        RFIDfound.worker = selectworker.worker;
                                        MainWindowViewModel.tokenslist[index] = RFIDfound;

                                        refreshTokenslist();
                                        refreshWorkdayslist();
                                    }
                                }

                                break;
                        }
                    }
                    else
                    {
                        
                            if (MessageBoxControl.ShowMessage(Properties.Resources.textcardreadRFID + RFIDfound.RFIDstring +Properties.Resources.textcardassignedto + RFIDfound.worker.name + " "+ RFIDfound.worker.surname + Properties.Resources.textcardeditworker, Properties.Resources.textcardread, MessageBoxButton.YesNo, MessageStyle.defaultstyle) == MessageBoxResult.Yes)
                        {
                            Addworker addworker = new Addworker(RFIDfound.worker);
                            addworker.Owner = this;
                            addworker.ShowDialog();
                            if (addworker.DialogResult.Value == true)
                            {
                                if (!databaseControl.updateWorker(addworker.worker))
                                {
                                    return;
                                }

                                int index = MainWindowViewModel.workerslist.FindIndex(item => item.IDdatabase == addworker.worker.IDdatabase);
                                MainWindowViewModel.workerslist[index] = addworker.worker;
                                foreach(Token token in MainWindowViewModel.tokenslist)
                                    if(token.worker == RFIDfound.worker)
                                        token.worker = addworker.worker;
                                           
                                refreshWorkerslist();
                                refreshTokenslist();
                                refreshWorkdayslist();
                            }

                        }





                    }
                }
            });


            }
        


        public void refreshWorkerslist()
        {
            workersdataGrid.ItemsSource = null;
            workersdataGrid.ItemsSource = MainWindowViewModel.workerslist;
            workersdataGrid.Items.Refresh();



            eventsworkerslistView.ItemsSource = null;
            eventsworkerslistView.ItemsSource = MainWindowViewModel.workerslist;
            eventsworkerslistView.Items.Refresh();



            reportsworkerslistView.ItemsSource = null;
            reportsworkerslistView.ItemsSource = MainWindowViewModel.workerslist;
            reportsworkerslistView.Items.Refresh();

            workercomboBox.ItemsSource = null;
            workercomboBox.ItemsSource = MainWindowViewModel.workerslist;
            workercomboBox.Items.Refresh();



        }

        public void refreshTokenslist()
        {
            tokensdataGrid.ItemsSource = null;
            tokensdataGrid.ItemsSource = MainWindowViewModel.tokenslist;
            tokensdataGrid.Items.Refresh();
        }

        public void refreshEventslist(bool showDeleted)
        {
            List<Abstractevent> allEvents = new List<Abstractevent>();
            allEvents.AddRange(MainWindowViewModel.eventslist);
            if (showDeleted)
                allEvents.AddRange(MainWindowViewModel.deletedeventslist);

            allEvents = allEvents.OrderBy(item => item.eventdate).ToList();

            DateTime endtimewithhours = enddatepicker.SelectedDate.Value.Add(new TimeSpan(23, 59, 59));
            if (eventsworkerslistView.SelectedItem != null)
            {
                Worker worker = eventsworkerslistView.SelectedItem as Worker;
                List<Abstractevent> combined = new List<Abstractevent>();

                foreach (Token token in MainWindowViewModel.tokenslist)
                    if (token.worker == worker)
                        combined.AddRange(allEvents.Where(x => ((x.eventdate > startdatepicker.SelectedDate) && x.eventdate < endtimewithhours && x.GetType() == typeof(CardEvent) ? (x as CardEvent).RFID.SequenceEqual(token.RFID) : false)));

                eventslistView.ItemsSource = null;
                eventslistView.ItemsSource = combined;
            }
            else
            {

                eventslistView.ItemsSource = null;
                eventslistView.ItemsSource = allEvents.Where(x => ((x.eventdate > startdatepicker.SelectedDate) && x.eventdate < endtimewithhours));

            }
            eventslistView.Items.Refresh();

        }

        public void refreshWorkdayslist()
        {
            MainWindowViewModel.workdayslist = sortWorkdayslist(MainWindowViewModel.workdayslist);
            DateTime endtimewithhours = enddatepickerreports.SelectedDate.Value.Add(new TimeSpan(23, 59, 59));
            if (reportsworkerslistView.SelectedItem != null)
            {
                Worker worker = reportsworkerslistView.SelectedItem as Worker;

                List<Workday> combined = new List<Workday>();
                foreach (Token token in MainWindowViewModel.tokenslist)
                    if (token.worker == worker)
                        combined.AddRange(MainWindowViewModel.workdayslist.Where(x => ((x.starttime > startdatepickerreports.SelectedDate) && x.starttime < endtimewithhours ? x.token == token : false)));


                workdaylistView.ItemsSource = null;
                workdaylistView.ItemsSource = combined.OrderBy(item => item.starttime);
            }
            else
            {

                workdaylistView.ItemsSource = null;
                workdaylistView.ItemsSource = MainWindowViewModel.workdayslist.Where(x => ((x.starttime > startdatepickerreports.SelectedDate) && x.starttime < endtimewithhours)).OrderBy(item => item.starttime);

            }
            workdaylistView.Items.Refresh();



        }

        private void addtokenbutton_Click(object sender, RoutedEventArgs e)
        {

            DisableAndExecute(() => {

                if (!authentication.loggedin)
                {
                    if (!askForLogin())
                        return;
                }

                Addtokenmanually addtokenmanually = new Addtokenmanually(MainWindowViewModel);
                addtokenmanually.Owner = this;
                addtokenmanually.ShowDialog();
                if (addtokenmanually.DialogResult == true)
                {
                    if (!databaseControl.addToken(addtokenmanually.tokentoreturn))
                    {
                        return;
                    }
                    int id = 0;
                    databaseControl.getLastRowID(ref id);
                    addtokenmanually.tokentoreturn.IDdatabase = id;
                    MainWindowViewModel.tokenslist.Add(addtokenmanually.tokentoreturn);
                    refreshTokenslist();
                    refreshWorkdayslist();
                }
            });
        }

        private void deletetokenbutton_Click(object sender, RoutedEventArgs e)
        {
            if (!authentication.loggedin)
            {
                if (!askForLogin())
                    return;
            }
            Token token = tokensdataGrid.SelectedItem as Token;
            if (token == null)
            {
                MessageBoxControl.ShowMessage(Properties.Resources.textpicktoken, "", MessageBoxButton.OK, MessageStyle.defaultstyle);
                return;
            }
            if (MessageBoxControl.ShowMessage(Properties.Resources.textareyousure, Properties.Resources.textquestion, MessageBoxButton.YesNo, MessageStyle.warning) == MessageBoxResult.No)
            {
                return;
            }

            if (!databaseControl.hideToken(token))
            {
                return;
            }

            if (MainWindowViewModel.tokenslist.Remove(token) == false)
            {
                MessageBoxControl.ShowMessage(Properties.Resources.texterrordeletingtokenlist, "", MessageBoxButton.OK, MessageStyle.error);
            }

            refreshTokenslist();
            refreshWorkdayslist();
        }

        private void assigntokenbutton_Click(object sender, RoutedEventArgs e)
        {
            if (!authentication.loggedin)
            {
                if (!askForLogin())
                    return;
            }
            Token token = tokensdataGrid.SelectedItem as Token;
            if (token == null)
            {
                MessageBoxControl.ShowMessage(Properties.Resources.textpicktoken, "", MessageBoxButton.OK, MessageStyle.defaultstyle);
                return;
            }


            Worker worker = workersdataGrid.SelectedItem as Worker;
            if (worker == null)
            {
                MessageBoxControl.ShowMessage(Properties.Resources.textpickworker, "", MessageBoxButton.OK, MessageStyle.defaultstyle);
                return;
            }

            if (!databaseControl.connectTokenWithWorker(token, worker))
            {
                return;
            }

            int index = MainWindowViewModel.tokenslist.IndexOf(token);
            MainWindowViewModel.tokenslist[index].worker = worker;


            refreshTokenslist();
            refreshWorkdayslist();
        }

        private void deleteconnectionbutton_Click(object sender, RoutedEventArgs e)
        {
            if (!authentication.loggedin)
            {
                if (!askForLogin())
                    return;
            }
            Token token = tokensdataGrid.SelectedItem as Token;
            if (token == null)
            {
                MessageBoxControl.ShowMessage(Properties.Resources.textpicktoken, "", MessageBoxButton.OK, MessageStyle.defaultstyle);
                return;
            }

            if (MessageBoxControl.ShowMessage(Properties.Resources.textareyousure, Properties.Resources.textquestion, MessageBoxButton.YesNo, MessageStyle.warning) == MessageBoxResult.No)
            {
                return;
            }
            if (!databaseControl.connectTokenWithWorker(token, new Worker()))
            {
                return;
            }
            int index = MainWindowViewModel.tokenslist.IndexOf(token);
            MainWindowViewModel.tokenslist[index].worker = null;


            refreshTokenslist();
            refreshWorkdayslist();

        }



        #endregion

        #region EVENTS LIST VIEW

        private void filterbutton_Click(object sender, RoutedEventArgs e)
        {
            DateTime? startdate = startdatepicker.SelectedDate;

            if (!startdate.HasValue)
            {
                MessageBoxControl.ShowMessage(Properties.Resources.textpickfilterdate, "", MessageBoxButton.OK, MessageStyle.defaultstyle);
                return;
            }

            DateTime? enddate = enddatepicker.SelectedDate;

            if (!enddate.HasValue)
            {
                MessageBoxControl.ShowMessage(Properties.Resources.textpickfilterdate, "", MessageBoxButton.OK, MessageStyle.defaultstyle);
                return;
            }

            startdate = startdatepicker.SelectedDate;
            enddate = enddatepicker.SelectedDate;

            if ((startdate.HasValue && enddate.HasValue) && (startdate.Value > enddate.Value))
            {
                MessageBoxControl.ShowMessage(Properties.Resources.textstartdatelowerthanenddate, "", MessageBoxButton.OK, MessageStyle.defaultstyle);
                return;
            }
            refreshEventslist(Properties.Settings.Default.showdeleted);
        }
        #endregion

        private bool askForLogin()
        {

            MessageBoxControl.ShowAutoClosingMessage(Properties.Resources.textadminaccountneeded, Properties.Resources.textasklogin, MessageStyle.alertwarning);
       
            return false;
        }

        #region WORKDAYS AND REPORTS VIEW

        private void vacationbutton_Click(object sender, RoutedEventArgs e)
        {

            DisableAndExecute(() => {

                if (!authentication.loggedin)
                {
                    if (!askForLogin())
                        return;
                }

                Addvacation addvacation = new Addvacation(MainWindowViewModel.tokenslist, databaseControl);
                addvacation.Owner = this;
                addvacation.ShowDialog();
                if (addvacation.DialogResult == true)
                {
    
                    foreach (Workday workday in addvacation.generatedWorkdays)
                    {
                        if (databaseControl.addWorkday(workday))
                        {
                            int id = 0 ;
                            if(databaseControl.getLastRowID(ref id))
                                workday.IDdatabase = id;
                            MainWindowViewModel.workdayslist.Add(workday);
                        }
                    }
                }

                refreshWorkdayslist();
                DrawCalendar();
            });

        }

        private void deleteeventsdevicebutton_Click(object sender, RoutedEventArgs e)
        {

            if (!authentication.loggedin)
            {
                if (!askForLogin())
                    return;

            }



            Abstractevent selecteditem = eventslistView.SelectedItem as Abstractevent;
            if (eventslistView.SelectedItems.Count == 0)
            {
                MessageBoxControl.ShowMessage(Properties.Resources.textpickaction, "", MessageBoxButton.OK, MessageStyle.defaultstyle);
                return;
            }
            if (eventslistView.SelectedItems.Count > 1)
            {
                MessageBoxControl.ShowMessage(Properties.Resources.textpickoneaction, "", MessageBoxButton.OK, MessageStyle.defaultstyle);
                return;
            }

            if (!Device.deleteActionDevice(selecteditem))
            {
                MessageBoxControl.ShowMessage(Properties.Resources.texterrordeletingactiondevice, "", MessageBoxButton.OK, MessageStyle.defaultstyle);
                return;
            }

            if (!databaseControl.deleteAction(selecteditem))
            {
                MessageBox.Show("nie udało się usunąc zdarzenia z bazy danych ");
                return;
            }

            MainWindowViewModel.eventslist.Remove(selecteditem);
            selecteditem.isDeleted = true;
            MainWindowViewModel.deletedeventslist.Add(selecteditem);

            MainWindowViewModel.prepareWorkDaysData();
            refreshEventslist(Properties.Settings.Default.showdeleted);
            refreshWorkdayslist();
            DrawCalendar();
        }

        private void deleteeventsdatabasebutton_Click(object sender, RoutedEventArgs e)
        {

            if (!authentication.loggedin)
            {
                if (!askForLogin())
                    return;

            }
            foreach (Abstractevent selecteditem in eventslistView.SelectedItems)
            {

                if (!databaseControl.deleteAction(selecteditem))
                {
                    MessageBoxControl.ShowMessage(Properties.Resources.texterrordeletingoneaction + selecteditem.eventdate.ToString() + " " + selecteditem.value, "", MessageBoxButton.OK, MessageStyle.error);
                    continue;
                }

                MainWindowViewModel.eventslist.Remove(selecteditem);
                selecteditem.isDeleted = true;
                MainWindowViewModel.deletedeventslist.Add(selecteditem);
            }
            MainWindowViewModel.prepareWorkDaysData();
            refreshEventslist(Properties.Settings.Default.showdeleted);
            refreshWorkdayslist();
            DrawCalendar();
        }

        private void synchronisetimedevicebutton_Click(object sender, RoutedEventArgs e)
        {
            if (Device.synchroniseDevice())
            {
                MessageBoxControl.ShowMessage(Properties.Resources.textsuccesssynchronize, "", MessageBoxButton.OK, MessageStyle.defaultstyle);
            }
        }

        private void emailbutton_Click(object sender, RoutedEventArgs e)
        {
            DisableAndExecute(() => {


                Window emailexport = new Sendemail(databaseControl);
                emailexport.Owner = this;
                emailexport.ShowDialog();
            });
        }

        private void updatebutton_Click(object sender, RoutedEventArgs e)
        {
            updateControl.askForUpdate(true);
        }

        private void addworkdaybutton_Click(object sender, RoutedEventArgs e)
        {
            DisableAndExecute(() => {


                if (!authentication.loggedin)
                {
                    if (!askForLogin())
                        return;
                }


                Addworkingday addworkingday = new Addworkingday(MainWindowViewModel.tokenslist, databaseControl);
                addworkingday.Owner = this;
                addworkingday.ShowDialog();
                if (addworkingday.DialogResult == true)
                {
                    Workday workday = addworkingday.workday;
                    if (!databaseControl.addWorkday(workday))
                    {
                        return;
                    }

                    int id = 0;
                    if (databaseControl.getLastRowID(ref id))
                        workday.IDdatabase = id;

                    MainWindowViewModel.workdayslist.Add(workday);

                    refreshWorkdayslist();
                    DrawCalendar();

                }
            });
        }



        private List<Workday> sortWorkdayslist(List<Workday> unsorted)
        {
            return unsorted.OrderBy(item => item.starttime).ToList();
        }

        private void filterbuttonworkdays_Click(object sender, RoutedEventArgs e)
        {
            refreshWorkdayslist();
        }

        private void deleteworkdaybutton_Click(object sender, RoutedEventArgs e)
        {

            if (!authentication.loggedin)
            {
                if (!askForLogin())
                    return;
            }

            List<Workday> selectedWorkdays = new List<Workday>();
            foreach (Workday selecteditem in workdaylistView.SelectedItems)
            {

                selectedWorkdays.Add(selecteditem);
            }

            MainWindowViewModel.deleteWorkdays(selectedWorkdays);

            refreshWorkdayslist();
            refreshEventslist(Properties.Settings.Default.showdeleted);
            DrawCalendar();
        }

        private void exportworkdaysbutton_Click(object sender, RoutedEventArgs e)
        {
            DisableAndExecute(() => {


            DateTime? StartIntervalExport = startdatepickerreports.SelectedDate;
            DateTime? EndIntervalExport = enddatepickerreports.SelectedDate;
            
            Window exportwindow = new Exportwindow(MainWindowViewModel.workerslist,MainWindowViewModel.workdayslist, 
                MainWindowViewModel.tokenslist, Enumerable.ToList(reportsworkerslistView.SelectedItems.Cast<Worker>()),StartIntervalExport,EndIntervalExport);
            exportwindow.Owner = this;
            exportwindow.ShowDialog();
            });
        }

        private void fillYearCombobox()
        {
            for (int i = DateTime.Now.Year - 10; i <= DateTime.Now.Year; i++)
            {
                ComboBoxItem comboBoxItem = new ComboBoxItem();
                comboBoxItem.Content = i;
                yearcomboBox.Items.Add(comboBoxItem);
            }
            yearcomboBox.SelectedIndex = yearcomboBox.Items.Count - 1;
        }


        private void workdaylistView_MouseDoubleClick(object sender, MouseButtonEventArgs e)
        {
            if (workdayslistdoubleclick)
            {
                workdaylistView.SelectAll();
                workdayslistdoubleclick = false;
            }
            else
            {
                workdaylistView.UnselectAll();
                workdayslistdoubleclick = true;
            }
        }

        private void setDefaultDate()
        {
            DateTime startdate = new DateTime(DateTime.Today.Year, DateTime.Today.Month, 1);
            startdate = startdate.AddMonths(-1);
            DateTime enddate = new DateTime(DateTime.Today.Year, DateTime.Today.Month, 1);
            enddate = enddate.AddDays(-1);
            startdatepicker.SelectedDate = startdate;
            enddatepicker.SelectedDate = enddate;
            startdatepickerreports.SelectedDate = startdate;
            enddatepickerreports.SelectedDate = enddate;
        }

        private void eventstokenslistView_SelectionChanged(object sender, System.Windows.Controls.SelectionChangedEventArgs e)
        {
            refreshEventslist(Properties.Settings.Default.showdeleted);

            Worker worker = (sender as System.Windows.Controls.DataGrid).SelectedItem as Worker;
            if(worker!=null)
                SelectTheSameWorkerEverywhere(worker);
        }

        private void eventstokenslistView_MouseDown(object sender, System.Windows.Input.MouseButtonEventArgs e)
        {
            eventsworkerslistView.UnselectAll();
            refreshEventslist(Properties.Settings.Default.showdeleted);
        }

        private void reportsworkerslistView_SelectionChanged(object sender, System.Windows.Controls.SelectionChangedEventArgs e)
        {
             refreshWorkdayslist();
        }

        private void reportsworkerslistView_MouseDown(object sender, System.Windows.Input.MouseButtonEventArgs e)
        {
            reportsworkerslistView.UnselectAll();
            refreshWorkdayslist();
        }


        #endregion

        private void fillLanguageBox()
        {
        }
        private void languagecomboBox_SelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            Gu.Localization.Translator.Culture = languagecomboBox.SelectedItem as System.Globalization.CultureInfo;
        }


        private void wipememorybutton_Click(object sender, RoutedEventArgs e)
        {
            if (!authentication.loggedin)
            {
                if (!askForLogin())
                    return;
            }
            if (MessageBoxControl.ShowMessage(Properties.Resources.textirreversible, Properties.Resources.textwarning, MessageBoxButton.YesNo, MessageStyle.warning) == MessageBoxResult.No)
                return;

            MessageBoxControl.ShowMessage(Properties.Resources.textnotimplemented, "", MessageBoxButton.OK, MessageStyle.defaultstyle);
        }


        private void fillCompanyInfo()
        {
            string name = "";
            string address = "";
            string NIP= "";

            if (!databaseControl.importCompanyInfo(ref name, ref address, ref NIP))
                return;
            nametextBox.Text = name;
            addresstextBox.Text = address;
            NIPtextBox.Text = NIP;
        }

        private void commitbutton_Click(object sender, RoutedEventArgs e)
        {
            databaseControl.setCompanyinfo(nametextBox.Text, addresstextBox.Text, NIPtextBox.Text);
        }

        private async void startoverbutton_Click(object sender, RoutedEventArgs e)
        {

            if (!authentication.loggedin)
            {
                if (!askForLogin())
                    return;

            }

           
            if (!databaseControl.deleteAllActions())
                return;

            MainWindowViewModel.eventslist.Clear();



            MainWindowViewModel.prepareWorkDaysData();
            refreshEventslist(Properties.Settings.Default.showdeleted);
            refreshWorkdayslist();

            sendbutton.IsEnabled = false;
            startoverbutton.IsEnabled = false;
            progressbar.Visibility = Visibility.Visible;

            Task<List<Abstractevent>> mytask = new Task<List<Abstractevent>>(() =>
            {
                return Device.readEventsFromDevice();
            }, TaskCreationOptions.LongRunning);

            mytask.Start();

            List<Abstractevent> recivedevents = await mytask;
            MainWindowViewModel.ProcessNewEvents(recivedevents);
            DrawCalendar();
            progressbar.Visibility = Visibility.Hidden;
            sendbutton.IsEnabled = true;
            startoverbutton.IsEnabled = true;
        }

        private void RenameToken(Token selectedtoken)
        {
            DisableAndExecute(() => {

                Addtokenname addtokenmanually = new Addtokenname(selectedtoken.name);
                addtokenmanually.Owner = this;
                addtokenmanually.ShowDialog();
                if (addtokenmanually.DialogResult == true)
                {
                    if (!databaseControl.updateTokenName(selectedtoken, addtokenmanually.tokenname))
                    {
                        return;
                    }

                    int index = MainWindowViewModel.tokenslist.IndexOf(selectedtoken);
                    selectedtoken.name = addtokenmanually.tokenname;

                    refreshTokenslist();
                }
            });
        }

        private void renametoken_Click(object sender, RoutedEventArgs e)
        {
            if (tokensdataGrid.SelectedItem == null) return;



            Token token = tokensdataGrid.SelectedItem as Token;


            RenameToken(token);

        }

        private void defaultworkweekworker_Click(object sender, RoutedEventArgs e)
        {
            DisableAndExecute(() => {

                if (workersdataGrid.SelectedItem == null) return;

                Worker selectedworker = workersdataGrid.SelectedItem as Worker;


                Addworkdaytemplate defaultworkdayworker = new Addworkdaytemplate(selectedworker.templateworkday);
                defaultworkdayworker.Owner = this;
                defaultworkdayworker.ShowDialog();
                if (defaultworkdayworker.DialogResult == true)
                {
                    int index = MainWindowViewModel.workerslist.IndexOf(selectedworker);
                    selectedworker.templateworkday.starttime = defaultworkdayworker.starttime;
                    selectedworker.templateworkday.endtime = defaultworkdayworker.endtime;

                    selectedworker.templateworkday.monfri = defaultworkdayworker.monfri;
                    selectedworker.templateworkday.saturday = defaultworkdayworker.saturday;
                    selectedworker.templateworkday.sunday = defaultworkdayworker.sunday;
                    databaseControl.updateWorkerDefaultWorkday(selectedworker);
                }
            });
        }

        private void defaultworkdaybutton_Click(object sender, RoutedEventArgs e)
        {
            changeDefaultWorkday();
        }

        private void changeDefaultWorkday()
        {
            DisableAndExecute(() => { 
            Templateworkday templateworkday = new Templateworkday(new DateTime(), new DateTime(), false, false, false);
            if (!databaseControl.getSettings(templateworkday))
                return;
            Addworkdaytemplate defaultworkday = new Addworkdaytemplate(templateworkday);
            defaultworkday.Owner = this;
            defaultworkday.ShowDialog();
            if (defaultworkday.DialogResult == true)
            {
                databaseControl.setSettings(defaultworkday.templateworkday);
            }
            });
        }


        private void OnAddVacationButtonTemplateWorkdayPressed(object sender, EventArgs e)
        {
            changeDefaultWorkday();
        }

        private void DrawCalendar()
        {
            if (workercomboBox.SelectedItem==null)
                return;
            if (yearcomboBox.SelectedItem == null)
                return;
            List<Workday> wholeyearfilter= exportControl.getIntervalWorkdays(MainWindowViewModel.workdayslist, new DateTime(Convert.ToInt32((yearcomboBox.SelectedItem as ComboBoxItem).Content),1, 1, 0, 0, 0), new DateTime(Convert.ToInt32((yearcomboBox.SelectedItem as ComboBoxItem).Content), 12, 31, 23, 59, 59));
            wholeyearfilter = exportControl.getWorkerWorkdays(wholeyearfilter, workercomboBox.SelectedItem as Worker);
            calendarControl.insertData(wholeyearfilter);
            calendardataGrid.Items.Refresh();

            //forcing redrawing after load
            calendardataGrid.Dispatcher.InvokeAsync(new Action(() =>
            {
                this.Width -= 1;
                this.Width += 1;
            }
          ), System.Windows.Threading.DispatcherPriority.ApplicationIdle);
            resizeCalendarRows();
        }

        private void yearcomboBox_SelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            DrawCalendar();
        }

        private void workercomboBox_SelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            Worker worker = (sender as System.Windows.Controls.ComboBox).SelectedItem as Worker;
            if (worker != null)
                SelectTheSameWorkerEverywhere(worker);

            calendarControl.wipeCalendar();
            DrawCalendar();
        }

        private void calendardataGrid_SelectedCellsChanged(object sender, System.Windows.Controls.SelectedCellsChangedEventArgs e)
        {
            if (workercomboBox.SelectedItem == null || yearcomboBox.SelectedItem == null)
                return;
            if (calendardataGrid.SelectedCells.Count < 1)
                return;

            int day = calendardataGrid.SelectedCells[0].Column.DisplayIndex;
            ItemContainerGenerator generator = this.calendardataGrid.ItemContainerGenerator;
            int month = generator.IndexFromContainer(generator.ContainerFromItem(calendardataGrid.SelectedCells[0].Item));

            try
            {
             List<Workday> intervalfilter = exportControl.getIntervalWorkdays(MainWindowViewModel.workdayslist, new DateTime(Convert.ToInt32((yearcomboBox.SelectedItem as ComboBoxItem).Content), month + 1, day + 1, 0, 0, 0), new DateTime(Convert.ToInt32((yearcomboBox.SelectedItem as ComboBoxItem).Content), month + 1, day + 1, 23, 59, 59));
            List<Workday> workerfilter = exportControl.getWorkerWorkdays(intervalfilter, workercomboBox.SelectedItem as Worker);
            this.calendarreportsdataGrid.ItemsSource = workerfilter;

            }
            catch (Exception exception)
            {
                new ExceptionControl(exception,Properties.Resources.textpickcorrectday, false);
            }
        }

        private void showworkernote_Click(object sender, RoutedEventArgs e)
        {
            DisableAndExecute(() => {
                if (workersdataGrid.SelectedItem == null) return;



                Worker worker = workersdataGrid.SelectedItem as Worker;

                List<Note> notes = new List<Note>();
                databaseControl.importWorkerNotes(notes, worker);

              
                Window showmodal = new Listofnotes(worker, notes,databaseControl);
                showmodal.Owner = this;
                showmodal.ShowDialog();
            });
        }

        #region TabControl

        private void tabControl_SelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            if (e.Source is TabControl)
            {
                if(e.RemovedItems.Count==0)
                {
                    e.Handled = true;
                    return;
                }

                TutotorialControl.ShowTutorialIfSet(this,tabControl.Items.IndexOf(e.AddedItems[0]));
                Spy.addTimetab(tabControl.Items.IndexOf(e.RemovedItems[0]));

                e.Handled = true;
            }

        }



        #endregion




        private void MetroWindow_Closed(object sender, EventArgs e)
        {
            DisconnectProcedure();
            Spy.addTimetab(tabControl.SelectedIndex);
           
            if (Properties.Settings.Default.spy)
                SendReportsUsage();
            databaseControl.disconnect();
        }

        private void SendReportsUsage()
        {
            ReportUsageInfo report = new ReportUsageInfo();
            List<ReportUsageInfo> reports = new List<ReportUsageInfo>();
            databaseControl.importReportsUsageInfo(reports);
            reports.Add(report);
            onlineReporting.addReportsToList(reports);

            string UUID = "";
            databaseControl.importUUID(ref UUID);
            onlineReporting.addUUIDToReports(UUID);

            string hardVer = "";
            databaseControl.importHardwareVersion(ref hardVer);
            report.rcp = hardVer;

            if (onlineReporting.SendAllReports())
            {
                databaseControl.deleteAllOnlineReports();
            }
            else
            {
                databaseControl.addReportUsageInfo(report);
            }
        }

        private void spybutton_Click(object sender, RoutedEventArgs e)
        {
            DisableAndExecute(() => {
                Spyask sp = new Spyask();
                sp.Owner = this;
                sp.ShowDialog();
                if (sp.DialogResult == true)
                {
                    Properties.Settings.Default.spy = sp.checkBox.IsChecked.Value;
                    Properties.Settings.Default.Save();
                }
            });
        }

        private void searchupdatescheckBox_Changed(object sender, RoutedEventArgs e)
        {
            Properties.Settings.Default.lookupdates = searchupdatescheckBox.IsChecked.Value;
            Properties.Settings.Default.Save();
        }

        private void OnUpdatingProgressChange(object sender, UpdateProgressInfo args)
        {

        }

        protected override void OnClosed(EventArgs e)
        {
            base.OnClosed(e);

            Application.Current.Shutdown();
        }

        private void loginoutbutton_Click(object sender, RoutedEventArgs e)
        {
            DisableAndExecute(() => {
                if (!authentication.isUsercreated())
                {
                    Window createuser = new Createuser(authentication, false);
                    createuser.Owner = this;
                    createuser.ShowDialog();
                    return;
                }


                if (!authentication.loggedin)
                {
                    if (authentication.authetnicate(passwordBox.Password))
                    {
                        loginoutbutton.Content = Properties.Resources.buttonlogout;
                        edituserbutton.Visibility = Visibility.Visible;
                        resetcredbutton.Visibility = Visibility.Hidden;
                        statusloginlabel.Content = Properties.Resources.labelloggedas;
                        statusloginlabel.Visibility = Visibility.Visible;
                        passwordlabel.Visibility = Visibility.Hidden;
                        passwordBox.Visibility = Visibility.Hidden;
                        passwordBox.Password = "";

                    }
                    return;
                }
                else
                {
                    //treba wylogowac
                    authentication.logout();
                    loginoutbutton.Content = Properties.Resources.buttonlogin;
                    edituserbutton.Visibility = Visibility.Hidden;
                    resetcredbutton.Visibility = Visibility.Visible;
                    statusloginlabel.Visibility = Visibility.Hidden;
                    passwordlabel.Visibility = Visibility.Visible;
                    passwordBox.Visibility = Visibility.Visible;
                    return;
                }
            });

        }

        private void resetcredbutton_Click(object sender, RoutedEventArgs e)
        {
            DisableAndExecute(() => {
                MessageBoxResult result = MessageBoxControl.ShowMessage(Properties.Resources.textisemailcorrect, Properties.Resources.textquestion, MessageBoxButton.YesNoCancel, MessageStyle.warning);
                if (result == MessageBoxResult.Yes)
                {
                    string authCode = "";
                    if (!authentication.generateAndSendAuthCode(ref authCode))
                        return;

                    Window window = new Resetcodecheck(authCode);
                    window.Owner = this;
                    window.ShowDialog();
                    if (window.DialogResult == true)
                    {
                        if (!databaseControl.deleteUser())
                            return;

                        Window createuser = new Createuser(authentication, false);
                        createuser.Owner = this;
                        createuser.ShowDialog();
                    }
                }
                if (result == MessageBoxResult.No)
                {
                    MessageBoxControl.ShowMessage(Properties.Resources.textemailincorrect, "", MessageBoxButton.OK, MessageStyle.defaultstyle);
                }
            });

        }

        private void edituserbutton_Click(object sender, RoutedEventArgs e)
        {
            DisableAndExecute(() => {
                Window edituser = new Createuser(authentication, true);
                edituser.Owner = this;
                edituser.ShowDialog();
            });
        }

        private void resizeCalendarRows()
        {
            if (calendardataGrid.ActualHeight == 0)
                return;


            // forcing redrawing after load
            if (startwindowheight != 0 && startwindowwidth != 0)
            {
                if (this.Width == startwindowwidth)
                    this.Width += 1;
                if (this.Height == startwindowheight)
                    this.Height += 1;
            }
            calendardataGrid.ColumnHeaderHeight = 20;
            if (calendardataGrid.Columns.Count > 0)
                foreach (var column in calendardataGrid.Columns)
                {
                    column.Width = new DataGridLength(calendardataGrid.ActualWidth / 31 - 0.05);
                }
            if (calendardataGrid.ActualHeight > 0)
                calendardataGrid.RowHeight = (calendardataGrid.ActualHeight - calendardataGrid.ColumnHeaderHeight) / 12;

            foreach (Label child in monthsstackpanel.Children)
            {
                child.Height = (calendardataGrid.ActualHeight - calendardataGrid.ColumnHeaderHeight) / 12;
            }
        }

        private void calendardataGrid_LayoutUpdated(object sender, EventArgs e)
        {
         
            resizeCalendarRows();
        }

        private void MetroWindow_StateChanged(object sender, EventArgs e)
        {
            if (this.WindowState == WindowState.Normal)
            {
                this.Width += 1;
                this.Height += 1;

            }
  
        }


        private void MetroWindow_ContentRendered(object sender, EventArgs e)
        {

            getWindowSize();
        }

        private void showWelcomeDialog()
        {
            DialogManager.ShowMessageAsync(this, Properties.Resources.welcome, Properties.Resources.textwelcome);
        }

        private void importOldRCPDatabutton_Click(object sender, RoutedEventArgs e)
        {


            oldRCPDataParser.ParseOldRCPData(out List<Token> tokens, out List<Worker> workers);
            MainWindowViewModel.DeleteDuplicatedTokensAndWorkers(tokens, workers);
            int id = 0;
            foreach (Worker worker in workers)
            {
                databaseControl.addWorker(worker);
                databaseControl.getLastRowID(ref id);
                worker.IDdatabase = id;

            }

            foreach (Token token in tokens)
            {
                databaseControl.addToken(token);
                databaseControl.getLastRowID(ref id);
                token.IDdatabase = id;
            }

            MainWindowViewModel.tokenslist.AddRange(tokens);
            MainWindowViewModel.workerslist.AddRange(workers);
        }

        private void tokensdataGrid_MouseDoubleClick(object sender, MouseButtonEventArgs e)
        {
            if (tokensdataGrid.SelectedItem == null) return;
            Token token = tokensdataGrid.SelectedItem as Token;

            RenameToken(token);
        }

        private void workersdataGrid_MouseDoubleClick(object sender, MouseButtonEventArgs e)
        {
            DisableAndExecute(() => {

                if (!authentication.loggedin)
                {
                    if (!askForLogin())
                        return;
                }

                Worker worker = workersdataGrid.SelectedItem as Worker;
                if (worker == null)
                {
                    MessageBoxControl.ShowMessage(Properties.Resources.textpickworker, "", MessageBoxButton.OK, MessageStyle.defaultstyle);
                    return;
                }
                Addworker addworker = new Addworker(worker);
                addworker.Owner = this;
                addworker.ShowDialog();

                if (addworker.DialogResult.Value == true)
                {
                    if (!databaseControl.updateWorker(addworker.worker))
                    {
                        return;
                    }
                    int index = MainWindowViewModel.workerslist.FindIndex(item => item.IDdatabase == worker.IDdatabase);
                    MainWindowViewModel.workerslist[index] = addworker.worker;
                    foreach (Token token in MainWindowViewModel.tokenslist)
                        if (token.worker == worker)
                            token.worker = addworker.worker;

                    refreshWorkerslist();
                    refreshTokenslist();
                    refreshWorkdayslist();
                }
            });
        }

        private void workersdataGrid_SelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            Worker worker = (sender as System.Windows.Controls.DataGrid).SelectedItem as Worker;
            if (worker != null)
                SelectTheSameWorkerEverywhere(worker);
        }

        /// <summary>
        /// sets worker as selected, in most common datagrid's used to do operation
        /// </summary>
        /// <param name="worker"></param>
        private void SelectTheSameWorkerEverywhere(Worker worker)
        {

            workersdataGrid.SelectedItem = worker;
            eventsworkerslistView.SelectedItem = worker;
            workercomboBox.SelectedItem = worker;
        }


        private void DisableAndExecute(Action action)
        {
            this.IsEnabled = false;
            action();
            this.IsEnabled = true;
        }

        private async Task DisableAndExecuteAsync(Func<Task> func)
        {
            this.IsEnabled = false;
            await func();
            this.IsEnabled = true;
        }

        private void EditColumnsButton_Click(object sender, RoutedEventArgs e)
        {
            int index = Convert.ToInt32((sender as Button).Tag);

            DataGrid dgrid = ContainersControl.FindConnectedDataGrid(sender as Button);
            if (dgrid == null) return;
            dgrid.Tag = index;
                ContainersControl.ShowContextMenuWithColumns(dgrid, SettingParser.ColumnVisibilityUInts[index]);

        }

        private void contactbutton_Click(object sender, RoutedEventArgs e)
        {
            DisableAndExecute(() => {
                ContactWindow contactWindow = new ContactWindow();
                contactWindow.ShowDialog();
            });
        }

        private void SetConnectButtonVisual(object sender, EventArgs args)
        {
            connectButtonImage.Source = new BitmapImage(new Uri("/icons/appbar.connect.png", UriKind.Relative));
            connectButtonText.Text = Properties.Resources.connectbutton;
        }

        private void howtouserappbutton_Click(object sender, RoutedEventArgs e)
        {
            SettingParser.SetTutorialSettingTrue();
            TutotorialControl.ShowTutorialIfSet(this,tabControl.SelectedIndex);
        }

        private void showDeletedEventscheckBox_Changed(object sender, RoutedEventArgs e)
        {
            Properties.Settings.Default.showdeleted = (sender as System.Windows.Controls.CheckBox).IsChecked.Value;
            Properties.Settings.Default.Save();
            refreshEventslist(Properties.Settings.Default.showdeleted);
        }

        private void SetDeletedEventsCheckbox()
        {
            this.showDeletedEventscheckBox.Checked -= new System.Windows.RoutedEventHandler(showDeletedEventscheckBox_Changed);
            this.showDeletedEventscheckBox.Unchecked -= new System.Windows.RoutedEventHandler(showDeletedEventscheckBox_Changed);
            this.showDeletedEventscheckBox.IsChecked = Properties.Settings.Default.showdeleted;
            this.showDeletedEventscheckBox.Checked += new System.Windows.RoutedEventHandler(showDeletedEventscheckBox_Changed);
            this.showDeletedEventscheckBox.Unchecked += new System.Windows.RoutedEventHandler(showDeletedEventscheckBox_Changed);
        }

        private void RestoreEventMenuItem_Click(object sender, RoutedEventArgs e)
        {
            Abstractevent abstractevent = eventslistView.SelectedItem as Abstractevent;
            if (!databaseControl.restoreDeletedAction(abstractevent))
                return;

            MainWindowViewModel.RestoreEventOnLists(abstractevent);
            abstractevent.isDeleted = false;

            refreshEventslist(Properties.Settings.Default.showdeleted);
        }

        private void RestoreOnDeviceEventMenuItem_Click(object sender, RoutedEventArgs e)
        {
            if (!usb.state())
            {
                MessageBoxControl.ShowMessage(Properties.Resources.textnotconnectedtodevice, "", MessageBoxButton.OK, MessageStyle.warning);
                return;
            }

            Abstractevent abstractevent = eventslistView.SelectedItem as Abstractevent;

            if (!Device.IsEventOnDevice(abstractevent))
            {
                MessageBoxControl.ShowMessage(Properties.Resources.texterrorunabletorestoreevent, "", MessageBoxButton.OK, MessageStyle.warning);
                return;
            }
            if (!Device.RestoreEventOnDevice(abstractevent))
            {
                MessageBoxControl.ShowMessage(Properties.Resources.texterrorrestoringeventondevice, "", MessageBoxButton.OK, MessageStyle.warning);
                return;
            }

            if (!databaseControl.restoreDeletedAction(abstractevent))
            {
                MessageBoxControl.ShowMessage(Properties.Resources.texterrorrestoringindatabasebutoncdevicesucces, "", MessageBoxButton.OK, MessageStyle.warning);
                return;
            }

            MainWindowViewModel.RestoreEventOnLists(abstractevent);
            abstractevent.isDeleted = false;

            refreshEventslist(Properties.Settings.Default.showdeleted);
        }

        private async void updatefirmwarebutton_Click(object sender, RoutedEventArgs e)
        {
            Device.stopTimerRFID();
            await DisableAndExecuteAsync(async () => {

                DownloadControl downloadControl = new DownloadControl();

                if (!downloadControl.downloadFile(Constants.URIfirmware, Constants.firmwarePath))
                {
                    MessageBoxControl.ShowMessage(Properties.Resources.texterrorcannotdownloadfirmware, "", MessageBoxButton.OK, MessageStyle.warning);
                    return;
                }

                string nameDevice = "";

                if (usb.state())
                {
                    if (!Device.hardwareVersion.Equals(Constants.E303VersionString))
                    {
                        MessageBoxControl.ShowMessage(Properties.Resources.textoldrcpcanntoupdate, "", MessageBoxButton.OK, MessageStyle.warning);
                        return;
                    }

                    if (!Device.CheckFirmwareVersion(out int currentFirmwareVersion))
                    {
                        MessageBoxControl.ShowMessage(Properties.Resources.texterrorcheckingversionfirmware, "", MessageBoxButton.OK, MessageStyle.warning);
                        return;
                    }

                    if (!downloadControl.downloadFile(Constants.URIfirmwareVersion, Constants.firmwareVersionPath))
                    {
                        MessageBoxControl.ShowMessage(Properties.Resources.texterrorcheckingversionfirmwareserver, "", MessageBoxButton.OK, MessageStyle.warning);
                        return;
                    }

                    List<string> lines = fileControl.ReadLinesFromFile(Constants.firmwareVersionPath);
                    if (lines.Count == 0)
                    {
                        MessageBoxControl.ShowMessage(Properties.Resources.texterroremptyfileversion, "", MessageBoxButton.OK, MessageStyle.warning);
                        return;
                    }
                    int newFirmwareVersion = 0;

                    if (!int.TryParse(lines[0], out newFirmwareVersion))
                    {
                        MessageBoxControl.ShowMessage(Properties.Resources.texterrorparsingversionfile, "", MessageBoxButton.OK, MessageStyle.warning);
                        return;
                    }

                    if (newFirmwareVersion <= currentFirmwareVersion)
                    {
                        MessageBoxControl.ShowMessage(Properties.Resources.textfirmwareuptodate, "", MessageBoxButton.OK, MessageStyle.warning);
                        return;
                    }

                    if (!Device.EnterBootloaderOnDevice())
                    {
                        MessageBoxControl.ShowMessage(Properties.Resources.texterrorbootloaderstart, "", MessageBoxButton.OK, MessageStyle.warning);
                        return;
                    }

                    int delayCounter = 10;
                    for (int i = 0; i < delayCounter; i++)
                    {
                        if (usb.findRCPBoot(out nameDevice))
                            break;

                        await Task.Delay(1000);
                        if (i == delayCounter - 1)
                        {
                            MessageBoxControl.ShowMessage(Properties.Resources.texterrorcannotfinddevice, "", MessageBoxButton.OK, MessageStyle.warning);
                            return;
                        }
                    }

                }
                else
                {
                    if (!usb.findRCPBoot(out nameDevice))
                    {
                        MessageBoxControl.ShowMessage(Properties.Resources.texterrorcannotfinddevice, "", MessageBoxButton.OK, MessageStyle.warning);
                        return;
                    }
                }

                Device.WriteFirmwareOnDevice(nameDevice);

                fileControl.delete(Constants.firmwarePath);



                int delayCounterExit = 5;
                for (int i = 0; i < delayCounterExit; i++)
                {
                    if (usb.findRCPDisk(out nameDevice))
                        break;

                    await Task.Delay(1000);
                    if (i == delayCounterExit - 1)
                    {
                        MessageBoxControl.ShowMessage(Properties.Resources.textfirmwareupdatefailed, "", MessageBoxButton.OK, MessageStyle.warning);
                        return;
                    }
                }

                SetConnectButtonVisual(null, EventArgs.Empty);
                MessageBoxControl.ShowMessage(Properties.Resources.textfirmwareupdatesuccess, "", MessageBoxButton.OK, MessageStyle.warning);
            });

        }

        private void newfunctionsbutton_Click(object sender, RoutedEventArgs e)
        {
            DisableAndExecute(()=> {

                NewFunctionsWindow newFunctionsWindow = new NewFunctionsWindow();
                newFunctionsWindow.ShowDialog();

            });

        }
    }
}
