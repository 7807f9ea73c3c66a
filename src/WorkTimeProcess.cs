/*
 * Turns a flat list of stamped events into Workday records by walking each token's card events in
 * list order as a small state machine. getWorkDays loads settings into the shared global template
 * through databasecontrol, which must be set first, keeps each token's undeleted events by RFID
 * and passes them to getTokenWorkDays. Three flags mark an open day, pause and remote span; each
 * event opens, closes or toggles them, and a day is appended when it ends or when a later stamp
 * shows it never did. Missing ends or starts are filled from template times, with a comment
 * recording each repair.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using RCP.Properties;
using System.Windows;

namespace RCP
{
    public class WorkTimeProcess
    {
        /// <summary>
        /// Public and null until a caller assigns it; getWorkDays calls it without a check.
        /// </summary>
        public DatabaseControl databasecontrol;
        /// <summary>
        /// Filled by getSettings at the start of every getWorkDays call, then used by any token
        /// whose worker has no template of its own.
        /// </summary>
        Templateworkday globaltemplateworkday = new Templateworkday();

        public WorkTimeProcess()
        {
        }

        public List<CardEvent> getCardevents(List<Abstractevent> abstractevents)
        {
            // OfType keeps only CardEvent instances, so other event kinds and null entries are
            // dropped; with none, the list is empty.
            List<CardEvent> cardeventslist = abstractevents.OfType<CardEvent>().ToList();
            if (cardeventslist == null)
                cardeventslist = new List<CardEvent>();
            return cardeventslist;
        }

        private List<CardEvent> getTokenCardevents(List<CardEvent> cardevents, Token token)
        {
            // Matches by comparing RFID bytes element by element, not by reference, so equal codes
            // held in different arrays match; both RFID arrays must be non-null.
            List<CardEvent> cardeventslist = cardevents.Where(item => item.RFID.SequenceEqual(token.RFID)).ToList();
            if (cardeventslist == null)
                cardeventslist = new List<CardEvent>();
            return cardeventslist;
        }

        public List<Workday> getWorkDays(List<CardEvent> cardevents, List<Token> tokenslist)
        {
            // Reloaded on every call so the latest settings drive the repairs in getTokenWorkDays.
            databasecontrol.getSettings(globaltemplateworkday);
            List<Workday> workdayslist = new List<Workday>();
            foreach (Token tok in tokenslist)
            {
                List<CardEvent> tokenevents = getTokenCardevents(cardevents, tok);
                // Deleted events are dropped before the state machine, so they neither open nor
                // close a day.
                tokenevents = tokenevents.Where(item => item.isDeleted == false).ToList();
                // Results are grouped by token in tokenslist order, each group in the order its
                // days closed.
                workdayslist.AddRange(getTokenWorkDays(tokenevents, tok));
            }

            return workdayslist;
        }

        private List<Workday> getTokenWorkDays(List<CardEvent> tokeneventslist, Token token)
        {
            Templateworkday templateworkday;
            // startexists marks an open day, pausestarted an open pause and remotestarted an open
            // remote span; pausestart and remotestart hold the opening times and are read only
            // while their flag is set.
            bool startexists = false, pausestarted = false, remotestarted = false;
            DateTime pausestart = new DateTime();
            DateTime remotestart = new DateTime();
            // Every fresh Workday is type 0 with payrate 1; the same reset follows each closed day
            // below.
            Workday dayobject = new Workday(0, token);
            dayobject.payrate = 1f;
            List<Workday> workdayslist = new List<Workday>();

            // Chosen once per token: the worker's own template unless IsEmpty says it is blank,
            // otherwise the global one, which also covers tokens with no worker.
            if (token.worker != null)
            {
                Templateworkday workertemplate = token.worker.templateworkday;
                if (!workertemplate.IsEmpty())
                    templateworkday = token.worker.templateworkday;
                else
                    templateworkday = globaltemplateworkday;
            }
            else
                templateworkday = globaltemplateworkday;

            // Events are taken in list order without sorting, so they must arrive in time order. A
            // day still open after the last event is not added to the result.
            foreach (CardEvent carde in tokeneventslist)
            {
                // Work is done on the Clone result, and the clone is what goes into actionlist.
                CardEvent carde2 = (CardEvent)carde.Clone();
                // Example: 08:15:42 becomes 08:15:00; every span below is measured between these
                // trimmed times.
                carde2.eventdate = carde2.eventdate.AddSeconds(-carde2.eventdate.Second); //elimina i secondi
                // One incorrect event marks the whole day incorrect; nothing sets it back to true
                // before the day is appended.
                if (carde2.isCorrect == false)
                    dayobject.correct = false;

                // A type other than 0 to 4 matches no case, so the event changes no state and is
                // left out of actionlist, though it can still mark the day incorrect.
                switch (carde2.type)
                {
                    case 0: //evento start
                        // Clearing both flags first drops any open pause or remote span without
                        // adding its time.
                        pausestarted = false;
                        remotestarted = false;

                        if (!startexists)
                        {
                            startexists = true;
                            dayobject.starttime = carde2.eventdate;
                            dayobject.actionlist.Add(carde2);
                        }
                        else
                        {
                            // A second type-0 stamp on another calendar day means the first day
                            // never ended. The full date is compared, so the same day number in a
                            // different month counts as another day.
                            if (dayobject.starttime.Date != carde2.eventdate.Date)
                            {
                                // Worked example with a template end of 17:00: a start at 08:30
                                // gets an end of 17:00 that day and 8:30 of work; a start at 18:10
                                // gets 23:59:59 and zero work.
                                dayobject.comment += Resources.worktimeprocessrcpnoend;
                                // Compares hour, then minute, so only the time of day decides; the
                                // date comes from the start.
                                if (dayobject.starttime.Hour < templateworkday.endtime.Hour || (dayobject.starttime.Hour == templateworkday.endtime.Hour && dayobject.starttime.Minute < templateworkday.endtime.Minute))
                                {
                                    dayobject.endtime = new DateTime(dayobject.starttime.Year, dayobject.starttime.Month, dayobject.starttime.Day, templateworkday.endtime.Hour, templateworkday.endtime.Minute, 0);
                                    dayobject.worktime = dayobject.endtime - dayobject.starttime;
                                }
                                else
                                {
                                    dayobject.endtime = new DateTime(dayobject.starttime.Year, dayobject.starttime.Month, dayobject.starttime.Day, 23, 59, 59);
                                    dayobject.worktime = new TimeSpan(0);
                                }
                                // Pause and remote totals of the unfinished day are cleared, so it
                                // carries work time only.
                                dayobject.remotetime = new TimeSpan(0);
                                dayobject.pausetime = new TimeSpan(0);
                                workdayslist.Add(dayobject);
                                dayobject = new Workday(0, token);
                                dayobject.payrate = 1f;
                                // The new stamp opens the next day at once; startexists stays
                                // true.
                                dayobject.actionlist.Add(carde2);
                                dayobject.starttime = carde2.eventdate;
                            }
                            else
                            { 
                                // A second type-0 stamp on the same day closes it. Example: 08:00
                                // and 16:45 give 8:45 of work; worktime is the gross span, and
                                // pausetime and remotetime stay separate, not subtracted.
                                startexists = false;
                                dayobject.endtime = carde2.eventdate;
                                dayobject.worktime = dayobject.endtime - dayobject.starttime;
                                dayobject.actionlist.Add(carde2);
                                workdayslist.Add(dayobject);
                                dayobject = new Workday(0, token);
                                dayobject.payrate = 1f;
                            }
                        }
                        break;
                    case 1:
                        // Type 1 opens a day when none is open; with a day open it closes a
                        // running pause, or otherwise closes the previous day as unfinished and
                        // starts a new one.
                        if (!startexists)
                        {
                            startexists = true;
                            dayobject.starttime = carde2.eventdate;
                            dayobject.actionlist.Add(carde2);

                        }
                        else if (startexists && !remotestarted && !pausestarted) // se inizio giornata è aperto
                        {
                            //timbratura badge errata indica comando end inviato anche se mancata lettura
                            dayobject.comment += Resources.worktimeprocessrcpnoend;
                            // Unlike type 0, no date check is made here, so this branch closes the
                            // open day even on the same day; the end comes from the template as in
                            // the type-0 repair, and pause time already summed is kept.
                            if (dayobject.starttime.Hour < templateworkday.endtime.Hour || (dayobject.starttime.Hour == templateworkday.endtime.Hour && dayobject.starttime.Minute < templateworkday.endtime.Minute))
                            {
                                dayobject.endtime = new DateTime(dayobject.starttime.Year, dayobject.starttime.Month, dayobject.starttime.Day, templateworkday.endtime.Hour, templateworkday.endtime.Minute, 0);
                                dayobject.worktime = dayobject.endtime - dayobject.starttime;
                            }
                            else
                            {
                                dayobject.endtime = new DateTime(dayobject.starttime.Year, dayobject.starttime.Month, dayobject.starttime.Day, 23, 59, 59);
                                dayobject.worktime = new TimeSpan(0);
                            }
                            workdayslist.Add(dayobject);
                            dayobject = new Workday(0, token);
                            dayobject.payrate = 1f;
                            dayobject.actionlist.Add(carde2);
                            // startexists stays true: this stamp is the start of the new day.
                            dayobject.starttime = carde2.eventdate;
                        }
                        else if (startexists && !remotestarted && pausestarted) // se inizio giornata è aperto e start pausa
                        {
                            pausestarted = false;
                            // Example: a pause opened at 12:00 and closed at 12:45 adds 45
                            // minutes; totals add up across several pauses.
                            dayobject.pausetime += (carde2.eventdate - pausestart);
                            dayobject.actionlist.Add(carde2);
                        }
                        else if (startexists && remotestarted && !pausestarted) // se inizio giornata è aperto e start remoto
                        {
                            // The open remote span is dropped, not added to remotetime, before the
                            // day is closed.
                            remotestarted = false;
                            dayobject.comment += Resources.worktimeprocessrcpnoend + Resources.worktimeprocessrcpremotenotended;
                            if (dayobject.starttime.Hour < templateworkday.endtime.Hour || (dayobject.starttime.Hour == templateworkday.endtime.Hour && dayobject.starttime.Minute < templateworkday.endtime.Minute))
                            {
                                dayobject.endtime = new DateTime(dayobject.starttime.Year, dayobject.starttime.Month, dayobject.starttime.Day, templateworkday.endtime.Hour, templateworkday.endtime.Minute, 0);
                                dayobject.worktime = dayobject.endtime - dayobject.starttime;
                            }
                            else
                            {
                                dayobject.endtime = new DateTime(dayobject.starttime.Year, dayobject.starttime.Month, dayobject.starttime.Day, 23, 59, 59);
                                dayobject.worktime = new TimeSpan(0);
                            }
                            workdayslist.Add(dayobject);
                            dayobject = new Workday(0, token);
                            dayobject.payrate = 1f;
                            dayobject.actionlist.Add(carde2);
                            dayobject.starttime = carde2.eventdate;
                        }
                        else if (startexists && remotestarted && pausestarted) // se inizio giornata è aperto e start remoto e pausa
                        {
                            // Both open spans are dropped without adding their time.
                            remotestarted = false;
                            pausestarted = false;
                            dayobject.comment += Resources.worktimeprocessrcpnoend + Resources.worktimeprocessrcppausenotended + Resources.worktimeprocessrcpremotenotended;
                            if (dayobject.starttime.Hour < templateworkday.endtime.Hour || (dayobject.starttime.Hour == templateworkday.endtime.Hour && dayobject.starttime.Minute < templateworkday.endtime.Minute))
                            {
                                dayobject.endtime = new DateTime(dayobject.starttime.Year, dayobject.starttime.Month, dayobject.starttime.Day, templateworkday.endtime.Hour, templateworkday.endtime.Minute, 0);
                                dayobject.worktime = dayobject.endtime - dayobject.starttime;
                            }
                            else
                            {
                                dayobject.endtime = new DateTime(dayobject.starttime.Year, dayobject.starttime.Month, dayobject.starttime.Day, 23, 59, 59);
                                dayobject.worktime = new TimeSpan(0);
                            }
                            workdayslist.Add(dayobject);
                            dayobject = new Workday(0, token);
                            dayobject.payrate = 1f;
                            dayobject.actionlist.Add(carde2);
                            dayobject.starttime = carde2.eventdate;
                        }
                        else
                        {
                            Application.Current.Dispatcher.Invoke(new Action(() => MessageBoxControl.ShowMessage(Resources.worktimeprocessrcpnotimplementedcasestart, "", MessageBoxButton.OK, MessageStyle.error)));
                        }
                        break;
                    case 2: //evento FINE
                        // End without a start: the start comes from the template. Example with a
                        // template start of 08:00: an end at 12:30 gets a start of 08:00 that day
                        // and 4:30 of work; an end at 07:50 gets a start of 23:59:59, later than
                        // the end, and zero work.
                        if (!startexists) // se manca inizio giornata
                        {
                            dayobject.endtime = carde2.eventdate;
                            dayobject.comment += Resources.worktimeprocessrcpdaynostart;
                            if (dayobject.endtime.Hour > templateworkday.starttime.Hour || (dayobject.endtime.Hour == templateworkday.starttime.Hour && dayobject.endtime.Minute > templateworkday.starttime.Minute))
                            {
                                dayobject.starttime = new DateTime(dayobject.endtime.Year, dayobject.endtime.Month, dayobject.endtime.Day, templateworkday.starttime.Hour, templateworkday.starttime.Minute, 0);
                                dayobject.worktime = dayobject.endtime - dayobject.starttime;
                            }
                            else
                            {
                                dayobject.starttime = new DateTime(dayobject.endtime.Year, dayobject.endtime.Month, dayobject.endtime.Day, 23, 59, 59);
                                dayobject.worktime = new TimeSpan(0);
                            }
                            dayobject.actionlist.Add(carde2);
                            workdayslist.Add(dayobject);
                            dayobject = new Workday(0, token);
                            dayobject.payrate = 1f;
                        }
                        else if (startexists && !remotestarted && !pausestarted)
                        {
                            // Normal close: work is the gross span from start to end.
                            startexists = false;
                            dayobject.endtime = carde2.eventdate;
                            dayobject.worktime = dayobject.endtime - dayobject.starttime;
                            dayobject.actionlist.Add(carde2);
                            workdayslist.Add(dayobject);
                            dayobject = new Workday(0, token);
                            dayobject.payrate = 1f;
                        }
                        else if (startexists && !remotestarted && pausestarted)
                        {
                            // An open pause is closed by the end without adding its time; only the
                            // comment notes it.
                            pausestarted = false;
                            startexists = false;
                            dayobject.endtime = carde2.eventdate;
                            dayobject.worktime = dayobject.endtime - dayobject.starttime;
                            dayobject.comment += Resources.worktimeprocessrcppausenotended;
                            dayobject.actionlist.Add(carde2);
                            workdayslist.Add(dayobject);
                            dayobject = new Workday(0, token);
                            dayobject.payrate = 1f;
                        }
                        else if (startexists && remotestarted && !pausestarted)
                        {
                            remotestarted = false;
                            startexists = false;
                            dayobject.endtime = carde2.eventdate;
                            dayobject.worktime = dayobject.endtime - dayobject.starttime;
                            // Added, not assigned: the span from the last remote start to the end
                            // joins any earlier closed remote spans of the day.
                            dayobject.remotetime += dayobject.endtime - remotestart;
                            dayobject.actionlist.Add(carde2);
                            workdayslist.Add(dayobject);
                            dayobject = new Workday(0, token);
                            dayobject.payrate = 1f;
                        }
                        else if (startexists && remotestarted && pausestarted)
                        {
                            remotestarted = false;
                            pausestarted = false;
                            startexists = false;
                            dayobject.endtime = carde2.eventdate;
                            dayobject.worktime = dayobject.endtime - dayobject.starttime;
                            // The remote span counts up to the end, while the open pause adds
                            // nothing.
                            dayobject.remotetime += dayobject.endtime - remotestart;
                            dayobject.comment += Resources.worktimeprocessrcppausenotended;
                            dayobject.actionlist.Add(carde2);
                            workdayslist.Add(dayobject);
                            dayobject = new Workday(0, token);
                            dayobject.payrate = 1f;
                        }
                        else
                        {
                            Application.Current.Dispatcher.Invoke(new Action(() => MessageBoxControl.ShowMessage(Resources.worktimeprocessrcpnotimplementedcasestop, "", MessageBoxButton.OK, MessageStyle.error)));
                        }
                        break;
                    case 3: //inizio remoto
                        // Type 3 toggles the remote span: it opens one, opening the day too if
                        // needed, or closes the running one.
                        if (!startexists)
                        {
                            startexists = true;
                            remotestarted = true;
                            dayobject.starttime = carde2.eventdate;
                            // With no day open, the remote start also becomes the day start.
                            remotestart = carde2.eventdate;
                            dayobject.actionlist.Add(carde2);
                        }
                        else if (startexists && !remotestarted && !pausestarted) // se inizio giornata è aperto
                        {
                            remotestarted = true;
                            remotestart = carde2.eventdate;
                            dayobject.actionlist.Add(carde2);
                        }
                        else if (startexists && !remotestarted && pausestarted) // se inizio giornata è aperto e start pausa
                        {
                            remotestarted = true;
                            remotestart = carde2.eventdate;
                            // The pause stays open; both spans now run together.
                            dayobject.comment += Resources.worktimeprocessremotestartduringpause;
                            dayobject.actionlist.Add(carde2);
                        }
                        else if (startexists && remotestarted && !pausestarted) // se inizio giornata è aperto e start remoto
                        {
                            remotestarted = false;
                            // Example: remote opened at 14:00 and closed at 16:30 adds 2:30 to
                            // remotetime.
                            dayobject.remotetime += (carde2.eventdate - remotestart);
                            dayobject.actionlist.Add(carde2);
                        }
                        else if (startexists && remotestarted && pausestarted) // se inizio giornata è aperto e start remoto e pausa
                        {
                            remotestarted = false;
                            dayobject.remotetime += (carde2.eventdate - remotestart);
                            // The remote span is counted in full even though a pause is open; the
                            // pause stays open.
                            dayobject.comment += Resources.worktimeprocessremoteendduringpause;
                            dayobject.actionlist.Add(carde2);
                        }
                        else
                        {
                            Application.Current.Dispatcher.Invoke(new Action(() => MessageBoxControl.ShowMessage(Resources.worktimeprocessrcpnotimplementedcaseremote, "", MessageBoxButton.OK, MessageStyle.error)));
                        }
                        break;
                    case 4: //inizio pausa
                        // Type 4 toggles the pause the same way: one stamp opens it, the next
                        // closes it and adds its length.
                        if (!startexists)
                        {
                            startexists = true;
                            pausestarted = true;
                            // A day opened by a pause starts at the pause time, and the comment
                            // flags it.
                            dayobject.starttime = carde2.eventdate;
                            pausestart = carde2.eventdate;
                            dayobject.comment += Resources.worktimeprocessrcpdaystartedwithbreak;
                            dayobject.actionlist.Add(carde2);
                        }
                        else if (startexists && !remotestarted && !pausestarted) // se inizio giornata è aperto
                        {
                            pausestarted = true;
                            pausestart = carde2.eventdate;
                            dayobject.actionlist.Add(carde2);
                        }
                        else if (startexists && !remotestarted && pausestarted) // se inizio giornata è aperto e start pausa
                        {
                            pausestarted = false;
                            dayobject.pausetime += (carde2.eventdate - pausestart);
                            dayobject.actionlist.Add(carde2);
                        }
                        else if (startexists && remotestarted && !pausestarted) // se inizio giornata è aperto e start remoto
                        {
                            // A pause may open inside a remote span; remotestarted stays set.
                            pausestarted = true;
                            pausestart = carde2.eventdate;
                            dayobject.actionlist.Add(carde2);
                        }
                        else if (startexists && remotestarted && pausestarted) // se inizio giornata è aperto e start remoto e pausa
                        {
                            pausestarted = false;
                            dayobject.pausetime += (carde2.eventdate - pausestart);
                            dayobject.actionlist.Add(carde2);
                        }
                        else
                        {
                            Application.Current.Dispatcher.Invoke(new Action(() => MessageBoxControl.ShowMessage(Resources.worktimeprocessrcpnotimplementedcasepause, "", MessageBoxButton.OK, MessageStyle.error)));
                        }
                        break;
                }
            }

            // Holds only the days that were closed while walking the events.
            return workdayslist;
        }
    }
}
