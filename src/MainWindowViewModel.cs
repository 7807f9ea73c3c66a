using System;
using System.Collections.Generic;
using System.Linq;
using System.Collections.Concurrent;
using System.Windows;
using RCP.Properties;

namespace RCP
{
    /// <summary>
    /// Holds the in-memory lists behind the main window: active events, deleted events, workers,
    /// tokens and workdays. It keeps them in step with the database through databasecontrol.
    /// </summary>
    public class MainWindowViewModel
    {
        private WorkTimeProcess worktimeprocess;

        /// <summary>
        /// Must be assigned before any method that touches the database is called, because no
        /// method here checks it for null.
        /// </summary>
        public DatabaseControl databasecontrol { get; set; }

        /// <summary>
        /// Kept sorted by eventdate by RestoreEventOnLists. Only events not marked isDeleted are
        /// added here by ProcessNewEvents.
        /// </summary>
        public List<Abstractevent> eventslist { get; set; } = new List<Abstractevent>();

        /// <summary>
        /// Events marked isDeleted. deleteRepeatedActions also checks against this list, so a
        /// reread event that was deleted earlier does not come back.
        /// </summary>
        public List<Abstractevent> deletedeventslist { get; set; } = new List<Abstractevent>();

        public List<Worker> workerslist { get; set; } = new List<Worker>();

        public List<Token> tokenslist { get; set; } = new List<Token>();

        public List<Workday> workdayslist { get; set; } = new List<Workday>();


        /// <summary>
        /// Контструктор класса
        /// </summary>
        public MainWindowViewModel(WorkTimeProcess worktimeprocess)
        {
            this.worktimeprocess = worktimeprocess;
        }

        /// <summary>
        /// Удаляет дни из списка рабочих дней
        /// </summary>
        /// <param name="workdayslist">Список дней, которые следует удалить</param>
        public void deleteWorkdays(List<Workday> workdayslist)
        {
            // The loop goes over the argument, not this.workdayslist, so removing from the field
            // inside the loop is allowed. Passing the field itself would break the enumeration.
            foreach (var workday in workdayslist)
            {
                // Linked events are removed first. If the database refuses, the workday stays in
                // both the list and the database.
                if (deleteLinkedActions(workday))
                {
                    // An IDdatabase of 0 means the day was never stored, so only the in-memory
                    // copy is removed and the database is not called.
                    if (workday.IDdatabase == 0 || databasecontrol.deleteWorkday(workday)) this.workdayslist.Remove(workday);
                }
            }
        }

        private bool insertEventsIntoDatabase(List<Abstractevent> eventslist)
        {
            databasecontrol.addActionRange(eventslist);
            return true;
        }

        public void RestoreEventOnLists(Abstractevent eventToRestore)
        {
            eventslist.Add(eventToRestore);
            // The list is sorted again so that the restored event lands in date order rather than
            // at the end.
            eventslist.Sort((first, second) => first.eventdate.CompareTo(second.eventdate));
            deletedeventslist.Remove(eventToRestore);
        }

        public void DeleteDuplicatedTokensAndWorkers(List<Token> parsedTokens, List<Worker> parsedWorkers)
        {
            List<Token> outputTokens = new List<Token>();
            List<Worker> outputWorkers = new List<Worker>();

            //проверяем не совпадают ли по данным работники с уже присутствующими.
            //если есть аналогичный, присваиваем новым токенам существующий объект
            foreach (Worker worker in parsedWorkers)
            {
                // When a parsed worker matches an existing one, every parsed token that points to
                // it is moved to the existing object. This way one worker is never held as two
                // instances.
                int indexOf = workerslist.FindIndex(item => item.EqualsToParsedWorker(worker));
                if (indexOf > -1)
                {
                    foreach (Token token in parsedTokens)
                    {
                        // This is a reference comparison, so it only catches tokens built with
                        // this exact parsed Worker instance.
                        if (token.worker == worker)
                        {
                            token.worker = workerslist[indexOf];
                        }
                    }
                }
                else
                {
                    outputWorkers.Add(worker);
                }
            }

            //проверям токены на уже имеющиеся совпадения
            foreach (Token token in parsedTokens)
            {
                // This step runs after the worker relinking above, so kept tokens already point to
                // existing workers where a match was found.
                if (!tokenslist.Any(item => item.EqualsToParsedToken(token)))
                {
                    outputTokens.Add(token);
                }
            }

            parsedTokens.Clear();
            parsedTokens.AddRange(outputTokens);
            parsedWorkers.Clear();
            parsedWorkers.AddRange(outputWorkers);
        }

        /// <summary>
        /// Исправляем события, которые пришли с неправильной датой,
        /// склеиваем дату события с последним корректным значением
        /// </summary>
        /// <param name="actionslist">action list zapisany w rejestratorze</param>
        /// <param name="datetoglue">ostatnia poprawna data w rejestratorze</param>
        private void repairIncorrectDatesInActions(List<Abstractevent> actionslist, ref DateTime datetoglue)
        {
            foreach (Abstractevent action in actionslist)
            {
                // datetoglue is passed by ref so that each action can use and update the last
                // correct date. This makes the result depend on list order.
                action.IfDateIncorrectGlueDate(ref datetoglue);
            }
        }

        /// <summary>
        /// Usuwa z nadanej listy akcji akcje znajdujące się w bazie danych
        /// </summary>
        /// <param name="oldlist">stara lista akcji</param>
        /// <param name="allreadactions">new action list zapisany w rejestratorze</param>
        /// <param name="allactioncounter">ilość obywszczych akcji</param>
        private void deleteRepeatedActions(List<Abstractevent> oldlist, ref List<Abstractevent> allreadactions, int allactioncounter, List<Abstractevent> deletedActions)
        {
            //wykorzystujemy do wyszukiwania stare akcje
            List<Abstractevent> outList = new List<Abstractevent>(allreadactions);
            foreach (Abstractevent action in allreadactions)
            {
                try
                {   
                    //szukamy w oldlist
                    if (oldlist.Any(item => item.CompareAction(action)))
                    {
                        outList.Remove(action);
                    }
                    if (deletedActions.Any(item => item.CompareAction(action)))
                    {
                        outList.Remove(action);
                    }
                }
                catch (Exception)
                {
                }
            }
            // The caller's list is replaced with the filtered copy, which is why the parameter is
            // passed by ref.
            allreadactions = outList; //wykasowanie działa
        }

        /// <summary>
        /// Удаляет из списка всех событий удаляемые события
        /// </summary>
        /// <param name="workday">День, чьи события нужно удалить</param>
        private bool deleteLinkedActions(Workday workday)
        {
            if (!databasecontrol.deleteLinkedActions(workday))
            {
                return false;
            }
            // Every item in actionlist is cast to CardEvent. Any other Abstractevent type in that
            // list throws InvalidCastException here. The day holds clones, so events go by database id.
            foreach (CardEvent action in workday.actionlist)
            {
                eventslist.RemoveAll(item => item.IDDatabase == action.IDDatabase);
            }
            
            return true;
        }

        /// <summary>
        /// Workdays are rebuilt from scratch. Subscribers are notified before the days are imported
        /// into the database.
        /// </summary>
        public void prepareWorkDaysData()
        {
            workdayslist.Clear();
            workdayslist.AddRange(updateWorkDaysList(eventslist, tokenslist));
            Workdaysargs args = new Workdaysargs(workdayslist);
            OnWorkdayslistchanged(args);
            databasecontrol.importWorkdays(workdayslist);
        }

        private List<Workday> updateWorkDaysList(List<Abstractevent> abstractevents, List<Token> tokenslist)
        {
            var carsevents = worktimeprocess.getCardevents(abstractevents);
            return worktimeprocess.getWorkDays(carsevents, tokenslist);
        }

        public Token GetTokenOrCreateNew(byte[] RFID, out bool isNew)
        {   
            //wyszukujemy pasujący token 
            Token matchingToken = tokenslist.FirstOrDefault(x => x.RFID.SequenceEqual(RFID));
            //jak to nowy token, to liczy
            if (matchingToken == null)
            {
                //tworzymy nowego u i przypsoujemy pracownikowi
                matchingToken = new Token(RFID, new Worker(), 0, "");
                isNew = true;
            }
            else
            {
                isNew = false;
            }
            return matchingToken;
        }

        public event EventHandler<EventsListArgs> eventslistready;

        protected virtual void OnEventsListReady(EventsListArgs args)
        {
            eventslistready?.Invoke(this, args);
        }

        public event EventHandler<Tokenargs> spottedtokenschanged;

        protected virtual void OnSpottedTokensChanged(Tokenargs args)
        {
            spottedtokenschanged?.Invoke(this, args);
        }
        
        public event EventHandler<Tokenargs> tokenschanged;

        protected virtual void OnTokensChanged(Tokenargs args)
        {
            tokenschanged?.Invoke(this, args);
        }
        

        public event EventHandler<Workdaysargs> workdaylistchanged;

        protected virtual void OnWorkdayslistchanged(Workdaysargs args)
        {
            workdaylistchanged?.Invoke(this, args);
        }

        private void getTokensFromDatabase()
        {
            databasecontrol.importTokens(tokenslist);
            Tokenargs args = new Tokenargs(tokenslist);
            OnTokensChanged(args);
        }


        /// <summary>
        /// Order matters: filter out duplicates, report the counts, store, split into active and
        /// deleted, notify, reload tokens, then rebuild workdays.
        /// </summary>
        public void ProcessNewEvents(List<Abstractevent> allreadactions)
        {
            //начинаем убирать из списка дублированные события
            int allactionsreadcounter = allreadactions.Count;
            deleteRepeatedActions(eventslist, ref allreadactions, allactionsreadcounter, deletedeventslist);

            // Invoke is used because this method may run off the UI thread, and the popup window
            // has to be created on the dispatcher thread.
            Application.Current.Dispatcher.Invoke(() => MessageBoxControl.ShowAutoClosingMessage(string.Format(Resources.textactionsnumber, allactionsreadcounter, allreadactions.Count), "", MessageStyle.alertdefault));

            insertEventsIntoDatabase(allreadactions);

            // Only the new events are appended, and they are not sorted here.
            eventslist.AddRange(allreadactions.Where(item => !item.isDeleted));
            deletedeventslist.AddRange(allreadactions.Where(item => item.isDeleted));

            EventsListArgs args = new EventsListArgs(eventslist);
            OnEventsListReady(args);

            // Tokens are imported again because storing the events may have added tokens to the
            // database.
            getTokensFromDatabase();
            prepareWorkDaysData();
        }
    }
}
