/*
 * Runs DatabaseControl against a test database opened through TestDatabase, covering table repair,
 * workers and cards, deleting and restoring events, and a second connection changing the schema
 * under an open one. Most tests pass a MainWindowViewModel so that the import calls fill its
 * lists, which are then checked. Each test ends by disconnecting the database it opened.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using RCP;
using Xunit;

namespace Wpf.Tests
{
    public class DatabaseControlTests
    {
        static readonly byte[] card = { 0x0A, 0x1B, 0x2C, 0x3D, 0x4E };

        [Fact]
        public void MakesAndRepairsItsTables()
        {
            var db = TestDatabase.Open(new DatabaseControl());
            // Dropping one table and reconnecting leaves a database that repairDatabaseIfNeeded
            // has to complete before notes can be stored again.
            Assert.True(db.executeQuery("drop table notes"));
            Assert.True(db.disconnect());

            // The connection has to be reopened first, because the repair and every later call use
            // it.
            Assert.True(db.connect(false));
            Assert.True(db.repairDatabaseIfNeeded());
            var worker = TestDatabase.Worker(db);
            Assert.True(db.addNote(new Note("urlop w maju", 0), worker));
            var notes = new List<Note>();
            Assert.True(db.importWorkerNotes(notes, worker));
            Assert.Equal("urlop w maju", Assert.Single(notes).text);
            DateTime date = new DateTime();
            uint address = 1;
            bool firsttime = false;
            Assert.True(db.getLastReadEventInfo(ref date, ref address, ref firsttime)); // a row made with the tables
            // Address 0 and firsttime true are what the fresh row holds, so reading starts from
            // the first record.
            Assert.Equal(0u, address);
            Assert.True(firsttime);
            db.disconnect();
        }

        // A hidden card added again gets its old row back, and the name lands on that row.
        [Fact]
        public void WorkersAndCards()
        {
            var model = new MainWindowViewModel(new WorkTimeProcess());
            var db = TestDatabase.Open(new DatabaseControl(model));
            var worker = TestDatabase.Worker(db);
            worker.surname = "Nowak";
            Assert.True(db.updateWorker(worker));
            var token = new Token(card, worker, 0, "");
            Assert.True(db.addToken(token));
            // A second card with no worker makes two token rows. The count asserted below then
            // shows that re-adding the hidden card made no third row.
            Assert.True(db.addToken(new Token(new byte[] { 1, 2, 3, 4, 5 }, null, 0, "")));
            Assert.True(db.hideToken(token));

            var again = new Token(card, null, 0, "");
            Assert.True(db.addToken(again));
            Assert.Equal(token.IDdatabase, again.IDdatabase);
            // The name and the worker are set through the re-added token. This works only because
            // it carries the old row's IDdatabase.
            Assert.True(db.updateTokenName(again, "karta A"));
            Assert.True(db.connectTokenWithWorker(again, worker));

            Assert.True(db.importWorkers(model.workerslist));
            Assert.Equal("Nowak", Assert.Single(model.workerslist).surname);
            Assert.True(db.importTokens(model.tokenslist));
            var read = model.tokenslist.Single(t => t.RFID.SequenceEqual(card));
            Assert.Equal("karta A", read.name);
            // Assert.Same shows that importTokens links each token to the very Worker object that
            // importWorkers put in the list, not to a copy.
            Assert.Same(model.workerslist[0], read.worker);
            // Two rows: the first card, re-added over its hidden row, and the second card.
            Assert.Equal(2, model.tokenslist.Count);
            db.disconnect();
        }

        // Events read in this session (addActionRange) can be deleted and restored; a card action whose token row is
        // deleted is left out of the import.
        [Fact]
        public void DeletesAndRestoresEvents()
        {
            var model = new MainWindowViewModel(new WorkTimeProcess());
            var db = TestDatabase.Open(new DatabaseControl(model));
            var time = new DateTime(2023, 5, 17, 8, 0, 0);
            // Two card events on the same card, 8:00 and 16:00 of one day, both from device
            // address 3.
            var events = new List<Abstractevent> { new CardEvent(254, time, card, 1, 0, 3), new CardEvent(254, time.AddHours(8), card, 2, 0, 3) };
            Assert.True(db.addActionRange(events));

            // deleteAction takes the event object itself, so it relies on the database identity
            // that addActionRange gave it.
            Assert.True(db.deleteAction(events[0]));
            var active = new List<Abstractevent>();
            var deleted = new List<Abstractevent>();
            Assert.True(db.importActions(active));
            Assert.True(db.importDeletedActions(deleted));
            Assert.Equal(time.AddHours(8), Assert.Single(active).eventdate);
            // The 8:00 event is now only among the deleted ones, and the 16:00 event is the only
            // active one.
            Assert.Equal(time, Assert.Single(deleted).eventdate);

            Assert.True(db.restoreDeletedAction(events[0]));
            active.Clear();
            Assert.True(db.importActions(active));
            Assert.Equal(2, active.Count);

            // A third event on the second card makes three stored events. Its token row is then
            // deleted, so the import still returns only the first card's two.
            Assert.True(db.addActionRange(new List<Abstractevent> { new CardEvent(254, time, new byte[] { 1, 2, 3, 4, 5 }, 1, 0, 3) }));
            Assert.True(db.importTokens(model.tokenslist));
            Assert.True(db.deleteToken(model.tokenslist.Single(t => t.RFID[0] == 1)));
            active.Clear();
            Assert.True(db.importActions(active));
            Assert.Equal(2, active.Count);
            db.disconnect();
        }

        // The update migrates the database through its own DatabaseControl while the window's connection, read as the
        // start reads it, stays open (UpdateControl.migrateDatabase).
        [Fact]
        public void UpdateMigratesTheDatabaseTheStartHasRead()
        {
            var process = new WorkTimeProcess();
            var model = new MainWindowViewModel(process);
            var db = TestDatabase.Open(new DatabaseControl(model));
            process.databasecontrol = db;
            // The steps below repeat, in order, the reads and setup the start performs, so that
            // the connection is in the state the application leaves it in.
            Assert.True(db.repairDatabaseIfNeeded());
            TestDatabase.Worker(db);
            Assert.True(db.importWorkers(model.workerslist) & db.importTokens(model.tokenslist) & db.importActions(model.eventslist)
                & db.importDeletedActions(model.deletedeventslist) & db.importWorkdays(model.workdayslist));
            Assert.True(db.ifNotExistCreateUUID() & db.createHardwareVersionIfNotExists());
            model.prepareWorkDaysData();
            Assert.True(db.addToken(new Token(card, null, 0, "")));
            string name = "", address = "", nip = "", password = "", email = "";
            DateTime date = new DateTime();
            uint last = 0;
            bool created = false, firsttime = false;
            Assert.True(db.importCompanyInfo(ref name, ref address, ref nip) & db.getSettings(new Templateworkday())
                & db.getLastReadEventInfo(ref date, ref last, ref firsttime) & db.createUser("hash", "a@b.pl")
                & db.isUserCreated(ref created) & db.importUser(ref password, ref email));
            Assert.True(db.addActionRange(new List<Abstractevent> { new CardEvent(254, DateTime.Now, new byte[] { 1, 2, 3, 4, 5 }, 1, 0, 3) }));

            // A separate DatabaseControl with its own connection stands in for the update's
            // migration.
            var update = new DatabaseControl();
            Assert.True(update.connect(false));
            Assert.True(update.executeQuery("ALTER TABLE workers ADD COLUMN badge string"));
            // The query through the first connection, still open, succeeds only if it sees the
            // column that the second connection added.
            Assert.True(db.executeQuery("select badge from workers"));
            update.disconnect();
            db.disconnect();
        }
    }
}
