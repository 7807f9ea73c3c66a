/*
 * Adds an e-mail step to the log decorator chain. create and save each run the wrapped log first.
 * Then create builds a title and a body from the exception text and the application version, and
 * save mails them to the error-log address without showing message boxes.
 */
using System;

namespace RCP
{
    public class DecoratorEmail : DecoratorLog
    {
        private Emailcontrol emailcontrol = new Emailcontrol();
        private string emailbody;
        private string emailtitle;

        public override void create(Exception ex)
        {
            base.create(ex);

            emailbody = ex.ToString() +  "\nwersja aplikacji: " + Constants.appversion; //what kind of exception, what version of software
            emailtitle = "Error log";
        }

        public override void save()
        {
            base.save();

            emailcontrol.sendEmailWithoutNotifications(emailtitle, emailbody, Constants.emailforerrorlogs);
        }
    }
}
