using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;

namespace RCP
{
    public class Device
    {
        private USB usb; //object that realises communication by USB
        private Parser parser; //object that provides protocol

        /// <summary>
        /// Register offsets below are added to this base address to reach the clock, RFID and
        /// bootloader registers.
        /// </summary>
        private const uint DeviceStartMemoryAddress = 2097152;
        private const uint RFIDAddAddress = 11;
        private const uint ClockAddAddress = 2;
        private const uint BootloaderAddAddress = 8;
        /// <summary>
        /// Events are read one 16-byte report per request; the address step in readEventsFromDevice
        /// depends on it.
        /// </summary>
        private const int reportsperread = 1;

        public string hardwareVersion { get; set; }

        #region RFIDReader
        //This part is for continuously reading RFID available in the area
        System.Windows.Threading.DispatcherTimer rfidtimer = new System.Windows.Threading.DispatcherTimer(); //timer to periodically read the RFID register
        /// <summary>
        /// Never reassigned in this class, so it stays five zero bytes and each tick compares
        /// against an empty register.
        /// </summary>
        private byte[] lastreadRFID = new byte[5]; //last ID value that has been read from device, it is compare to one read by timer to decided what to do

        public event EventHandler<byte[]> RFIDcardapplied; //when new RFID is present at the device
        protected virtual void OnRFIDCardApplied(byte[] RFID) //Event infrastructure
        {
            RFIDcardapplied?.Invoke(this, RFID);
        }

        public event EventHandler<EventArgs> timerRfidFailedPing; //when device to read RFID from is not alive
        protected virtual void OntimerRfidFailedPing() //Event infrastructure
        {
            timerRfidFailedPing?.Invoke(this, EventArgs.Empty);
        }
        #endregion

        #region Readprogressbar
        public event EventHandler<Progressargs> progressbartoupdate; //to update progressbars with devicereader progress
        protected virtual void OnProgressbarToUpdate(Progressargs args) //Event infrastructure
        {
            progressbartoupdate?.Invoke(this, args);
        }
        #endregion

        public Device(USB usb, Parser parser)
        {
            this.usb = usb; //device is connected to communication protocol and device to communicate by usb
            this.parser = parser;
            
        }

        /// <summary>
        /// Reads the whole event log, repairing dates as it goes. Returns an empty list when not
        /// connected, on error or when the user cancels.
        /// </summary>
        public List<Abstractevent> readEventsFromDevice()
        {
            
            if (!usb.state()) //check if device is connected
            {
                // Invoked on the dispatcher because this method can run off the UI thread.
                Application.Current.Dispatcher.Invoke(delegate { MessageBoxControl.ShowMessage(Properties.Resources.textnotconnectedtodevice, "", MessageBoxButton.OK, MessageStyle.warning); }); 
                return new List<Abstractevent>(); //if we can't connect to device then return empty list
            }

            Spy.readingeventscounter++; //count reads of events

            bool cancellationrequested = false;

            // The RFID timer also talks over USB, so it is stopped to keep its frames from mixing
            // with the log read.
            stopTimerRFID(); //stopping the timer for the time of read

            try
            {
                #region declarations

                uint deviceaddress = 0; //starting reading address in device

                List<Abstractevent> actionslist = new List<Abstractevent>(); //return list of actions that have been read

                // Carried by ref across every chunk, so the date repair continues from the last
                // good date of the previous read.
                DateTime datetoglue = new DateTime(2010, 1, 1, 1, 1, 1); //date used to repair missed rtc ticks, it stores last correct date

                int readAndCorrectedEvents = 0;

                #endregion

                // 65536 reads of 16 bytes cover 1048576 bytes, the size of the wrapped address
                // range, so the log is visited at most once.
                for (uint counter = 0; counter < 65536; counter++)
                {
                    usb.sendToDevice(parser.createReadFrame(deviceaddress, reportsperread));
                    #region innerdeclarations
                    bool memoryRanOut = false;
                    bool read1more = false;
                    List<Abstractevent> partoflist = new List<Abstractevent>(); //to hold read actions
                    #endregion

                    partoflist.AddRange(parser.ParseEventFrames(usb.readUntilNotEmpty(ref cancellationrequested), reportsperread, ref memoryRanOut, ref read1more, deviceaddress, ref readAndCorrectedEvents));

                    repairIncorrectDatesInActions(partoflist, ref datetoglue); //repairing date

                    actionslist.AddRange(partoflist);
                    if (cancellationrequested)
                    {
                        return new List<Abstractevent>(); //this return empty list if user pressed esc so the list won't be added in next steps
                    }

                    // The re-read asks for one report at the same address; an empty answer means
                    // the log ends here.
                    if (read1more) // if there is an uncertainty bit, read memory again and if there is anything, read this as a action
                    {
                        usb.sendToDevice(parser.createReadFrame(deviceaddress, 1));
                        List<Abstractevent> tempactionslist = new List<Abstractevent>();
                        tempactionslist.AddRange(parser.ParseEventFrames(usb.readUntilNotEmpty(ref cancellationrequested), reportsperread, ref memoryRanOut, ref read1more, deviceaddress, ref readAndCorrectedEvents));
                        if (cancellationrequested)
                        {
                            return new List<Abstractevent>(); //this return empty list if user pressed esc so the list won't be added in next steps
                        }

                        
                        if (tempactionslist.Count == 0) //if we haven't read anything, then memory is empty, so end the loop
                        {
                            memoryRanOut = true;
                            read1more = false;
                        }
                        else
                        {
                            repairIncorrectDatesInActions(tempactionslist, ref datetoglue); //repairing date
                            actionslist.AddRange(tempactionslist); //else save this action and restart the uncertainty bit
                            read1more = false;
                        }
                    }

                    //updating progressbar
                    Progressargs args = new Progressargs((byte)(counter * 100 / 65536));
                    this.OnProgressbarToUpdate(args);

                    if (memoryRanOut) //to interrupt the loop
                    {
                        break;
                    }

                    deviceaddress += reportsperread * 16; //moving to boundary in memory
                    // Wraps the ring buffer: an address of 1048576 becomes 0.
                    if (deviceaddress >= 2 * 512 * 1024) //check if new address is in correct range
                    {
                        deviceaddress -= 2 * 512 * 1024; //move in range
                    }
                }

                #region Eventscountcheck
                //checking unpleasant situations on data that has been read
                if (actionslist.Count > 1)
                {
                    if (actionslist.Any(item => item.isCorrect == false))
                    {
                        // More than half incorrect is reported as an error. Otherwise, two
                        // incorrect events at the end raise the battery warning.
                        if (actionslist.Where(item => item.isCorrect == false).Count() > actionslist.Count() / 2)
                        {
                            Application.Current.Dispatcher.Invoke(delegate { MessageBoxControl.ShowMessage(Properties.Resources.texterrormosteventsincorrect, "", MessageBoxButton.OK, MessageStyle.error); });
                        }                        
                        else if (actionslist[actionslist.Count - 1].isCorrect == false && actionslist[actionslist.Count - 2].isCorrect == false)
                        {
                            Application.Current.Dispatcher.Invoke(delegate { MessageBoxControl.ShowAutoClosingMessage(Properties.Resources.texterrornewbatteryneeded, "", MessageStyle.alertwarning); });
                        }
                    
                    }
                
                }
                #endregion

                return actionslist;
            }
            catch (Exception ex)
            {
                new ExceptionControl(ex, Properties.Resources.texterrorreadingactions, false);
                return new List<Abstractevent>();
            }
            finally
            {
                startTimerRFID(1); //start the timer back again, also after a cancelled or failed read
            }
        }

        /// <summary>
        /// The interval is whole seconds; startTimerRFID(1) ticks every second.
        /// </summary>
        public void startTimerRFID(int seconds)
        {
            rfidtimer.Interval = new TimeSpan(0,0,seconds);
            rfidtimer.Tick -= RfidtimerTick; //keep a single subscription of the handler
            rfidtimer.Tick += RfidtimerTick;
            rfidtimer.Start();
        }
        /// <summary>
        /// DispatcherTimer ticks on the UI thread, so the synchronous USB read below blocks the UI
        /// while it runs.
        /// </summary>
        private void RfidtimerTick(Object sender, EventArgs e) //every time timer is ticked new RFID can appear
        {
            if (!usb.state()) //if device is not connected timer will be stopped and event will be send to workercontol to inform that
            {
                rfidtimer.Stop();
                this.OntimerRfidFailedPing();
                return;
            }
            byte[] rfidframe;

            if (!readRegistersFromDevice(out rfidframe)) //if reading will fail also stop timer and inform
            {
                rfidtimer.Stop();
                this.OntimerRfidFailedPing();
                return;
            }

            if(!parser.compareRFIDRegisters(rfidframe, lastreadRFID)) //if last scanned rfid differs from one read now, userr must have scanned new card
            {
                byte[] RFID = parser.getRFIDFromFrame(rfidframe);
                // An all-zero card number is ignored and no reset is sent.
                if(!RFID.Any(x=>x!=0)) //if there are only zeros it means there is an event on the device (for example actualisation) that erases RFID from register
                {
                    return;
                }
                // The device register is zeroed before the event is raised, so the next tick does
                // not report the same card again.
                resetLastRFIDDevice(); //erase memory register
                this.OnRFIDCardApplied(RFID);
            }        
        }
        #region SynchronizationofTimeondevice
        /// <summary>
        /// Returns true once the frames are sent. The results of sendToDevice are not looked at.
        /// </summary>
        public bool synchroniseDevice()
        {
            if (!usb.state())
            {
                MessageBoxControl.ShowMessage(Properties.Resources.textnotconnectedtodevice, "", MessageBoxButton.OK, MessageStyle.warning);
                return false;
            }

            Spy.synchronizationcounter++;

            uint deviceaddress = DeviceStartMemoryAddress + ClockAddAddress;

            // Fill-then-save order is needed: the save frame writes whatever the buffer holds to
            // the clock register.
            usb.sendToDevice(parser.createFillBufferFrame(parser.parseDateTimeToBytes(System.DateTime.Now)));
            usb.sendToDevice(parser.createSaveBufferFrame(deviceaddress));

            return true;
        }
        #endregion
        #region readregistersfromdevice
        /// <summary>
        /// The register block is read from the base address with one report. message is null only
        /// when the device is not connected.
        /// </summary>
        public bool readRegistersFromDevice(out byte[] message)
        {
            if (!usb.state())
            {
                MessageBoxControl.ShowMessage(Properties.Resources.textnotconnectedtodevice, "", MessageBoxButton.OK, MessageStyle.warning);
                message = null;
                return false;
            }

            bool usbCancelled = false;

            uint deviceaddress = DeviceStartMemoryAddress;

            usb.sendToDevice(parser.createReadFrame(deviceaddress, 1));

            message = usb.readUntilNotEmpty(ref usbCancelled);

            if (usbCancelled)
            {
                return false;
            }

            return true;
        }
        #endregion
        /// <summary>
        /// version stays "" and hardwareVersion stays unchanged unless byte 2 of the registers is
        /// nonzero.
        /// </summary>
        public bool getHardwareVersion(out string version)
        {
            version = "";
            byte[] registers;
            if(!readRegistersFromDevice(out registers))
            {
                return false;
            }

            if(registers[2] == 0) //if hardware version is 0 it means its old one, and can't read anything from registers
            {
                return false;
            }

            version = registers[2].ToString();
            this.hardwareVersion = version;
            return true;
            
        }
        /// <summary>
        /// Reads one report at the archived event's address and compares only the first parsed
        /// event.
        /// </summary>
        public bool IsEventOnDevice(Abstractevent eventToGet) //event to get is archieved event from database, compare it to those from device
        {
            //read the same memory that action that we are trying to restore
            bool valueNotUsed = false;
            int useless = 0;
            usb.sendToDevice(parser.createReadFrame(eventToGet.deviceaddress, 1));
            List<Abstractevent> actionslist = parser.ParseEventFrames(usb.readUntilNotEmpty(ref valueNotUsed), 1, ref valueNotUsed, ref valueNotUsed, eventToGet.deviceaddress, ref useless);

            if(actionslist.Count == 0) //if there is no event then return that there is no same event
            {
                return false;
            }

            return actionslist[0].CompareAction(eventToGet); //comparing registers and memory of event to get and one read from devices
        }
        public bool RestoreEventOnDevice(Abstractevent eventToRestore) //to restore archieved event on device
        {
            if (!usb.sendToDevice(parser.createRestoreEventFrame(eventToRestore.deviceaddress)))
            {
                return false;
            }
            return true;
        }

        /// <summary>
        /// Same fill-then-save sequence as the clock, aimed at the bootloader register.
        /// </summary>
        public bool EnterBootloaderOnDevice()
        {
            if (!usb.state())
            {
                MessageBoxControl.ShowMessage(Properties.Resources.textnotconnectedtodevice, "", MessageBoxButton.OK, MessageStyle.warning);
                return false;
            }
            uint deviceaddress = DeviceStartMemoryAddress + BootloaderAddAddress;

            usb.sendToDevice(parser.createFillBufferFrame(parser.createEnterBootloaderFrame()));
            usb.sendToDevice(parser.createSaveBufferFrame(deviceaddress));

            return true;
        }

        /// <summary>
        /// The destination file name is always firmware.bin inside pathOnDevice.
        /// </summary>
        public bool WriteFirmwareOnDevice(string pathOnDevice)
        {
            FileControl filecontrol = new FileControl();
            if(!filecontrol.copyFile(Constants.firmwarePath, pathOnDevice+"\\firmware.bin"))
            {
                return false;
            }
            return true;
        }

        public bool CheckFirmwareVersion(out int FWversion)
        {
            FWversion = 0;
            if (!usb.state())
            {
                MessageBoxControl.ShowMessage(Properties.Resources.textnotconnectedtodevice, "", MessageBoxButton.OK, MessageStyle.warning);
                return false;
            }
            // The array is replaced by the out argument; only byte 3 is used as the firmware
            // version.
            byte[] registers = new byte[18];
            if (!readRegistersFromDevice(out registers))
            {
                return false;
            }

            FWversion = registers[3];

            return true;
        }

        public void TimeoutOccured(Object sender, EventArgs args) //if timer is not stopped and timeout occures stop it
        {
            stopTimerRFID();
        }

        public void stopTimerRFID()
        {
            rfidtimer.Stop();
        }

        public bool resetLastRFIDDevice() //write zeros to RFID register in buffer, then save to flash
        {
            if (!usb.state())
            {
                MessageBoxControl.ShowMessage(Properties.Resources.textnotconnectedtodevice, "", MessageBoxButton.OK, MessageStyle.warning);
                return false;
            }
            uint deviceaddress = DeviceStartMemoryAddress + RFIDAddAddress;
            usb.sendToDevice(parser.createFillBufferFrame(new byte[5])); //command to make RFID registers zero
            usb.sendToDevice(parser.createSaveBufferFrame(deviceaddress));

            return true;
        }

        /// <summary>
        /// Wipes one event only if the device still holds the same event. Needs hardware version 2
        /// or higher in byte 2.
        /// </summary>
        public bool deleteActionDevice(Abstractevent abstractevent) //after actualiscation move with actions, this command wipes every memory cell of event to 0xff
        {
            if (!usb.state()) //does not work with old hardware versions
            {
                MessageBoxControl.ShowMessage(Properties.Resources.textnotconnectedtodevice, "", MessageBoxButton.OK, MessageStyle.warning);
                return false;
            }
            byte[] registers = new byte[18];
            if (!readRegistersFromDevice(out registers))
            {
                MessageBoxControl.ShowMessage(Properties.Resources.textunabletocheckhardwareversion, "", MessageBoxButton.OK, MessageStyle.warning);
                return false;
            }
            if (registers[2] < 2)
            {
                MessageBoxControl.ShowMessage(Properties.Resources.textoldhardwareversionactions, "", MessageBoxButton.OK, MessageStyle.warning);
                return false;
            }

            //reading the action that we are going to delete, to compare any uncertainties in the date
            usb.sendToDevice(parser.createReadFrame(abstractevent.deviceaddress, 1));

            List<Abstractevent> actionslist = new List<Abstractevent>();
            bool usbCancelled = false;
            bool valueNotUsed = false;
            int notused = 0;
            actionslist.AddRange(parser.ParseEventFrames(usb.readUntilNotEmpty(ref usbCancelled), reportsperread, ref valueNotUsed, ref valueNotUsed, abstractevent.deviceaddress, ref notused));
            // No parsed event at that address is treated as already wiped and counts as success.
            if(actionslist.Count == 0)
            {
                MessageBoxControl.ShowMessage(Properties.Resources.textactionalreadywipedout, "", MessageBoxButton.OK, MessageStyle.defaultstyle);
                return true;
            }
            if (usbCancelled)
            {
                return false;
            }

            //if action is uncorrect it means that the action on the device is different from this in the database, because in database there is no uncertainty bit

            if (!abstractevent.isCorrect)
            {
                // For an uncertain event only the date may differ, so the stored date is copied
                // over to let the comparison match.
                actionslist[0].eventdate = abstractevent.eventdate; //the only difference between the actions may be in the date
            }

            //if is the same values as an event that is in the database
            if (actionslist[0].CompareAction(abstractevent)) //yes, delete it
            {
                usb.sendToDevice(parser.createWipeEventFrame(abstractevent.deviceaddress));
            }
            else //no, do not delete it
            {
                MessageBoxControl.ShowMessage(Properties.Resources.textactionalreadywipedout, "", MessageBoxButton.OK, MessageStyle.defaultstyle);
                return true;
            }

            // Consumes the device's reply to the wipe frame.
            usb.readUntilNotEmpty(ref usbCancelled);
            if (usbCancelled)
            {
                return false;
            }

            return true;
        }

        /// <summary>
        /// The list must stay in device order, since each repaired date feeds the next through
        /// datetoglue.
        /// </summary>
        private void repairIncorrectDatesInActions(List<Abstractevent> actionslist, ref DateTime datetoglue) //glues actions that are only dates, and uses date difference between action
        {
            foreach (Abstractevent eve in actionslist)
            {
                eve.IfDateIncorrectGlueDate(ref datetoglue); //repair date in every action of list

            }
        }
    }
}
