using System;

namespace RCP
{
    public class DecoratorFilelog : DecoratorLog
    {
        /// <summary>
        /// The file is appended to. If the RCP folder does not exist, the write throws and is
        /// dropped by the catch below.
        /// </summary>
        private string filepath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + @"\RCP\errors.err";
        string bodyoffile = "";
        public override void create(Exception ex)
        {
            base.create(ex);

            // Accumulates only within this instance; a new instance is built for each exception,
            // so one write holds one exception.
            bodyoffile += ex.ToString() + "\n";
            bodyoffile += "Wersja aplikacji: " + Constants.appversion + "\n";
        }

        public override void save()
        {
            base.save();

            try
            {
                using (System.IO.StreamWriter file = new System.IO.StreamWriter(filepath, true))
                {
                    file.Write(bodyoffile);
                }
            }
            catch (Exception)
            {
                //do not log errors that occurs while you log errors, because it can be an endless loop
            }
        }
    }
}
