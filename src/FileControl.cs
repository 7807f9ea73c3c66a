/*
 * Handles file work: a chunked copy, a delete that ignores failures, a text-file picker and a line
 * reader. copyFile and ChooseTextFile report through their bool result, while ReadLinesFromFile
 * passes read errors to ExceptionControl.
 */
using System;
using System.Collections.Generic;
using System.IO;
using Microsoft.Win32;

namespace RCP
{
    public class FileControl
    {
        public bool copyFile(string pathsource, string pathdestiny) //copying file in a buffered way via FileStream
        {
            // A missing source returns false before the destination is opened, so no file is
            // created.
            if (!File.Exists(pathsource))
            {
                return false;
            }
            try
            {
                // OpenOrCreate does not truncate an existing destination, which is why its length
                // is set to the source length next. Copying a 4 MB file over a 10 MB one leaves
                // exactly 4 MB.
                using (FileStream writeStream = new FileStream(pathdestiny, FileMode.OpenOrCreate, FileAccess.Write, FileShare.ReadWrite))
                {
                    using (FileStream readStream = new FileStream(pathsource, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
                    {
                        writeStream.SetLength(readStream.Length);

                        int readbytes = -1;
                        // Copies in 1 MB chunks. Read returns 0 at end of file, which ends the
                        // loop, and the last chunk writes only the bytes actually read.
                        int readcount = 1024 * 1024;
                        byte[] bytearray = new byte[readcount];

                        while ((readbytes = readStream.Read(bytearray, 0, readcount)) > 0)
                        {
                            writeStream.Write(bytearray, 0, readbytes);
                        }
                        writeStream.Close();
                    }
                }
            }
            catch (Exception)
            {
                /*simple, no matter what happened make it is as a standard match copy error */
                return false;
            }
            return true;
        }

        /// <summary>
        /// Deletes only when the file exists and ignores any failure, so callers get no signal
        /// either way.
        /// </summary>
        public void delete(string path)
        {
            if (File.Exists(path))
            {
                try
                {
                    File.Delete(path);
                }
                catch (Exception)
                {
                }
            }
        }

        public bool ChooseTextFile(out string path)
        {
            // Create OpenFileDialog
            Microsoft.Win32.OpenFileDialog dlg = new Microsoft.Win32.OpenFileDialog();

            // Set filter for file extension and default file extension
            dlg.DefaultExt = ".txt";
            dlg.Filter = "Text files (*.txt)|*.txt";


            // Display OpenFileDialog by calling ShowDialog method
            Nullable<bool> result = dlg.ShowDialog();


            // Get the selected file name
            if (result == true)
            {
                // Only an explicit OK gives true. ShowDialog returns false or null when the dialog
                // is cancelled or closed, and that case yields an empty path.
                path = dlg.FileName;
                return true;
            }
            else
            {
                path = "";
                return false;
            }

        }

        public List<string> ReadLinesFromFile(string path)
        {
            List<String> lines = new List<string>(); ;
            // The reader is opened outside the try, so a missing or locked path throws to the
            // caller. Only IOExceptions raised while reading are reported, and lines read before
            // the failure are still returned.
            using (StreamReader sr = new StreamReader(path))
            {
                try
                {
                    string line;
                    while ((line = sr.ReadLine()) != null)
                    {
                        lines.Add(line);
                    }
                }
                catch (IOException ex)
                {
                    new ExceptionControl(ex, Properties.Resources.texterrorreadingfile, false);
                }
                finally
                {
                    sr.Close();
                }
            }

            return lines;
        }
    }
}
