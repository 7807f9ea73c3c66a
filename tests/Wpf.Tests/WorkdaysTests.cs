/*
 * Runs the workday store on a temporary database. It adds a worker, a token, two card events and
 * two stored days, and imports each into the view model. deleteWorkdays then removes a made day
 * and a stored day. The asserts check the model lists and what the database keeps.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using RCP;
using Xunit;

namespace Wpf.Tests
{
    // Days are made from events by WorkTimeProcess.getTokenWorkDays, which Mono cannot compile (it calls
    // Dispatcher.Invoke(Action), missing from Mono's WindowsBase); a made day is built here as it builds
    // one: its actionlist holds clones of the events.
    public class WorkdaysTests
    {
        [Fact]
        public void VacationManualDayAndDeletingDays()
        {
            var model = new MainWindowViewModel(new WorkTimeProcess());
            var db = TestDatabase.Open(new DatabaseControl(model));
            var token = new Token(new byte[] { 1, 2, 3, 4, 5 }, TestDatabase.Worker(db), 0, "");
            Assert.True(db.addToken(token));
            Assert.True(db.importTokens(model.tokenslist));
            var start = new DateTime(2023, 5, 17, 8, 0, 0);
            // Both events carry the token's RFID and lie eight hours apart, matching the made
            // day's start and end below.
            Assert.True(db.addActionRange(new List<Abstractevent> { new CardEvent(254, start, token.RFID, 1, 0, 3), new CardEvent(254, start.AddHours(8), token.RFID, 2, 0, 3) }));
            Assert.True(db.importActions(model.eventslist));
            var made = new Workday(0, model.tokenslist[0]) { starttime = start, endtime = start.AddHours(8) };
            made.actionlist.AddRange(model.eventslist.Select(e => (CardEvent)e.Clone()));
            // As the vacation and add-workday handlers store their days.
            foreach (var day in new[] { new Workday(1, model.tokenslist[0]) { starttime = start.AddDays(1) }, new Workday(0, model.tokenslist[0]) { starttime = start.AddDays(2) } })
            {
                Assert.True(db.addWorkday(day));
                int id = 0;
                Assert.True(db.getLastRowID(ref id));
                // Each day takes the row id read straight after its own insert, before the next
                // day is added.
                day.IDdatabase = id;
            }
            Assert.True(db.importWorkdays(model.workdayslist));
            // Import order follows insertion: the type 1 day first, then the type 0 day.
            Assert.Equal(new[] { 1, 0 }, model.workdayslist.Select(d => d.typebyte));

            model.workdayslist.Add(made);
            // The made day exists only in the model list, while workdayslist[1] is the stored type
            // 0 day.
            model.deleteWorkdays(new List<Workday> { made, model.workdayslist[1] });

            Assert.Equal(start.AddDays(1), Assert.Single(model.workdayslist).starttime);
            Assert.Empty(model.eventslist);
            var stored = new List<Workday>();
            var deleted = new List<Abstractevent>();
            Assert.True(db.importWorkdays(stored));
            Assert.True(db.importDeletedActions(deleted));
            Assert.Equal(1, Assert.Single(stored).typebyte);
            // Both card events of the made day end up among the deleted actions.
            Assert.Equal(2, deleted.Count);
            db.disconnect();
        }
    }
}
