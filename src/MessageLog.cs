using System;
using System.Windows;

namespace RCP
{
    /// <summary>
    /// Класс для сообщений вместо сохранения их логов. Показывает сообщение об ощибке или просто окошко 
    /// </summary>
    public class MessageLog : Log
    {
        private string messagetoshow;
        /// <summary>
        /// Показывать ли окошко молча
        /// </summary>
        private bool silent;

        /// <summary>
        /// Конструктор класса
        /// </summary>
        /// <param name="message">Сообщение, которое нужно показать</param>
        /// <param name="silent">Не показывать окошко</param>
        public  MessageLog(string message, bool silent)
        {
            this.silent = silent;
            this.messagetoshow = message;
        }

        /// <summary>
        /// Та же самая переопределённая функция из класса Log
        /// </summary>
        /// <param name="ex">Exception, в которой возникла ошибка.</param>
        public override void create(Exception ex)
        {
            
        }

        /// <summary>
        /// Функциональность этой функции состоит в показе окошка. Она переопределяет функцию из класса Log
        /// </summary>
        public override void save()
        {
            if (!silent) //если не молчим, показываем окошко
            {
                // The box is shown through the dispatcher, so save can be called from a background
                // thread.
                Application.Current.Dispatcher.Invoke(() => MessageBoxControl.ShowMessage(messagetoshow, Properties.Resources.texterror, MessageBoxButton.OK, MessageStyle.error));
            }
        }
    }
}
