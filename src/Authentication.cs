using System;
using System.Security.Cryptography;
using System.Text;

namespace RCP
{
    public class Authentication
    {
        public EventHandler<string> authattempt;
        private DatabaseControl databasecontrol;
        private bool _loggedin;
        private Random random = new Random();
        private Emailcontrol emailcontrol = new Emailcontrol();

        public string memorylogin = "";

        public Authentication(DatabaseControl databasecontrol)
        {
            this.databasecontrol = databasecontrol;
        }

        protected virtual void OnAuthattempt(string args)
        {
            authattempt?.Invoke(this, args);
        }

        public bool loggedin
        {
            get 
            {
                if (Properties.Settings.Default.king)
                    return true;
                else
                    return _loggedin;
            }
            set
            {
                _loggedin = value;
            }
        }
        /// <summary>
        /// Autoryzuje logowanie. Jeżeli mu się nie uda zwraca false
        /// </summary>
        /// <param name="rawpassword">hasło w postaci niezahashowanej</param>
        /// <returns>udało mu się zalogować</returns>
        public bool authetnicate(string rawpassword)
        {
            if (!validateLoginAndPassword(rawpassword))
            {
                loggedin = false;
                OnAuthattempt(Properties.Resources.textloggedout);
                return false;
            }
            loggedin = true;
            OnAuthattempt("");
            return true;
        }
        /// <summary>
        /// Wyloguj obcenego z systemy użytkownika
        /// </summary>
        public void logout()
        {
            loggedin = false;
            OnAuthattempt(Properties.Resources.textloggedout);
        }

        /// <summary>
        /// Sprawdza połazenie z bazą danych oraz to czy dane są poprawne
        /// oraz powiadamia uzytkownika jezeli tak nie jest.
        /// </summary>
        /// <param name="rawpassword">hasło w postaci niezahashowanej</param>
        /// <returns>zwraca wartosć logiczną prawdy</returns>
        public bool validateLoginAndPassword(string rawpassword)
        {
            string passwordhash =  string.Empty;
            string email = string.Empty;
            if (!databasecontrol.importUser(ref passwordhash, ref email))
            {
                MessageBoxControl.ShowMessage(Properties.Resources.textunabletocheckcredentials, "", 
                    System.Windows.MessageBoxButton.OK, MessageStyle.error);
                return false; //Nie połączyłem się z bazą danych
            }

            if (hash(rawpassword) != passwordhash)
            {
                MessageBoxControl.ShowMessage(Properties.Resources.textpasswordnotcorrect, "", 
                    System.Windows.MessageBoxButton.OK, MessageStyle.alerterror);
                return false;
            }

            return true;
        }

        public bool isUsercreated()
        {
            bool res = false;
            if (!databasecontrol.isUserCreated(ref res))
            {
                return false; //jeżeli błąd w połączeniu z bazą to zwróc false - uniemożliwienie stworzenia nowego uzytkownika
            }
            return res;
        }
        /// <summary>
        /// Stwórz uzytkownika aplikacji w bazie danych na podstawie przekazanych danych
        /// </summary>
        /// <param name="rawpassword">hasło w postaci niezahashowanej</param>
        /// <returns>czy operacja się udała</returns>
        public bool createUser(string rawpassword, string backupemail)
        {
            string passwordhash = hash(rawpassword);
            if (!databasecontrol.createUser(passwordhash, backupemail))
            {
                return false;
            }

            return true;
        }

        public bool updateUser(string rawpassword, string backupemail)
        {
            string passwordhash = hash(rawpassword);
            if (!databasecontrol.updateUser(passwordhash, backupemail))
            {
                return false;
            }

            return true;
        }

        public bool updateUserEmail(string email)
        {
            return databasecontrol.updateEmailUser(email);
        }

        /// <summary>
        /// Skors hasło funkcją hash(MD5)
        /// </summary>
        /// <param name="password">Hasło w postaci niezahashowanej</param>
        /// <returns>Hasło w postaci zahashowanej</returns>
        public string hash(string password)
        {
            if (password == "")
                return "";

            byte[] plainTextBytes = new UTF8Encoding().GetBytes(password);       // Get the bytes of string.

            byte[] hashBytes = MD5.Create().ComputeHash(plainTextBytes);       
            return System.Convert.ToBase64String(hashBytes);          // Base64 format.
        }
        /// <summary>
        /// Tworzy ciąg 5 znaków alfanumerycznych
        /// </summary>
        /// <returns>ciąg tworzace kod</returns>
        public string generateAuthCode()
        {
            var chars = "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789";
            var stringChars = new char[5];

            using (var rng = RandomNumberGenerator.Create())
            {
                byte[] buffer = new byte[4];
                for (int i = 0; i < stringChars.Length; i++)
                {
                    rng.GetBytes(buffer);
                    stringChars[i] = chars[(int)(BitConverter.ToUInt32(buffer, 0) % (uint)chars.Length)];
                }
            }

            return new String(stringChars);
        }

        /// <summary>
        /// Tworzy i wysyla maila z kodem resetującym
        /// </summary>
        /// <param name="code">kod wyjściowy na wysłanego maila</param>
        /// <returns>prawda jeżeli udało się wysłać</returns>
        public bool generateAndSendAuthCode(ref string code)
        {
            code = generateAuthCode();
            string passwordhash = "";
            string email = "";
            if (!databasecontrol.importUser(ref passwordhash, ref email))
                return false;

            return emailcontrol.sendEmail(Properties.Resources.textresettitle, 
                Properties.Resources.textresertcode + code, email,
                "noreply@timetracker.example");
        }

        public bool generateAndSendAuthCode(ref string code, string email)
        {
            code = generateAuthCode();

            return emailcontrol.sendEmail(Properties.Resources.textresettitle,
                Properties.Resources.textresertcode + code, email,
                "noreply@timetracker.example");
        }

        public void GetPublicUserInfo(out string email)
        {
            string passwordhash = "";
            email = "";
            databasecontrol.importUser(ref passwordhash, ref email);

        }
    }
}
