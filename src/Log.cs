using System;

namespace RCP
{
    //abstract class provides infrastructure to decorator pattern
    public abstract class Log
    {
        //this action use every time an exception occurs
        public abstract void create(Exception ex);
        /// <summary>
        /// Called after create; decorators rely on create having filled their fields.
        /// </summary>
        public abstract void save();
    }
}
