/*
 * Finds the device either as a mounted drive, by matching a volume label in WMI Win32_LogicalDisk
 * results, or as a HID device, by fixed vendor and product IDs through HidSharp. findAndEnterHID
 * writes the text "enterhid" into a readme file on the drive labelled "RCP Disk". findAndOpenHID
 * opens the HID stream that sendToDevice and readUntilNotEmpty then use. The device and stream
 * fields are static, so every USB instance shares one connection, and state() enumerates devices
 * again so that a check notices unplugging.
 */
using System;
using System.IO;
using System.Management;
using System.Timers;
using System.Windows;
using HidSharp;
using RCP.Properties;

namespace RCP
{
    public class USB
    {
        private Parser parser;
        private const int vendorID = 0x1FC9;
        private const int productID = 0x0004;
        /// <summary>
        /// Static, so a connection opened through one instance is seen by all; disconnect clears
        /// the device but leaves the stream reference set.
        /// </summary>
        private static HidDevice _device;
        private static HidStream stream;
        //Flash section, useless right now
        private const UInt32 flashaddress = 0x00200000;
        private const int bpf = 16;

        public USB(Parser parser)
        {
            this.parser = parser;
        }

        /// <summary>
        /// Returns the Name of the first logical disk whose VolumeName equals "RCP Disk" exactly
        /// and case-sensitively, a drive letter such as "E:"; with no match, name is empty and the
        /// result is false.
        /// </summary>
        public bool findRCPDisk(out string name)
        {
            ManagementObjectSearcher driveFinder = new ManagementObjectSearcher("root\\CIMV2", "SELECT * FROM Win32_LogicalDisk ");
            foreach (ManagementObject drive in driveFinder.Get())
            {
                if ((string)drive["VolumeName"] == "RCP Disk")
                {
                    name = (string)drive["Name"];
                    return true;
                }
            }
            name = "";
            return false;
        }

        /// <summary>
        /// Same search as findRCPDisk, for the label "RCP Boot".
        /// </summary>
        public bool findRCPBoot(out string name)
        {
            ManagementObjectSearcher driveFinder = new ManagementObjectSearcher("root\\CIMV2", "SELECT * FROM Win32_LogicalDisk ");
            foreach (ManagementObject drive in driveFinder.Get())
            {
                if ((string)drive["VolumeName"] == "RCP Boot")
                {
                    name = (string)drive["Name"];
                    return true;
                }
            }
            name = "";
            return false;
        }

        public bool findAndEnterHID()
        {
            if (!findRCPDisk(out string drive))
                return false;

            try
            {
                // Overwrites any existing readme so it holds only this text; any exception while
                // opening or writing is swallowed and reported as false.
                StreamWriter readme = new StreamWriter(drive + @"\readme", false);
                readme.Write("enterhid");
                readme.Close();
                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }

        public bool findAndOpenHID()
        {
            // A missing device shows a warning and leaves _device null, so state() and
            // sendToDevice report no connection.
            _device = new HidDeviceLoader().GetDeviceOrDefault(vendorID, productID);
            if (_device == null)
            {
                MessageBoxControl.ShowMessage(Resources.textdevicenotfound, "", MessageBoxButton.OK, MessageStyle.warning);
                return false;
            }

            return _device.TryOpen(out stream);
        }

        public void dispose()
        {
            if (state() == false)
                return;
            stream.Dispose();
        }

        public void disconnect()
        {
            // Needs a stream from an earlier successful findAndOpenHID call.
            stream.Close();
            _device = null;
        }

        public bool state()
        {
            if (_device == null)
                return false;
            if (stream == null)
                return false;
            // Enumerates again rather than trusting the fields, so an unplugged device reads as
            // disconnected.
            if (new HidDeviceLoader().GetDeviceOrDefault(vendorID, productID) == null)
                return false;

            return true;
        }

        public bool sendToDevice(byte[] message)
        {
            if (state() == false)
                return false;

            try
            {
                stream.Write(message);
                return true;
            }
            catch (Exception e)
            {
                new ExceptionControl(e, Resources.textunabletosendmessagetodevice, true);
                return false;
            }
        }

        public event EventHandler<EventArgs> timeoutoccured;

        protected virtual void OnTimeoutOccured(EventArgs args)
        {
            timeoutoccured?.Invoke(this, args);
        }

        /// <summary>
        /// Reads 65-byte reports until the byte after the report ID is nonzero. The counter is
        /// checked after each read, so it gives up after 10001 reads and returns whatever the last
        /// read left. A read exception disposes the stream, sets the caller's shouldstop through
        /// ref and raises timeoutoccured.
        /// </summary>
        public byte[] readUntilNotEmpty(ref bool shouldstop)
        {
            byte[] buffer = new byte[65];
            int trycounter = 0;
            do
            {
                try
                {
                    trycounter++;
                    stream.Read(buffer);
                    if (trycounter > 10000)
                        break;
                }
                catch (Exception)
                {
                    stream.Dispose();
                    shouldstop = true;
                    OnTimeoutOccured(EventArgs.Empty);
                    break;
                }
            } while (buffer[1] == 0);

            return buffer;
        }
    }
}
