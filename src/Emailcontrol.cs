/*
 * Sends mail through one SMTP host on port 587 with SSL, using the login and password from
 * application settings. Each method builds a new message and client on every call and returns true
 * once Send completes. The first three methods turn any failure into an ExceptionControl, which
 * shows a message and runs the logging chain, and then return false. sendEmailWithoutNotifications
 * drops failures instead, so the error-log chain can call it without starting another report.
 */
using System;

namespace RCP
{
    public class Emailcontrol
    {
        /// <summary>
        /// This overload always addresses the fixed support mailbox; the optional argument only
        /// changes the sender.
        /// </summary>
        public bool sendEmail(string subject, string body, string returnAddress = "AplikacjaRCP@mail.example") //to support, as a default
        {
            try
            {
                System.Net.Mail.MailMessage message = new System.Net.Mail.MailMessage();
                System.Net.Mail.SmtpClient smtp = new System.Net.Mail.SmtpClient("smtp.mail.example");

                message.From = new System.Net.Mail.MailAddress(returnAddress);
                message.To.Add("rcp@mail.example");
                message.Subject = subject;
                message.Body = body;
                // With port 587 and EnableSsl, SmtpClient upgrades the plain connection with
                // STARTTLS.
                smtp.Port = 587;
                smtp.EnableSsl = true;
                smtp.UseDefaultCredentials = false;
                smtp.Credentials = new System.Net.NetworkCredential(Properties.Settings.Default.smtplogin, Properties.Settings.Default.smtppassword);
                smtp.Send(message);
                return true;
            }
            catch (System.Net.Mail.SmtpException smtpEx)
            {
                // SmtpException is caught before the general handler, so server and delivery
                // failures get their own message text.
                new ExceptionControl(smtpEx, Properties.Resources.texterroremailSMTP);
                return false;
            }
            catch (Exception ex)
            {
                new ExceptionControl(ex, Properties.Resources.texterroremail);
                return false;
            }
        }
        /// <summary>
        /// With three string arguments, C# overload resolution picks the overload above, because it
        /// needs no default value, so the third string becomes the sender. To reach this overload,
        /// pass four arguments or name the emailaddress parameter.
        /// </summary>
        public bool sendEmail(string subject, string body, string emailaddress, string returnAddress = "AplikacjaRCP@mail.example") //to specific address
        {
            try
            {
                System.Net.Mail.MailMessage message = new System.Net.Mail.MailMessage();
                System.Net.Mail.SmtpClient smtp = new System.Net.Mail.SmtpClient("smtp.mail.example");

                message.From = new System.Net.Mail.MailAddress(returnAddress);
                message.To.Add(emailaddress);
                message.Subject = subject;
                message.Body = body;
                smtp.Port = 587;
                smtp.EnableSsl = true;
                smtp.UseDefaultCredentials = false;
                smtp.Credentials = new System.Net.NetworkCredential(Properties.Settings.Default.smtplogin, Properties.Settings.Default.smtppassword);
                smtp.Send(message);
                return true;
            }
            catch (System.Net.Mail.SmtpException smtpEx)
            {
                new ExceptionControl(smtpEx, Properties.Resources.texterroremailSMTP);
                return false;
            }
            catch (Exception ex)
            {
                new ExceptionControl(ex, Properties.Resources.texterroremail);
                return false;
            }
        }
        /// <summary>
        /// Sends the file at the given path to the support mailbox from the fixed sender. A missing
        /// or unreadable file fails when the Attachment is created and is reported like any other
        /// error.
        /// </summary>
        public bool sendEmailAttachment(string subject, string body, string attachmentstring) //send a file
        {
            
            try
            {
                System.Net.Mail.MailMessage message = new System.Net.Mail.MailMessage();
                System.Net.Mail.SmtpClient smtp = new System.Net.Mail.SmtpClient("smtp.mail.example");

                message.From = new System.Net.Mail.MailAddress("AplikacjaRCP@mail.example");
                message.To.Add("rcp@mail.example");
                message.Subject = subject;
                message.Body = body;

                System.Net.Mail.Attachment attachment = new System.Net.Mail.Attachment(attachmentstring);
                message.Attachments.Add(attachment);

                smtp.Port = 587;
                smtp.EnableSsl = true;
                smtp.UseDefaultCredentials = false;
                smtp.Credentials = new System.Net.NetworkCredential(Properties.Settings.Default.smtplogin, Properties.Settings.Default.smtppassword);
                smtp.Send(message);
                // Disposing the attachment releases the file stream it opened for the attached
                // file.
                attachment.Dispose();
                return true;
            }
            catch (System.Net.Mail.SmtpException smtpEx)
            {
                new ExceptionControl(smtpEx, Properties.Resources.texterroremailSMTP);
                return false;
            }
            catch (Exception ex)
            {
                new ExceptionControl(ex, Properties.Resources.texterroremail);
                return false;
            }

        }

        /// <summary>
        /// The error-log chain uses this method. Reporting a failure here through ExceptionControl
        /// would start another report that sends mail again, so every exception is dropped and only
        /// false is returned.
        /// </summary>
        public bool sendEmailWithoutNotifications(string subject, string body, string emailaddress) //send a message without showing message boxes
        {
            try
            {
                System.Net.Mail.MailMessage message = new System.Net.Mail.MailMessage();
                System.Net.Mail.SmtpClient smtp = new System.Net.Mail.SmtpClient("smtp.mail.example");

                message.From = new System.Net.Mail.MailAddress("AplikacjaRCP@mail.example");
                message.To.Add(emailaddress);
                message.Subject = subject;
                message.Body = body;
                smtp.Port = 587;
                smtp.EnableSsl = true;
                smtp.UseDefaultCredentials = false;
                smtp.Credentials = new System.Net.NetworkCredential(Properties.Settings.Default.smtplogin, Properties.Settings.Default.smtppassword);
                smtp.Send(message);
                return true;
            }
            
            catch (Exception)
            {
                return false;
            }
        }
    }
}
