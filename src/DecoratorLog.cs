using System;

namespace RCP
{
    /// <summary>
    /// Each decorator forwards create and save to the inner log before its own work, so the
    /// innermost log acts first.
    /// </summary>
    public abstract class DecoratorLog : Log
    {
        protected Log log;

        //by creating many decorators we can set as many actions as we want every time an exception occurs
        public void setLog(Log log)
        {
            this.log = log;
        }

        public override void create(Exception ex)
        {
            // A decorator with no inner log is the end of the chain and just does its own part.
            if(log != null)
            {
                log.create(ex);
            }
        }

        public override void save()
        {
            if (log != null)
            {
                log.save();
            }
        }
    }
}
