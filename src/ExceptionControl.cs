using System;

namespace RCP
{
    /// <summary>
    /// The constructor does all the work, so callers use "new ExceptionControl(...)" as a
    /// statement.
    /// </summary>
    public class ExceptionControl
    {
        private Exception ex; //what kind is the exception
        private string message;  //message that you want to display to user
        private MessageLog messagelog;
        private DecoratorFilelog decoratorfilelog;
        private DecoratorEmail decoratoremail;
        private DecoratorHttplog decoratorhttplog;
        private bool silent; //if the message should be displayed or not, do not use it if you are not sure

        public ExceptionControl(Exception ex, string message, bool silent = false) //create a exception with display message, if should be shown
        {
            this.ex = ex;
            this.message = message;
            this.silent = silent;

            decore();
            createAndSave();
        }
        /// <summary>
        /// Order of the chain: http wraps e-mail, which wraps file, which wraps message. The
        /// message shows first, and the http report is sent last.
        /// </summary>
        public void decore() //bond the decorators in a chain, every decorator must save its previous action to the log
        {
            messagelog = new MessageLog(message, this.silent); //display message
            decoratorfilelog = new DecoratorFilelog(); //save to local file
            decoratorfilelog.setLog(messagelog);
            decoratoremail = new DecoratorEmail(); //send an e-mail
            decoratoremail.setLog(decoratorfilelog);
            decoratorhttplog = new DecoratorHttplog(); //send an http request
            decoratorhttplog.setLog(decoratoremail);
        }
        public void createAndSave()
        {
            decoratorhttplog.create(this.ex); //create an exception
            decoratorhttplog.save(); //save an exception

        }

    }
}
