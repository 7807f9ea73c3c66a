/*
 * Keeps the application's data in one SQLite file through a single shared connection: workers,
 * tokens, device actions, workdays, notes, login data, company details, default workday settings,
 * the last-read device position, usage reports, a generated UUID and a hardware version. connect
 * opens the file and builds the schema when the file is new, and repairDatabaseIfNeeded adds
 * tables a file lacks. Most methods check state(), run parameterized SQL, report failures through
 * ExceptionControl and return a bool, handing data back through list or ref arguments.
 * importTokens resolves workers from the view model's list and importWorkdays resolves tokens the
 * same way, so workers load before tokens and tokens before workdays.
 */
using System;
using System.Data.SQLite;
using System.Windows;
using System.Collections.Generic;
using System.IO;
using System.Linq;

using Newtonsoft.Json;

namespace RCP { 
	public class DatabaseControl {
		/// <summary>
		/// The one connection every method uses. It stays null until the first tryOpenConnection,
		/// which state() reports as not connected, and each later tryOpenConnection call replaces
		/// it with a new object.
		/// </summary>
		private SQLiteConnection connection;
		/// <summary>
		/// Set only by the one-argument constructor. importTokens reads its worker list and
		/// importWorkdays reads its token list to rebuild object links, so those two methods need
		/// an instance built that way.
		/// </summary>
		private MainWindowViewModel MainWindowViewModel;
		/// <summary>
		/// Used here only for returnrfidint, which turns a card's RFID byte array into the integer
		/// stored in tokens.rfid and compared in the rfid lookups.
		/// </summary>
		private Token tokenmethods = new Token();
		private Emailcontrol emailcontrol = new Emailcontrol();

		/// <summary>
		/// Registers itself on the view model, so the view model and this object each hold a
		/// reference to the other.
		/// </summary>
		public DatabaseControl(MainWindowViewModel mainWindowViewModel) {
			MainWindowViewModel = mainWindowViewModel; 
			MainWindowViewModel.databasecontrol = this;
		}

		/// <summary>
		/// Leaves the view model null. Methods that only touch the database still work, but
		/// importTokens and importWorkdays dereference the view model inside their try blocks and
		/// end up on their error path.
		/// </summary>
		public DatabaseControl() {

		}

		/// <summary>
		/// Open, Fetching, Executing and Connecting count as usable. Closed, Broken, any other
		/// value and a null connection count as not usable. Almost every public method calls this
		/// first and shows a "not connected" warning when it returns false.
		/// </summary>
		public bool state() {
			if (connection == null)
				return false;
			switch (connection.State) {
				case System.Data.ConnectionState.Open:
					return true;
				case System.Data.ConnectionState.Fetching:
					return true;
				case System.Data.ConnectionState.Executing:
					return true;
				case System.Data.ConnectionState.Connecting:
					return true;
				case System.Data.ConnectionState.Closed:
					return false;
				case System.Data.ConnectionState.Broken:
					return false;
				default:
					return false;
			}
		}

		/// <summary>
		/// A missing file is created, opened and given the full schema. An existing file is only
		/// opened, and any tables it lacks are left for repairDatabaseIfNeeded. The result is true
		/// only if every step that ran succeeded.
		/// </summary>
		public bool connect(bool notifyOnCreation) {

			if (!File.Exists(Constants.dbnamestring)) { //create database if file for it not exists
				if (notifyOnCreation) //notify that no database found
					MessageBoxControl.ShowAutoClosingMessage(Properties.Resources.textdatabasenotfound, "", MessageStyle.alertwarning);
				// Creates the RCP folder under the roaming application data path before the file
				// is created. CreateDirectory does nothing when the folder already exists.
				Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\\RCP"); //create data dict for database file
				SQLiteConnection.CreateFile(Constants.dbnamestring);
				// The existence check runs only in notify mode, so a silent caller gets no message
				// if creation failed. The open attempt below runs in either case.
				if (notifyOnCreation) {
					if (!File.Exists(Constants.dbnamestring)) {
						MessageBoxControl.ShowMessage(Properties.Resources.texterrorcreatingdatabase, "", MessageBoxButton.OK, MessageStyle.error);
					}
				}
				// The non-short-circuit & runs createTables even when opening failed. createTables
				// then sees state() false and returns false, so the overall result is false either
				// way.
				return tryOpenConnection() & createTables();
			}
			else {
				return tryOpenConnection();
			}

		}

		/// <summary>
		/// With a null connection, the Close call throws inside the try, and the method reports the
		/// error and returns false.
		/// </summary>
		public bool disconnect() {

			try {
				connection.Close();
				return true;
			}
			catch (Exception e) {
				new ExceptionControl(e, Properties.Resources.texterrorclosingdatabase, false);
				return false;
			}


		}

		/// <summary>
		/// Runs three separate commands: the whole schema with seed rows for settings and
		/// last_address, then the action types, then a blank company row. No transaction wraps
		/// them, so a failure in a later command leaves the earlier ones applied and returns false.
		/// </summary>
		private bool createTables() {
			if (!state())
				return false;


			// A single command holding many statements. The settings row gets id 1, and
			// last_address starts with address 0 and is_first_time true. getSettings and
			// getLastReadEventInfo each read exactly that one row.
			SQLiteCommand command = new SQLiteCommand(@"CREATE TABLE workers (
				id integer PRIMARY KEY NOT NULL UNIQUE,
				name varchar NOT NULL,
				surname varchar NOT NULL,
				wage float,
				phone string,
				email string,
				address string,
				position string,
				hourly_rate boolean,
				default_start_time time,
				default_end_time time,
				mon_fri boolean,
				saturday boolean,
				sunday boolean,
				created_at datetime NOT NULL DEFAULT (datetime('now','localtime')),
				updated_at datetime
			);

			CREATE TABLE actions (
				id integer PRIMARY KEY UNIQUE,
				type_id integer NOT NULL,
				token_id integer,
				device_address integer,
				created_at datetime NOT NULL DEFAULT (datetime('now','localtime')),
				updated_at datetime,
				action_time datetime NOT NULL,
				action_time2 datetime,
				is_correct boolean DEFAULT 'true',
				is_deleted boolean DEFAULT 'false'
			);

			CREATE TABLE action_types (
				id integer PRIMARY KEY NOT NULL UNIQUE,
				name varchar NOT NULL,
				type_byte integer NOT NULL,
				created_at datetime NOT NULL DEFAULT (datetime('now','localtime')),
				updated_at datetime
			);

			CREATE TABLE tokens (
				id integer PRIMARY KEY  NOT NULL UNIQUE,
				rfid integer NOT NULL UNIQUE,
				name string,
				worker_id integer,
				is_hidden boolean,
				created_at datetime NOT NULL DEFAULT (datetime('now','localtime')),
				updated_at datetime
			);

			CREATE TABLE work_days (
				id integer PRIMARY KEY NOT NULL UNIQUE,
				token_id integer NOT NULL,
				start_time datetime,
				end_time datetime,
				work_time_seconds integer,
				pause_time_seconds integer,
				remote_time_seconds integer,
				type_byte integer NOT NULL,
				comments string,
				pay_rate float,
				created_at datetime NOT NULL DEFAULT (datetime('now','localtime')),
				updated_at datetime
			);

			CREATE TABLE work_day_actions (
				id integer PRIMARY KEY NOT NULL UNIQUE,
				action_id integer,
				work_day_id integer
			);
			

			CREATE TABLE work_day_types (
				id integer PRIMARY KEY NOT NULL UNIQUE,
				is_paid boolean NOT NULL,
				type_byte integer NOT NULL,
				description string NOT NULL,
				created_at datetime NOT NULL DEFAULT (datetime('now','localtime')),
				updated_at datetime
			);  

			CREATE TABLE notes (
				id integer PRIMARY KEY NOT NULL UNIQUE,
				worker_id integer NOT NULL,
				note string  NOT NULL
			);

			CREATE TABLE company (
				id integer PRIMARY KEY NOT NULL,
				name string,
				address string,
				nip string
			);

			CREATE TABLE last_address (
				address integer,
				date_of_last_event datetime,
				is_first_time boolean
			);

			CREATE TABLE user_info (
				login string,
				encrypted_password string DEFAULT '',
				backup_email string
			);

			CREATE TABLE settings (
				id integer PRIMARY KEY NOT NULL,
				default_start_time time,
				default_end_time time,
				mon_fri boolean,
				saturday boolean,
				sunday boolean
			);

			CREATE TABLE app_info (
				UUID string
			);

			CREATE TABLE reports_to_send (
				id integer PRIMARY KEY AUTOINCREMENT,
				type integer,
				tabs_time string,
				app_time INTEGER,
				times_conn integer,
				times_read integer,
				message string,
				version string,
				place string,
			rcp string
			);

			CREATE TABLE device_info (
				hardware_version string
			);

			INSERT INTO settings (id, default_start_time, default_end_time, mon_fri, saturday, sunday) values (1,'2000-01-01 00:00:00', '2000-01-01 00:00:00', 'false', 'false', 'false');

			INSERT INTO last_address (address, date_of_last_event, is_first_time) values (0,'2000-01-01 00:00:00','true');",
			connection);
			// The type_byte values 0 to 6 are what addActionRange resolves through @type and what
			// importActions reads back to choose an event class. On a fresh table the ids follow
			// insert order, starting at 1 for 'oldrcp'.
			SQLiteCommand commandtype = new SQLiteCommand(@"insert into action_types (name, type_byte) values 
									('oldrcp',0),
									('start',1),
									('stop',2),
									('remote',3),
									('pause',4),
									('poweron',5),
									('datechange',6)", connection);
			// Seeds one company row of single spaces. setCompanyinfo's table-wide update and
			// importCompanyInfo's single read both rely on a row being there.
			SQLiteCommand commandcomp = new SQLiteCommand(@"insert into company (name, address, nip) values (' ',' ',' ');", connection);

			try {
				command.ExecuteNonQuery();
				commandtype.ExecuteNonQuery();
				commandcomp.ExecuteNonQuery();
				return true;
			}
			catch (Exception e) {
				new ExceptionControl(e, Properties.Resources.texterrorcreatingtablesdatabase, false);
				return false;
			}
		}

		/// <summary>
		/// Inserts every event inside one transaction. Any failure rolls back every insert and
		/// returns false, including an unsupported event type or a failed lookup. On success, each
		/// event's IDDatabase holds its new row id.
		/// </summary>
		public bool addActionRange(List<Abstractevent> eventslist) {
			if (!state()) {
				MessageBoxControl.ShowMessage(Properties.Resources.textnotconnectedtodatabase, "", MessageBoxButton.OK, MessageStyle.warning);
				return false;
			}


			using (SQLiteTransaction transaction = connection.BeginTransaction()) {
				try {
					// The subqueries resolve type_id and token_id. An rfid with no matching token
					// leaves token_id NULL. A type_byte with no match would put NULL into the NOT
					// NULL type_id, and that failure rolls the batch back.
					SQLiteCommand actionsCommand = new SQLiteCommand(@"insert into actions (type_id, token_id, action_time, action_time2, device_address, is_correct) 
																				values ((select id from action_types where type_byte = @type),
																			(select id from tokens where rfid = @rfid), 
																			@action_time, @action_time2, 
																			@deviceaddress, @is_correct);", connection);
					foreach (Abstractevent e in eventslist) {
						actionsCommand.Parameters.AddWithValue("deviceaddress", e.deviceaddress);
						actionsCommand.Parameters.AddWithValue("action_time", e.eventdate);
						actionsCommand.Parameters.AddWithValue("is_correct", e.isCorrect);
						// Dispatch uses the runtime type's full name. A subclass, or a class in
						// another namespace, falls to the default branch, and its throw rolls back
						// the whole batch.
						string typeString = e.GetType().ToString();
						switch (typeString) {
							case "RCP.CardEvent":
								CardEvent cardEvent = e as CardEvent;
								// For a card never seen before, a placeholder token is created
								// first so the rfid subquery finds a row. The helper runs on this
								// same connection, so SQLite's per-connection transaction also
								// rolls back those tokens on failure.
								ulong ULRFID = tokenmethods.returnrfidint(cardEvent.RFID);
								createIfTokenNotInBase(ULRFID);
								actionsCommand.Parameters.AddWithValue("rfid", tokenmethods.returnrfidint(cardEvent.RFID));
								actionsCommand.Parameters.AddWithValue("type", cardEvent.type);
								// Card events have no second time, so DateTime's default value
								// (year 1, midnight) is stored in action_time2.
								actionsCommand.Parameters.AddWithValue("action_time2", new DateTime());
								break;
							case "RCP.PowerOnEvent":
								// Power-on events carry no card. rfid 0 leaves token_id NULL
								// unless a token with rfid 0 exists. 5 is the seeded poweron
								// type_byte.
								actionsCommand.Parameters.AddWithValue("rfid", 0);
								actionsCommand.Parameters.AddWithValue("type", 5);
								actionsCommand.Parameters.AddWithValue("action_time2", new DateTime());

								break;
							case "RCP.DateChangeEvent":
								DateChangeEvent dateChangeEvent = e as DateChangeEvent;
								actionsCommand.Parameters.AddWithValue("rfid", 0);
								// 6 is the seeded datechange type_byte. The event's second
								// timestamp goes into action_time2, and importActions reads it
								// back as the DateChangeEvent's second date.
								actionsCommand.Parameters.AddWithValue("type", 6);
								actionsCommand.Parameters.AddWithValue("action_time2", dateChangeEvent.timestamp2);
								break;
							default:
								throw new ArgumentException(typeString);
						}
						actionsCommand.ExecuteNonQuery();
						// LastInsertRowId is a long. The cast keeps its low 32 bits in the default
						// unchecked context.
						e.IDDatabase = (int)connection.LastInsertRowId;
					}
					transaction.Commit();
					return true;
				}
				catch (Exception e) {
					transaction.Rollback();
					new ExceptionControl(e, Properties.Resources.texterroraddingaction, false);
					return false;
				}
			}
		}

		/// <summary>
		/// Appends every action not marked deleted to the caller's list, without clearing it. Each
		/// row is rebuilt as a card, power-on or date-change event from its type_byte. The first
		/// exception returns false and leaves the events added so far in the list.
		/// </summary>
		public bool importActions(List<Abstractevent> eventslist) {
			if (!state()) {
				MessageBoxControl.ShowMessage(Properties.Resources.textnotconnectedtodatabase, "", MessageBoxButton.OK, MessageStyle.warning);
				return false;
			}
			try {
				// The LEFT JOIN keeps actions whose token row is gone, giving them a NULL rfid.
				// The inner JOIN drops any action whose type_id has no action_types row.
				SQLiteCommand actionsCommand = new SQLiteCommand(@"select at.type_byte, t.rfid, a.action_time, a.action_time2, a.id, a.device_address, a.is_correct, a.is_deleted from actions a 
																		LEFT JOIN tokens t ON a.token_id = t.id 
																		JOIN action_types at ON a.type_id = at.id
																		where a.is_deleted = 'false'", connection);
				SQLiteDataReader reader = actionsCommand.ExecuteReader();

				while (reader.Read()) {
					Abstractevent newevent;
					// type_byte 0 to 4 (oldrcp, start, stop, remote, pause) are card actions.
					// Values of 5 and above go to the switch.
					if (Convert.ToInt32(reader[0]) < 5) {
						// A card action whose token row was deleted has no rfid and no card to show it under.
						if (reader.IsDBNull(1)) continue;
						// Rebuilds the card's 5-byte form from the stored integer. GetBytes yields
						// 8 bytes in machine order, little-endian on common platforms, and the
						// resize keeps the first five. For example, 0x0102030405 becomes
						// {05,04,03,02,01}.
						byte[] ULRFIDbytearray = BitConverter.GetBytes(Convert.ToUInt64(reader[1]));
						Array.Resize(ref ULRFIDbytearray, 5);

						// reader[0] supplies the card event's type, reader[4] the row id and
						// reader[5] the device address. A NULL device_address makes
						// Convert.ToUInt32 throw, which ends the whole import with false.
						newevent = new CardEvent(254, Convert.ToDateTime(reader[2]), ULRFIDbytearray,
							Convert.ToByte(reader[0]), Convert.ToInt32(reader[4]), Convert.ToUInt32(reader[5]));
					}
					else {
						// Casts type_byte to actiontypes. A value that matches neither poweron nor
						// datachange shows one warning per row and skips that row.
						switch ((actiontypes)Convert.ToInt32(reader[0])) {
							case actiontypes.poweron:
								newevent = new PowerOnEvent(252, Convert.ToDateTime(reader[2]), Convert.ToInt32(reader[4]), Convert.ToUInt32(reader[5]));
								break;
							case actiontypes.datachange:
								newevent = new DateChangeEvent(253, Convert.ToDateTime(reader[2]), Convert.ToDateTime(reader[3]), Convert.ToInt32(reader[4]), Convert.ToUInt32(reader[5]));
								break;
							default:
								MessageBoxControl.ShowMessage(Properties.Resources.textactionnotrecognised, "", MessageBoxButton.OK, MessageStyle.warning);
								continue;
						}
					}

					// The flags are read from the row so callers can mark events flagged as
					// incorrect. In this method isDeleted always comes out false because of the
					// WHERE filter.
					newevent.isCorrect = Convert.ToBoolean(reader[6]);
					newevent.isDeleted = Convert.ToBoolean(reader[7]);
					eventslist.Add(newevent);
				}
				return true;


			}
			catch (Exception e) {
				new ExceptionControl(e, Properties.Resources.texterrorimportaction, false);
				return false;
			}

		}
		/// <summary>
		/// Uses the same row-to-event conversion as importActions but keeps only rows whose
		/// is_deleted is 'true', so the two methods split the actions between them. It also appends
		/// to the list without clearing it.
		/// </summary>
		public bool importDeletedActions(List<Abstractevent> eventslist) {
			if (!state()) {
				MessageBoxControl.ShowMessage(Properties.Resources.textnotconnectedtodatabase, "", MessageBoxButton.OK, MessageStyle.warning);
				return false;
			}
			try {
				SQLiteCommand actionsCommand = new SQLiteCommand(@"select at.type_byte, t.rfid, a.action_time, a.action_time2, a.id, a.device_address, a.is_correct, a.is_deleted from actions a 
																		LEFT JOIN tokens t ON a.token_id = t.id 
																		JOIN action_types at ON a.type_id = at.id
																		where a.is_deleted = 'true'", connection);
				SQLiteDataReader reader = actionsCommand.ExecuteReader();

				while (reader.Read()) {                    
					var typeint = Convert.ToInt32(reader[0]);
					var id = Convert.ToInt32(reader[4]);
					Abstractevent newevent;
					if (Convert.ToInt32(reader[0]) < 5) {
						// As in importActions, a deleted card action whose token row is gone is
						// skipped, because no card id can be rebuilt from a NULL rfid.
						if (reader.IsDBNull(1)) continue;
						byte[] ULRFIDbytearray = BitConverter.GetBytes(Convert.ToUInt64(reader[1]));
						Array.Resize(ref ULRFIDbytearray, 5);

						newevent = new CardEvent(254, Convert.ToDateTime(reader[2]), ULRFIDbytearray,
							Convert.ToByte(reader[0]), Convert.ToInt32(reader[4]), Convert.ToUInt32(reader[5]));
					}
					else {
						switch ((actiontypes)Convert.ToInt32(reader[0])) {
							case actiontypes.poweron:
								newevent = new PowerOnEvent(252, Convert.ToDateTime(reader[2]), Convert.ToInt32(reader[4]), Convert.ToUInt32(reader[5]));
								break;
							case actiontypes.datachange:
								newevent = new DateChangeEvent(253, Convert.ToDateTime(reader[2]), Convert.ToDateTime(reader[3]), Convert.ToInt32(reader[4]), Convert.ToUInt32(reader[5]));
								break;
							default:
								MessageBoxControl.ShowMessage(Properties.Resources.textactionnotrecognised, "", MessageBoxButton.OK, MessageStyle.warning);
								continue;
						}
					}

					newevent.isCorrect = Convert.ToBoolean(reader[6]);
					newevent.isDeleted = Convert.ToBoolean(reader[7]);
					eventslist.Add(newevent);
				}
				return true;


			}
			catch (Exception e) {
				new ExceptionControl(e, Properties.Resources.texterrorimportaction, false);
				return false;
			}

		}

		/// <summary>
		/// Clears the soft-delete flag by row id and stamps updated_at. The in-memory event's
		/// isDeleted is left unchanged. An id that matches no row updates nothing and still returns
		/// true.
		/// </summary>
		public bool restoreDeletedAction(Abstractevent actionToRestore) {
			if (!state()) {
				MessageBoxControl.ShowMessage(Properties.Resources.textnotconnectedtodatabase, "", MessageBoxButton.OK, MessageStyle.warning);
				return false;
			}
			try {
				SQLiteCommand command;
				command = new SQLiteCommand(@"update actions set is_deleted = 'false', updated_at = datetime('now','localtime') where id = @ID", connection);
				command.Parameters.AddWithValue("ID", actionToRestore.IDDatabase);
				command.ExecuteNonQuery();
				return true;
			}
			catch (Exception e) {
				new ExceptionControl(e, Properties.Resources.texterrorrestotingevent, false);
				return false;
			}

		}

		/// <summary>
		/// Replaces the connection field with a new object without closing the previous one. If
		/// Open fails, the field keeps the unopened connection, so state() reports false
		/// afterwards.
		/// </summary>
		private bool tryOpenConnection() {
			string datasourcestring = "Data Source=" + Constants.dbnamestring;
			connection = new SQLiteConnection(datasourcestring);

			try {
				connection.Open();
				return true;
			}
			catch (Exception e) {
				new ExceptionControl(e, Properties.Resources.texterrorconnectingdatabase, false);
				return false;
			}
		}


		/// <summary>
		/// Inserts only the contact and pay fields, so the default-workday columns stay NULL until
		/// updateWorkerDefaultWorkday runs. The new id is not written back to the worker, but
		/// getLastRowID can fetch it straight after this call.
		/// </summary>
		public bool addWorker(Worker worker) {
			if (!state()) {
				MessageBoxControl.ShowMessage(Properties.Resources.textnotconnectedtodatabase, "", MessageBoxButton.OK, MessageStyle.warning);
				return false;
			}
			try {
				SQLiteCommand command = new SQLiteCommand(@"insert into workers (name, surname, wage, phone, email, address, position, hourly_rate) 
																				values (@name, @surname, @wage, @phone, @email, @address, @position, @hourlyrate);", connection);
				command.Parameters.AddWithValue("name", worker.name);
				command.Parameters.AddWithValue("surname", worker.surname);
				command.Parameters.AddWithValue("wage", worker.wage);
				command.Parameters.AddWithValue("phone", worker.phone);
				command.Parameters.AddWithValue("email", worker.email);
				command.Parameters.AddWithValue("address", worker.address);
				command.Parameters.AddWithValue("position", worker.position);
				command.Parameters.AddWithValue("hourlyrate", worker.hourlyrate);
				command.ExecuteNonQuery();
				return true;
			}
			catch (Exception e) {
				new ExceptionControl(e, Properties.Resources.texterroraddingworker, false);
				return false;
			}
		}

		/// <summary>
		/// Returns the rowid of the most recent insert on this connection, so it must follow that
		/// insert with no other insert in between. It skips the state() check, so a null connection
		/// fails inside the try and returns false.
		/// </summary>
		public bool getLastRowID(ref Int32 ID) {
			try {
				SQLiteCommand command;
				SQLiteDataReader reader;
				command = new SQLiteCommand("select last_insert_rowid()", connection);
				reader = command.ExecuteReader();
				reader.Read();
				ID = Convert.ToInt32(reader[0]);
				reader.Close();
				return true;
			}
			catch (Exception e) {
				new ExceptionControl(e, Properties.Resources.texterrorlastrowid, false);
				return false;
			}

		}

		/// <summary>
		/// Appends workers without clearing the list. Each worker starts with an empty token list.
		/// NULL text columns become empty strings because DBNull's ToString gives an empty string.
		/// </summary>
		public bool importWorkers(List<Worker> workerslist) {
			if (!state()) {
				MessageBoxControl.ShowMessage(Properties.Resources.textnotconnectedtodatabase, "", MessageBoxButton.OK, MessageStyle.warning);
				return false;
			}
			try {
				SQLiteCommand command;
				SQLiteDataReader reader;
				command = new SQLiteCommand("select name, surname, wage, phone, email, address, position, id, hourly_rate, default_start_time, default_end_time, mon_fri, saturday, sunday from workers", connection);
				reader = command.ExecuteReader();
				while (reader.Read()) {
					Worker worker = new Worker(reader[0].ToString(), reader[1].ToString(), new List<Token>(), Convert.ToDouble(reader[2]), reader[3].ToString(), reader[4].ToString(), reader[5].ToString(), reader[6].ToString(), Convert.ToInt32(reader[7]), Convert.ToBoolean(reader[8]));
					// The default-workday columns are NULL for a worker who was never given a
					// template. Each NULL check leaves that field of the template at whatever
					// value the Worker constructor set.
					if (reader[9] != System.DBNull.Value)
						worker.templateworkday.starttime = Convert.ToDateTime(reader[9]);
					if (reader[10] != System.DBNull.Value)
						worker.templateworkday.endtime = Convert.ToDateTime(reader[10]);
					if (reader[11] != System.DBNull.Value)
						worker.templateworkday.monfri = Convert.ToBoolean(reader[11]);
					if (reader[12] != System.DBNull.Value)
						worker.templateworkday.saturday = Convert.ToBoolean(reader[12]);
					if (reader[13] != System.DBNull.Value)
						worker.templateworkday.sunday = Convert.ToBoolean(reader[13]);
					workerslist.Add(worker);
				}
				return true;
			}
			catch (Exception e) {
				new ExceptionControl(e, Properties.Resources.texterrorimportingworkers, false);
				return false;
			}
		}

		/// <summary>
		/// Removes only the workers row. Notes and tokens that point at this id keep their rows;
		/// deleteLinkedNotes removes the notes.
		/// </summary>
		public bool deleteWorker(Worker worker) {
			if (!state()) {
				MessageBoxControl.ShowMessage(Properties.Resources.textnotconnectedtodatabase, "", MessageBoxButton.OK, MessageStyle.warning);
				return false;
			}
			try {
				SQLiteCommand command;
				command = new SQLiteCommand(@"delete from workers where id = @ID", connection);
				command.Parameters.AddWithValue("ID", worker.IDdatabase);
				command.ExecuteNonQuery();
				return true;
			}
			catch (Exception e) {
				new ExceptionControl(e, Properties.Resources.texterrordeleteworker, false);
				return false;
			}

		}

		/// <summary>
		/// Writes the same fields as addWorker and also stamps updated_at. An IDdatabase that
		/// matches no row changes nothing and still returns true.
		/// </summary>
		public bool updateWorker(Worker worker) {
			if (!state()) {
				MessageBoxControl.ShowMessage(Properties.Resources.textnotconnectedtodatabase, "", MessageBoxButton.OK, MessageStyle.warning);
				return false;
			}
			try {
				SQLiteCommand command;
				command = new SQLiteCommand(@"update workers set name = @name, surname = @surname, wage = @wage, 
											phone = @phone, email = @email, address = @address, 
											position = @position, hourly_rate = @hourlyrate,
											updated_at = datetime('now','localtime')
												where id = @id", connection);
				command.Parameters.AddWithValue("name", worker.name);
				command.Parameters.AddWithValue("surname", worker.surname);
				command.Parameters.AddWithValue("wage", worker.wage);
				command.Parameters.AddWithValue("phone", worker.phone);
				command.Parameters.AddWithValue("email", worker.email);
				command.Parameters.AddWithValue("address", worker.address);
				command.Parameters.AddWithValue("position", worker.position);
				command.Parameters.AddWithValue("hourlyrate", worker.hourlyrate);
				command.Parameters.AddWithValue("id", worker.IDdatabase);
				command.ExecuteNonQuery();
				return true;
			}
			catch (Exception e) {
				new ExceptionControl(e, Properties.Resources.texterrorupdatingworker, false);
				return false;
			}

		}

		/// <summary>
		/// Writes only the five template columns. It leaves updated_at as it was, unlike
		/// updateWorker.
		/// </summary>
		public bool updateWorkerDefaultWorkday(Worker worker) {
			if (!state()) {
				MessageBoxControl.ShowMessage(Properties.Resources.textnotconnectedtodatabase, "", MessageBoxButton.OK, MessageStyle.warning);
				return false;
			}
			try {
				SQLiteCommand command;
				command = new SQLiteCommand(@"update workers set default_start_time = @defaultstarttime, 
											default_end_time = @defaultendtime, mon_fri = @monfri, 
											saturday = @saturday, 
											sunday = @sunday
												where id = @id", connection);
				command.Parameters.AddWithValue("defaultstarttime", worker.templateworkday.starttime);
				command.Parameters.AddWithValue("defaultendtime", worker.templateworkday.endtime);
				command.Parameters.AddWithValue("monfri", worker.templateworkday.monfri);
				command.Parameters.AddWithValue("saturday", worker.templateworkday.saturday);
				command.Parameters.AddWithValue("sunday", worker.templateworkday.sunday);
				command.Parameters.AddWithValue("id", worker.IDdatabase);
				command.ExecuteNonQuery();
				return true;
			}
			catch (Exception e) {
				new ExceptionControl(e, Properties.Resources.texterrorupdatingworkerdefaultworkday, false);
				return false;
			}

		}

		/// <summary>
		/// An rfid that already exists as a hidden row is revealed and reuses its id instead of
		/// being inserted. An rfid that is new gets a fresh row. An rfid that exists as a visible
		/// row reaches the insert, fails on the UNIQUE rfid column and returns false.
		/// </summary>
		public bool addToken(Token token) {
			if (!state()) {
				MessageBoxControl.ShowMessage(Properties.Resources.textnotconnectedtodatabase, "", MessageBoxButton.OK, MessageStyle.warning);
				return false;
			}
			try {
				bool ishidden = false;
				// isTokenHidden returns false only when its check could not run. A missing rfid
				// returns true with ishidden false.
				if (!isTokenHidden(token, ref ishidden)) //check if token is in database and hidden
					return false;

				if (ishidden) {
					// revealToken matches by rfid and takes worker_id from this token's worker, or
					// 0 when it has none.
					revealToken(token);
					SQLiteCommand commandid = new SQLiteCommand(@"select id from tokens where rfid = @rfid", connection);
					commandid.Parameters.AddWithValue("rfid", token.returnrfidint(token.RFID));
					// No insert happened on this path, so LastInsertRowId would be stale. The
					// existing row's id is read back by rfid instead.
					token.IDdatabase = Convert.ToInt32(commandid.ExecuteScalar());
					return true;
				}

				SQLiteCommand command = new SQLiteCommand(@"insert into tokens (rfid, worker_id, is_hidden, name) 
																				values (@rfid, @workerid, 'false', @name)", connection);
				command.Parameters.AddWithValue("rfid", token.returnrfidint(token.RFID));
				command.Parameters.AddWithValue("name", token.name);
				// A token without a worker is stored with worker_id 0 rather than NULL.
				// importTokens then looks up worker id 0 and normally finds no worker.
				if (token.worker != null) {
					command.Parameters.AddWithValue("workerid", token.worker.IDdatabase);
				}
				else {
					command.Parameters.AddWithValue("workerid", 0);
				}
				command.ExecuteNonQuery();
				token.IDdatabase = (int)connection.LastInsertRowId;
				return true;
			}
			catch (Exception e) {
				new ExceptionControl(e, Properties.Resources.texterroraddingtokendatabase, false);
				return false;
			}
		}

		/// <summary>
		/// Unlike the other import methods, this one clears the list first. It then adds only rows
		/// whose is_hidden is false. Worker links come from the view model's worker list, so tokens
		/// imported before the workers get null workers.
		/// </summary>
		public bool importTokens(List<Token> tokenslist) {
			if (!state()) {
				MessageBoxControl.ShowMessage(Properties.Resources.textnotconnectedtodatabase, "", MessageBoxButton.OK, MessageStyle.warning);
				return false;
			}
			try {
				tokenslist.Clear();
				SQLiteCommand command;
				command = new SQLiteCommand(@"select rfid, worker_id, id, is_hidden, name from tokens", connection);
				SQLiteDataReader reader = command.ExecuteReader();
				while (reader.Read()) {
					// Hidden rows are skipped. They stay in the table only so their rfid remains
					// known and addToken can revive them.
					if (!Convert.ToBoolean(reader[3])) {
						byte[] ULRFIDbytearray = BitConverter.GetBytes(Convert.ToUInt64(reader[0]));
						Array.Resize(ref ULRFIDbytearray, 5);
						Worker worker;
						if (reader[1].GetType() == typeof(DBNull)) {
							worker = null;
						}
						else {
							// FirstOrDefault returns null when worker_id is 0 or names a worker
							// missing from the view model's list.
							worker = MainWindowViewModel.workerslist.FirstOrDefault(x => x.IDdatabase == Convert.ToInt32(reader[1]));
						}
						Token token = new Token(ULRFIDbytearray, worker, Convert.ToInt32(reader[2]), reader[4].ToString());
						tokenslist.Add(token);
					}
				}
				return true;
			}
			catch (Exception e) {
				new ExceptionControl(e, Properties.Resources.texterrorimportingtokensdatabase, false);
				return false;
			}

		}

		/// <summary>
		/// A hard delete by id. Actions that still hold this token_id later import with a NULL rfid
		/// and are skipped.
		/// </summary>
		public bool deleteToken(Token token) {
			if (!state()) {
				MessageBoxControl.ShowMessage(Properties.Resources.textnotconnectedtodatabase, "", MessageBoxButton.OK, MessageStyle.warning);
				return false;
			}
			try {
				SQLiteCommand command;
				command = new SQLiteCommand(@"delete from tokens where id = @ID", connection);
				command.Parameters.AddWithValue("ID", token.IDdatabase);
				command.ExecuteNonQuery();
				return true;
			}
			catch (Exception e) {
				new ExceptionControl(e, Properties.Resources.texterrordeletingtokendatabase, false);
				return false;
			}

		}

		/// <summary>
		/// A soft removal. The row and its rfid remain for the actions that reference it, while the
		/// worker link and name are cleared. A later addToken with the same rfid brings the row
		/// back.
		/// </summary>
		public bool hideToken(Token token) {
			if (!state()) {
				MessageBoxControl.ShowMessage(Properties.Resources.textnotconnectedtodatabase, "", MessageBoxButton.OK, MessageStyle.warning);
				return false;
			}
			try {
				SQLiteCommand command;
				// worker_id 0 is the same "no worker" value that addToken and revealToken write.
				command = new SQLiteCommand(@"update tokens set is_hidden = 'true', worker_id = 0, name = '' where id = @ID", connection);
				command.Parameters.AddWithValue("ID", token.IDdatabase);
				command.ExecuteNonQuery();
				return true;
			}
			catch (Exception e) {
				new ExceptionControl(e, Properties.Resources.texterrorhidetoken, false);
				return false;
			}
		}

		/// <summary>
		/// Matches by rfid rather than by id, because addToken calls this before it knows the row
		/// id. The name cleared by hideToken stays empty.
		/// </summary>
		public bool revealToken(Token token) {
			if (!state()) {
				MessageBoxControl.ShowMessage(Properties.Resources.textnotconnectedtodatabase, "", MessageBoxButton.OK, MessageStyle.warning);
				return false;
			}
			try {
				// The update leaves updated_at and name as they are. An rfid that matches no row
				// updates nothing and still returns true.
				var command = new SQLiteCommand(@"update tokens set is_hidden = 'false', worker_id = @workerID where  rfid = @rfid", connection);
				if (token.worker != null) {
					command.Parameters.AddWithValue("workerID", token.worker.IDdatabase);
				}
				else {
					command.Parameters.AddWithValue("workerID", 0);
				}
				command.Parameters.AddWithValue("rfid", tokenmethods.returnrfidint(token.RFID));
				command.ExecuteNonQuery();
				return true;
			}
			catch (Exception e) {
				new ExceptionControl(e, Properties.Resources.texterrorrevealingtoken, false);
				return false;
			}
		}
		/// <summary>
		/// Changes the stored name only. The Token object's own name is not touched here.
		/// </summary>
		public bool updateTokenName(Token token, string name) {
			if (!state()) {
				MessageBoxControl.ShowMessage(Properties.Resources.textnotconnectedtodatabase, "", MessageBoxButton.OK, MessageStyle.warning);
				return false;
			}
			try {
				SQLiteCommand command;
				command = new SQLiteCommand(@"update tokens set name = @name where id = @id;", connection);
				command.Parameters.AddWithValue("name", name);
				command.Parameters.AddWithValue("id", token.IDdatabase);
				command.ExecuteNonQuery();
				return true;
			}
			catch (Exception e) {
				new ExceptionControl(e, Properties.Resources.texterrornamingtoken, false);
				return false;
			}
		}
		/// <summary>
		/// Runs two queries: an existence check first, then the flag. When the rfid is absent,
		/// ishidden is set to false and true is returned, so the return value only tells whether
		/// the check ran.
		/// </summary>
		public bool isTokenHidden(Token token, ref bool ishidden) {
			if (!state()) {
				MessageBoxControl.ShowMessage(Properties.Resources.textnotconnectedtodatabase, "", MessageBoxButton.OK, MessageStyle.warning);
				return false;
			}
			try {
				SQLiteCommand command;
				SQLiteDataReader reader;
				command = new SQLiteCommand(@"select exists(select * from tokens where rfid = @rfid limit 1);", connection);
				command.Parameters.AddWithValue("rfid", tokenmethods.returnrfidint(token.RFID));
				reader = command.ExecuteReader();
				reader.Read();
				// Each reader is closed before the next command runs on the shared connection.
				if (!Convert.ToBoolean(reader[0])) {
					reader.Close();
					ishidden = false;
					return true;
				}
				reader.Close();
				SQLiteCommand commandselect = new SQLiteCommand(@"select is_hidden from tokens where rfid = @RFID", connection);
				commandselect.Parameters.AddWithValue("RFID", tokenmethods.returnrfidint(token.RFID));
				SQLiteDataReader readerselect = commandselect.ExecuteReader();
				readerselect.Read();
				// The value is converted through its text form. Convert.ToBoolean accepts True or
				// False in any letter case.
				ishidden = Convert.ToBoolean(readerselect[0].ToString());
				readerselect.Close();
				return true;
			}
			catch (Exception e) {
				new ExceptionControl(e, Properties.Resources.texterrorcheckingtokensstate, false);
				return false;
			}
		}

		/// <summary>
		/// Skips the state() check, so a missing connection fails inside the try and returns false.
		/// An id that matches no token changes nothing.
		/// </summary>
		public bool connectTokenWithWorker(Token token, Worker worker) {
			try {
				SQLiteCommand command;
				command = new SQLiteCommand(@"update tokens set worker_id = @workerid where id = @id", connection);
				command.Parameters.AddWithValue("workerid", worker.IDdatabase);
				command.Parameters.AddWithValue("id", token.IDdatabase);
				command.ExecuteNonQuery();
				return true;
			}
			catch (Exception e) {
				new ExceptionControl(e, Properties.Resources.texterrorconnectingtokenworker, false);
				return false;
			}
		}

		/// <summary>
		/// Reads the single last_address row seeded by createTables or repairDatabaseIfNeeded. If
		/// the table is empty, reading a column after a failed Read throws, and the method returns
		/// false.
		/// </summary>
		public bool getLastReadEventInfo(ref DateTime lastreadeventdate, ref UInt32 lastreadeventaddress, ref bool isfirsttime) {
			if (!state()) {
				MessageBoxControl.ShowMessage(Properties.Resources.textnotconnectedtodatabase, "", MessageBoxButton.OK, MessageStyle.warning);
				return false;
			}
			try {
				SQLiteCommand command;
				SQLiteDataReader reader;
				command = new SQLiteCommand("select address, date_of_last_event, is_first_time from last_address", connection);
				reader = command.ExecuteReader();
				// With several rows, only the first row returned is used.
				reader.Read();
				lastreadeventdate = Convert.ToDateTime(reader[1]);
				lastreadeventaddress = Convert.ToUInt32(reader[0]);
				isfirsttime = Convert.ToBoolean(reader[2]);
				reader.Close();
				return true;
			}
			catch (Exception e) {
				new ExceptionControl(e, Properties.Resources.texterrorimportinglastreadinfo, false);
				return false;
			}
		}

		/// <summary>
		/// Pairs with getLastReadEventInfo. The update has no WHERE clause, so it rewrites every
		/// row, and with an empty table it stores nothing yet still returns true.
		/// </summary>
		public bool setLastReadEventInfo(DateTime lastreadeventdate, UInt32 lastreadeventaddress, bool isfirsttime) {
			if (!state()) {
				MessageBoxControl.ShowMessage(Properties.Resources.textnotconnectedtodatabase, "", MessageBoxButton.OK, MessageStyle.warning);
				return false;
			}
			try {
				SQLiteCommand command;
				command = new SQLiteCommand(@"update last_address set address = @address, date_of_last_event = @date, is_first_time = @isfirsttime;", connection);
				command.Parameters.AddWithValue("address", lastreadeventaddress);
				command.Parameters.AddWithValue("date", lastreadeventdate);
				command.Parameters.AddWithValue("isfirsttime", isfirsttime);
				command.ExecuteNonQuery();
				return true;
			}
			catch (Exception e) {
				new ExceptionControl(e, Properties.Resources.texterrorupdatinglastreadinfo, false);
				return false;
			}
		}
		/// <summary>
		/// When the rfid is absent, inserts a placeholder token with an empty name and a new
		/// Worker, whose IDdatabase fills worker_id. addToken's result is not passed on, so this
		/// method returns true once the existence check has run.
		/// </summary>
		public bool createIfTokenNotInBase(ulong RFID) {
			if (!state()) {
				MessageBoxControl.ShowMessage(Properties.Resources.textnotconnectedtodatabase, "", MessageBoxButton.OK, MessageStyle.warning);
				return false;
			}
			try {
				SQLiteCommand command;
				SQLiteDataReader reader;
				command = new SQLiteCommand(@"select exists(select * from tokens where rfid = @rfid limit 1);", connection);
				// Binds the raw ulong that addActionRange also passes to the rfid subquery, so the
				// two lookups compare the same value.
				command.Parameters.AddWithValue("RFID", RFID);
				reader = command.ExecuteReader();
				reader.Read();
				if (!Convert.ToBoolean(reader[0])) {
					// Rebuilds the 5-byte form, the first five bytes of the machine-order value,
					// because addToken takes the byte array and converts it back with
					// returnrfidint.
					byte[] ULRFIDbyte = BitConverter.GetBytes(RFID);
					Array.Resize(ref ULRFIDbyte, 5);
					addToken(new Token(ULRFIDbyte, new Worker(), 0, ""));
				}
				// The reader stays open while the nested addToken runs on the same connection, and
				// it is closed only afterwards.
				reader.Close();
				return true;
			}
			catch (Exception e) {
				new ExceptionControl(e, Properties.Resources.texterrorcheckingtokenexist, false);
				return false;
			}
		}

		/// <summary>
		/// Reads the first user_info row. With no row it returns false and leaves both refs
		/// untouched, the same result an error gives; isUserCreated is the way to ask whether a row
		/// exists.
		/// </summary>
		public bool importUser(ref string encryptedpassword, ref string backupemail) {
			if (!state()) {
				MessageBoxControl.ShowMessage(Properties.Resources.textnotconnectedtodatabase, "", MessageBoxButton.OK, MessageStyle.warning);
				return false;
			}
			try {
				SQLiteCommand command;
				SQLiteDataReader reader;
				command = new SQLiteCommand("select encrypted_password, backup_email from user_info", connection);
				reader = command.ExecuteReader();
				if (reader.Read()) {
					encryptedpassword = reader[0].ToString();
					backupemail = reader[1].ToString();
					reader.Close();
				}
				else {
					return false;
				}
				return true;
			}
			catch (Exception e) {
				new ExceptionControl(e, Properties.Resources.texterrorimportinguser, false);
				return false;
			}
		}

		/// <summary>
		/// Fills the ref with true when user_info has any row and false when it is empty. The
		/// return value only tells whether the check ran.
		/// </summary>
		public bool isUserCreated(ref bool created) {
			if (!state()) {
				MessageBoxControl.ShowMessage(Properties.Resources.textnotconnectedtodatabase, "", MessageBoxButton.OK, MessageStyle.warning);
				return false;
			}
			try {
				SQLiteCommand command;
				SQLiteDataReader reader;
				command = new SQLiteCommand("select exists(select * from user_info limit 1);", connection);
				reader = command.ExecuteReader();
				reader.Read();
				created = Convert.ToBoolean(reader[0]);
				reader.Close();
				return true;
			}
			catch (Exception e) {
				new ExceptionControl(e, Properties.Resources.texterrorcheckinguserexist, false);
				return false;
			}
		}

		/// <summary>
		/// Inserts a row without checking for an existing one, and login stays NULL. updateUser and
		/// updateEmailUser change every row, so a second row would change together with the first.
		/// </summary>
		public bool createUser(string encryptedpassword, string backupemail) {
			if (!state()) {
				MessageBoxControl.ShowMessage(Properties.Resources.textnotconnectedtodatabase, "", MessageBoxButton.OK, MessageStyle.warning);
				return false;
			}
			try {
				SQLiteCommand command = new SQLiteCommand(@"insert into user_info (encrypted_password, backup_email) 
																				values (@encryptedpassword, @backupemail)", connection);
				command.Parameters.AddWithValue("encryptedpassword", encryptedpassword);
				command.Parameters.AddWithValue("backupemail", backupemail);
				command.ExecuteNonQuery();
				return true;
			}
			catch (Exception e) {
				new ExceptionControl(e, Properties.Resources.texterrorcreatinguser, false);
				return false;
			}
		}

		/// <summary>
		/// Has no WHERE clause, so it sets the password and email on every user_info row. With no
		/// row it changes nothing yet returns true.
		/// </summary>
		public bool updateUser(string encryptedpassword, string backupemail) {
			if (!state()) {
				MessageBoxControl.ShowMessage(Properties.Resources.textnotconnectedtodatabase, "", MessageBoxButton.OK, MessageStyle.warning);
				return false;
			}
			try {
				SQLiteCommand command;
				command = new SQLiteCommand(@"update user_info set encrypted_password = @encryptedpassword, backup_email = @backupemail;", connection);
				command.Parameters.AddWithValue("encryptedpassword", encryptedpassword);
				command.Parameters.AddWithValue("backupemail", backupemail);
				command.ExecuteNonQuery();
				return true;
			}
			catch (Exception e) {
				new ExceptionControl(e, Properties.Resources.texterrorupdainguser, false);
				return false;
			}
		}

		/// <summary>
		/// Changes only the backup email on every row and leaves the stored password as it is.
		/// </summary>
		public bool updateEmailUser(string backupemail) {
			if (!state()) {
				MessageBoxControl.ShowMessage(Properties.Resources.textnotconnectedtodatabase, "", MessageBoxButton.OK, MessageStyle.warning);
				return false;
			}
			try {
				SQLiteCommand command;
				command = new SQLiteCommand(@"update user_info set backup_email = @backupemail;", connection);
				command.Parameters.AddWithValue("backupemail", backupemail);
				command.ExecuteNonQuery();
				return true;
			}
			catch (Exception e) {
				new ExceptionControl(e, Properties.Resources.texterrorupdainguser, false);
				return false;
			}
		}

		/// <summary>
		/// Removes every credential row, after which isUserCreated reports false and importUser
		/// returns false.
		/// </summary>
		public bool deleteUser() {
			if (!state()) {
				MessageBoxControl.ShowMessage(Properties.Resources.textnotconnectedtodatabase, "", MessageBoxButton.OK, MessageStyle.warning);
				return false;
			}
			try {
				SQLiteCommand command;
				command = new SQLiteCommand(@"delete from user_info", connection);
				command.ExecuteNonQuery();
				return true;
			}
			catch (Exception e) {
				new ExceptionControl(e, Properties.Resources.texterrordeletingcreadentials, false);
				return false;
			}
		}

		/// <summary>
		/// Opens its own connection to the database file at the given path, so the shared
		/// connection and state() play no part here. It overwrites the personal fields of every
		/// worker in that file with fixed placeholder values.
		/// </summary>
		public bool replacePersonalDataInCopyDatabase(string database) {
			var backupdatabaseString = "Data Source=" + database;
			using (var backuppConnection = new SQLiteConnection(backupdatabaseString)) {
				try {
					backuppConnection.Open();
				}
				catch (Exception e) {
					new ExceptionControl(e, Properties.Resources.texterrorconnectingdatabase, false);
					return false;
				}
				try {
					SQLiteCommand command;
					// Has no WHERE clause, so every worker gets the same placeholder values.
					// Position, hourly rate and default-workday columns are left as they were.
					command = new SQLiteCommand(@"update workers set name = 'JOHN', surname = 'DOE', email = 'mail@', phone = '123456789', address = ' ', wage = 1;", backuppConnection);
					command.ExecuteNonQuery();
					backuppConnection.Close();
					return true;
				}
				catch (Exception e) {
					new ExceptionControl(e, Properties.Resources.texterrorreplacingpersonaldata, false);
					return false;
				}
				finally {
					// Runs on every exit from the second try, including both returns, before the
					// using block disposes the connection. A failed Open returns before this try
					// starts.
					GC.Collect();
				}
			}
		}

		/// <summary>
		/// workday.token must be non-null, because its IDdatabase fills the NOT NULL token_id. The
		/// new row's id is not written back to the workday, so deleteWorkday on the same object
		/// only works after a reload.
		/// </summary>
		public bool addWorkday(Workday workday) {
			if (!state()) {
				MessageBoxControl.ShowMessage(Properties.Resources.textnotconnectedtodatabase, "", MessageBoxButton.OK, MessageStyle.warning);
				return false;
			}
			try {
				SQLiteCommand command = new SQLiteCommand(@"insert into work_days (token_id, start_time, end_time, work_time_seconds, pause_time_seconds, remote_time_seconds, pay_rate, type_byte, comments) 
																values (@token_id, @start_time, @end_time, @work_time_seconds, @pause_time_seconds, @remote_time_seconds, @pay_rate, @type_byte, @comments);", connection);

				command.Parameters.AddWithValue("token_id", workday.token.IDdatabase);
				command.Parameters.AddWithValue("start_time", workday.starttime);
				command.Parameters.AddWithValue("end_time", workday.endtime);
				// Durations are stored as TotalSeconds, a double. importWorkdays rebuilds them as
				// whole seconds, so any sub-second part does not survive the round trip.
				command.Parameters.AddWithValue("work_time_seconds", workday.worktime.TotalSeconds);
				command.Parameters.AddWithValue("pause_time_seconds", workday.pausetime.TotalSeconds);
				command.Parameters.AddWithValue("remote_time_seconds", workday.remotetime.TotalSeconds);
				command.Parameters.AddWithValue("pay_rate", workday.payrate);
				command.Parameters.AddWithValue("type_byte", workday.typebyte);
				command.Parameters.AddWithValue("comments", workday.comment);

				command.ExecuteNonQuery();

				return true;
			}
			catch (Exception e) {
				new ExceptionControl(e, Properties.Resources.texterroraddingworkday, false);
				return false;
			}

		}

		/// <summary>
		/// Appends workdays and links each one to a Token from the view model's token list by
		/// token_id. If that list was filled by importTokens, workdays of hidden or deleted tokens
		/// get a null token.
		/// </summary>
		public bool importWorkdays(List<Workday> workdayslist) {
			if (!state()) {
				MessageBoxControl.ShowMessage(Properties.Resources.textnotconnectedtodatabase, "", MessageBoxButton.OK, MessageStyle.warning);
				return false;
			}
			try {
				SQLiteCommand command = new SQLiteCommand(@"select id, token_id, start_time, end_time, work_time_seconds, pause_time_seconds, remote_time_seconds, pay_rate, type_byte, comments from work_days", connection);
				SQLiteDataReader reader = command.ExecuteReader();
				while (reader.Read()) { 

					Token token;
                    // token_id is NOT NULL in the schema, so the null branch is reached only when
                    // the column holds NULL anyway.
                    if (reader[1].GetType() == typeof(DBNull)) {
						token = null;
					}
					else {
						token = MainWindowViewModel.tokenslist.FirstOrDefault(x => x.IDdatabase == Convert.ToInt32(reader[1]));
					}
					Workday workday = new Workday(Convert.ToInt32(reader[8]), token);
					workday.IDdatabase = Convert.ToInt32(reader[0]);
					// Convert.ToDateTime throws on a NULL start or end time, which aborts the
					// whole import with false.
					workday.starttime = Convert.ToDateTime(reader[2]);
					workday.endtime = Convert.ToDateTime(reader[3]);
					// TimeSpan(0, 0, s) accepts the stored seconds directly, for example 30600
					// gives 8 hours 30 minutes.
					workday.worktime = new TimeSpan(0, 0, Convert.ToInt32(reader[4]));
					workday.pausetime = new TimeSpan(0, 0, Convert.ToInt32(reader[5]));
					workday.remotetime = new TimeSpan(0, 0, Convert.ToInt32(reader[6]));
					workday.payrate = Convert.ToSingle(reader[7]);
					workday.comment = reader[9].ToString();

					workdayslist.Add(workday);
				}
				return true;
			}
			catch (Exception e) {
				new ExceptionControl(e, Properties.Resources.texterrorimportingworkdays, false);
				return false;
			}
		}

		/// <summary>
		/// Treats zero affected rows as an error, so deleting a workday that was never saved or is
		/// already gone shows the error and returns false.
		/// </summary>
		public bool deleteWorkday(Workday workday) {
			if (!state()) {
				MessageBoxControl.ShowMessage(Properties.Resources.textnotconnectedtodatabase, "", MessageBoxButton.OK, MessageStyle.warning);
				return false;
			}
			try {
				SQLiteCommand command;
				command = new SQLiteCommand(@"delete from work_days where id = @ID", connection);
				command.Parameters.AddWithValue("ID", workday.IDdatabase);
				// The ArgumentException is caught just below, so this routes the zero-row case
				// into the common error report.
				if (command.ExecuteNonQuery() == 0)
					throw new ArgumentException(workday.ToString());
				return true;
			}
			catch (Exception e) {
				new ExceptionControl(e, Properties.Resources.texterrordeletingworkday, false);
				return false;
			}
		}

		/// <summary>
		/// Soft-deletes every action in the workday's action list. There is no transaction, so a
		/// failure partway leaves the earlier rows flagged.
		/// </summary>
		public bool deleteLinkedActions(Workday workday) {
			if (!state()) {
				MessageBoxControl.ShowMessage(Properties.Resources.textnotconnectedtodatabase, "", MessageBoxButton.OK, MessageStyle.warning);
				return false;
			}
			try {
				SQLiteCommand command;
				command = new SQLiteCommand(@"update actions set is_deleted = 'true' where id = @ID", connection);
				// The foreach casts each item to CardEvent, so a non-card event in the list throws
				// InvalidCastException and stops the loop.
				foreach (CardEvent item in workday.actionlist) {
					command.Parameters.AddWithValue("ID", item.IDDatabase);

					command.ExecuteNonQuery();

				}
				return true;
			}
			catch (Exception e) {
				new ExceptionControl(e, Properties.Resources.texterrordeletinglinkedactions, false);
				return false;
			}

		}

		/// <summary>
		/// A soft delete: the row stays and moves from importActions' results to
		/// importDeletedActions'. restoreDeletedAction reverses it. updated_at is not stamped here.
		/// </summary>
		public bool deleteAction(Abstractevent abstractevent) {
			if (!state()) {
				MessageBoxControl.ShowMessage(Properties.Resources.textnotconnectedtodatabase, "", MessageBoxButton.OK, MessageStyle.warning);
				return false;
			}
			try {
				SQLiteCommand command;
				command = new SQLiteCommand(@"update actions set is_deleted = 'true' where id = @ID", connection);
				command.Parameters.AddWithValue("ID", abstractevent.IDDatabase);
                command.ExecuteNonQuery();


				return true;
			}
			catch (Exception e) {
				new ExceptionControl(e, Properties.Resources.texterrordeletingaction, false);
				return false;
			}


		}

		/// <summary>
		/// A hard delete of every action, soft-deleted ones included, which leaves nothing for
		/// restoreDeletedAction. Tokens and workdays are left in place.
		/// </summary>
		public bool deleteAllActions() {
			if (!state()) {
				MessageBoxControl.ShowMessage(Properties.Resources.textnotconnectedtodatabase, "", MessageBoxButton.OK, MessageStyle.warning);
				return false;
			}
			try {
				SQLiteCommand command;
				command = new SQLiteCommand(@"delete from actions", connection);
				command.ExecuteNonQuery();
				return true;
			}
			catch (Exception e) {
				new ExceptionControl(e, Properties.Resources.texterrordelethingallactions, false);
				return false;
			}
		}

		/// <summary>
		/// Creates only missing tables and seed rows; existing tables keep their data and their
		/// columns as they are. It sets a flag whenever something was added and shows an
		/// auto-closing notice at the end.
		/// </summary>
		public bool repairDatabaseIfNeeded() {
			bool repaired = false;
			if (!state()) {
				MessageBoxControl.ShowMessage(Properties.Resources.textnotconnectedtodatabase, "", MessageBoxButton.OK, MessageStyle.warning);
				return false;
			}
			try {
				SQLiteCommand command;
				// Every table in this batch uses IF NOT EXISTS, so the batch is safe to run on a
				// complete file. action_types, user_info, company and settings are left out here
				// and checked one by one below, so their seed rows are added only along with a new
				// table.
				command = new SQLiteCommand(@"CREATE TABLE IF NOT EXISTS workers (
				id integer PRIMARY KEY NOT NULL UNIQUE,
				name varchar NOT NULL,
				surname varchar NOT NULL,
				wage float,
				phone string,
				email string,
				address string,
				position string,
				hourly_rate boolean,
				default_start_time time,
				default_end_time time,
				mon_fri boolean,
				saturday boolean,
				sunday boolean,
				created_at datetime NOT NULL DEFAULT (datetime('now','localtime')),
				updated_at datetime
			);

			CREATE TABLE IF NOT EXISTS actions (
				id integer PRIMARY KEY UNIQUE,
				type_id integer NOT NULL,
				token_id integer,
				device_address integer,
				created_at datetime NOT NULL DEFAULT (datetime('now','localtime')),
				updated_at datetime,
				action_time datetime NOT NULL,
				action_time2 datetime,
				is_correct boolean DEFAULT 'true',
				is_deleted boolean DEFAULT 'false'
			);

			CREATE TABLE IF NOT EXISTS tokens (
				id integer PRIMARY KEY  NOT NULL UNIQUE,
				rfid integer NOT NULL UNIQUE,
				name string,
				worker_id integer,
				is_hidden boolean,
				created_at datetime NOT NULL DEFAULT (datetime('now','localtime')),
				updated_at datetime
			);

			CREATE TABLE IF NOT EXISTS work_days (
				id integer PRIMARY KEY NOT NULL UNIQUE,
				token_id integer NOT NULL,
				start_time datetime,
				end_time datetime,
				work_time_seconds integer,
				pause_time_seconds integer,
				remote_time_seconds integer,
				type_byte integer NOT NULL,
				comments string,
				pay_rate float,
				created_at datetime NOT NULL DEFAULT (datetime('now','localtime')),
				updated_at datetime
			);

			CREATE TABLE IF NOT EXISTS work_day_actions (
				id integer PRIMARY KEY NOT NULL UNIQUE,
				action_id integer,
				work_day_id integer
			);
			

			CREATE TABLE IF NOT EXISTS work_day_types (
				id integer PRIMARY KEY NOT NULL UNIQUE,
				is_paid boolean NOT NULL,
				type_byte integer NOT NULL,
				description string NOT NULL,
				created_at datetime NOT NULL DEFAULT (datetime('now','localtime')),
				updated_at datetime
			);  

			CREATE TABLE IF NOT EXISTS notes (
				id integer PRIMARY KEY NOT NULL UNIQUE,
				worker_id integer NOT NULL,
				note string  NOT NULL
			);


			CREATE TABLE IF NOT EXISTS app_info (
				UUID string
			);

			CREATE TABLE IF NOT EXISTS reports_to_send (
				id integer PRIMARY KEY AUTOINCREMENT,
				type integer,
				tabs_time string,
				app_time INTEGER,
				times_conn integer,
				times_read integer,
				message string,
				version string,
				place string,
			rcp string
			);

			CREATE TABLE IF NOT EXISTS last_address (
				address integer,
				date_of_last_event datetime,
				is_first_time boolean
			);

			INSERT INTO last_address (address, date_of_last_event, is_first_time) SELECT 0,'2000-01-01 00:00:00','true' WHERE NOT EXISTS (SELECT * FROM last_address);", connection);
				// Uses the affected-row count as its signal. The conditional insert adds a
				// last_address row only when that table is empty.
				if (command.ExecuteNonQuery() > 0) {
					repaired = true;
				}
				// action_types is created and seeded only when the table itself is absent. Its
				// rows are therefore never added twice, and ids stay in the order that type_byte
				// lookups expect.
				command = new SQLiteCommand(@"SELECT name FROM sqlite_master WHERE type = 'table' AND name = 'action_types';", connection);
                if (command.ExecuteScalar() == null) {
					SQLiteCommand commandtype = new SQLiteCommand(@"CREATE TABLE action_types (
									id integer PRIMARY KEY NOT NULL UNIQUE,
									name varchar NOT NULL,
									type_byte integer NOT NULL,
									created_at datetime NOT NULL DEFAULT(datetime('now', 'localtime')),
									updated_at datetime
									);

									insert into action_types (name, type_byte) values 
									('oldrcp',0),
									('start',1),
									('stop',2),
									('remote',3),
									('pause',4),
									('poweron',5),
									('datechange',6)
									", connection);
					commandtype.ExecuteNonQuery();
					repaired = true;
				}
				// These lookups match any schema object with the given name, not just tables.
				// ExecuteScalar returns null when no row matches.
				command = new SQLiteCommand(@"SELECT name FROM sqlite_master WHERE name = 'user_info'", connection);
				if (command.ExecuteScalar() == null) {
					SQLiteCommand commandtype = new SQLiteCommand(@"CREATE TABLE user_info (
								login string,
								encrypted_password string DEFAULT '',
								backup_email string
								);", connection);
					commandtype.ExecuteNonQuery();
					repaired = true;
				}
				command = new SQLiteCommand(@"SELECT name FROM sqlite_master WHERE name = 'company'", connection);
				if (command.ExecuteScalar() == null) {
					// The lookup has already found no object with this name, so IF NOT EXISTS
					// changes nothing. The blank company row is added together with the table.
					SQLiteCommand commandtype = new SQLiteCommand(@"CREATE TABLE IF NOT EXISTS company (
									id integer PRIMARY KEY NOT NULL,
									name string,
									address string,
									nip string
									); 

									insert into company (name, address, nip) values (' ',' ',' ');", connection);
					commandtype.ExecuteNonQuery();
					repaired = true;
				}
				command = new SQLiteCommand(@"SELECT name FROM sqlite_master WHERE name = 'last_address'", connection);
				if (command.ExecuteScalar() == null) {
					SQLiteCommand commandtype = new SQLiteCommand(@"CREATE TABLE last_address (
									address integer,
									date_of_last_event datetime,
									is_first_time boolean
									);

									INSERT INTO last_address (address, date_of_last_event, is_first_time) values (0,'2000-01-01 00:00:00','true')", connection);
					commandtype.ExecuteNonQuery();
					repaired = true;
				}
				// The seeded row uses id 1, as in createTables, so setSettings and getSettings
				// find one row.
				command = new SQLiteCommand(@"SELECT name FROM sqlite_master WHERE name = 'settings'", connection);
				if (command.ExecuteScalar() == null) {
					SQLiteCommand commandtype = new SQLiteCommand(@"CREATE TABLE settings (
									id integer PRIMARY KEY NOT NULL,
									default_start_time time,
									default_end_time time,
									mon_fri boolean,
									saturday boolean,
									sunday boolean
									);

									INSERT INTO settings (id, default_start_time, default_end_time, mon_fri, saturday, sunday) values (1,'2000-01-01 00:00:00', '2000-01-01 00:00:00', 'false', 'false', 'false');", connection);
					commandtype.ExecuteNonQuery();
					repaired = true;
				}
				// The notice appears only when something was added. An intact file passes through
				// without any message.
				if (repaired) {
				    MessageBoxControl.ShowAutoClosingMessage(Properties.Resources.textdatabaserepaired, "", MessageStyle.alertdefault);
				}
				return true;
			}
			catch (Exception e) {
				new ExceptionControl(e, Properties.Resources.texterrorcheckdatabasestructure, false);
				return false;
			}

		}

		/// <summary>
		/// Has no WHERE clause, so it writes every company row. The table is seeded with one row.
		/// </summary>
		public bool setCompanyinfo(string name, string address, string NIP) {
			if (!state()) {
				MessageBoxControl.ShowMessage(Properties.Resources.textnotconnectedtodatabase, "", MessageBoxButton.OK, MessageStyle.warning);
				return false;
			}
			try {
				SQLiteCommand command;
				command = new SQLiteCommand(@"update company set name = @name, address = @address, nip = @nip;", connection);
				command.Parameters.AddWithValue("name", name);
				command.Parameters.AddWithValue("address", address);
				command.Parameters.AddWithValue("nip", NIP);
				command.ExecuteNonQuery();
				return true;
			}
			catch (Exception e) {
				new ExceptionControl(e, Properties.Resources.texterrorsetcompanyinfo, false);
				return false;
			}

		}

		/// <summary>
		/// Reads the first company row. NULL text becomes an empty string, and an empty table
		/// throws on the column read and returns false.
		/// </summary>
		public bool importCompanyInfo(ref string name, ref string address, ref string NIP) {
			if (!state()) {
				MessageBoxControl.ShowMessage(Properties.Resources.textnotconnectedtodatabase, "", MessageBoxButton.OK, MessageStyle.warning);
				return false;
			}
			try {
				SQLiteCommand command;
				SQLiteDataReader reader;
				command = new SQLiteCommand("select name, address, nip from company", connection);
				reader = command.ExecuteReader();
				// The seeded row holds single spaces, so a company that was never set reads back
				// as " " rather than an empty string.
				reader.Read();
				name = reader[0].ToString();
				address = reader[1].ToString();
				NIP = reader[2].ToString();
				reader.Close();
				return true;
			}
			catch (Exception e) {
				new ExceptionControl(e, Properties.Resources.texterrorimportcompanyinfo, false);
				return false;
			}
		}

		/// <summary>
		/// Writes the application-wide template to every settings row. updateWorkerDefaultWorkday
		/// stores the same fields per worker.
		/// </summary>
		public bool setSettings(Templateworkday templateworkday) {
			if (!state()) {
				MessageBoxControl.ShowMessage(Properties.Resources.textnotconnectedtodatabase, "", MessageBoxButton.OK, MessageStyle.warning);
				return false;
			}
			try {
				SQLiteCommand command;
				command = new SQLiteCommand(@"update settings set default_start_time = @defaultstarttime, 
											default_end_time = @defaultendtime, mon_fri = @monfri, 
											saturday = @saturday, 
											sunday = @sunday;", connection);
				command.Parameters.AddWithValue("defaultstarttime", templateworkday.starttime);
				command.Parameters.AddWithValue("defaultendtime", templateworkday.endtime);
				command.Parameters.AddWithValue("monfri", templateworkday.monfri);
				command.Parameters.AddWithValue("saturday", templateworkday.saturday);
				command.Parameters.AddWithValue("sunday", templateworkday.sunday);
				command.ExecuteNonQuery();
				return true;
			}
			catch (Exception e) {
				new ExceptionControl(e, Properties.Resources.texterrorsetdefaultworkday, false);
				return false;
			}
		}

		/// <summary>
		/// Fills the caller's object in place. A NULL time or flag would throw and return false,
		/// but the seeded row has all five columns set.
		/// </summary>
		public bool getSettings(Templateworkday templateworkday) {
			if (!state()) {
				MessageBoxControl.ShowMessage(Properties.Resources.textnotconnectedtodatabase, "", MessageBoxButton.OK, MessageStyle.warning);
				return false;
			}
			try {
				SQLiteCommand command;
				SQLiteDataReader reader;
				command = new SQLiteCommand("select default_start_time, default_end_time, mon_fri, saturday, sunday from settings", connection);
				reader = command.ExecuteReader();
				reader.Read();
				templateworkday.starttime = Convert.ToDateTime(reader[0]);
				templateworkday.endtime = Convert.ToDateTime(reader[1]);
				templateworkday.monfri = Convert.ToBoolean(reader[2]);
				templateworkday.saturday = Convert.ToBoolean(reader[3]);
				templateworkday.sunday = Convert.ToBoolean(reader[4]);
				reader.Close();
				return true;
			}
			catch (Exception e) {
				new ExceptionControl(e, Properties.Resources.texterrorgetdefaultworkday, false);
				return false;
			}
		}

		/// <summary>
		/// Links the note to the worker by IDdatabase. The note's own IDdatabase is not set from
		/// the new row, so deleteNote needs a note reloaded by importWorkerNotes.
		/// </summary>
		public bool addNote(Note note, Worker worker) {
			if (!state()) {
				MessageBoxControl.ShowMessage(Properties.Resources.textnotconnectedtodatabase, "", MessageBoxButton.OK, MessageStyle.warning);
				return false;
			}
			try {
				SQLiteCommand command = new SQLiteCommand(@"insert into notes (worker_id, note) values (@workerid, @note)", connection);
				command.Parameters.AddWithValue("workerid", worker.IDdatabase);
				command.Parameters.AddWithValue("note", note.text);
				command.ExecuteNonQuery();
				return true;
			}
			catch (Exception e) {
				new ExceptionControl(e, Properties.Resources.texterroraddingnote, false);
				return false;
			}
		}

		/// <summary>
		/// Appends this worker's notes to the list without clearing it. Each note carries its row
		/// id for deleteNote.
		/// </summary>
		public bool importWorkerNotes(List<Note> noteslist, Worker worker) {
			if (!state()) {
				MessageBoxControl.ShowMessage(Properties.Resources.textnotconnectedtodatabase, "", MessageBoxButton.OK, MessageStyle.warning);
				return false;
			}
			try {
				SQLiteCommand command = new SQLiteCommand("select note, id from notes where worker_id = @workerid", connection);
				command.Parameters.AddWithValue("workerid", worker.IDdatabase);
				SQLiteDataReader reader = command.ExecuteReader();
				while (reader.Read()) {
					Note note = new Note(reader[0].ToString(), Convert.ToInt32(reader[1]));
					noteslist.Add(note);
				}
				return true;
			}
			catch (Exception e) {
				new ExceptionControl(e, Properties.Resources.texterrorimportingnotes, false);
				return false;
			}
		}

		/// <summary>
		/// Deletes by row id. An id that matches nothing still returns true.
		/// </summary>
		public bool deleteNote(Note note) {
			if (!state()) {
				MessageBoxControl.ShowMessage(Properties.Resources.textnotconnectedtodatabase, "", MessageBoxButton.OK, MessageStyle.warning);
				return false;
			}
			try {
				SQLiteCommand command;
				command = new SQLiteCommand(@"delete from notes where id = @ID", connection);
				command.Parameters.AddWithValue("ID", note.IDdatabase);
				command.ExecuteNonQuery();
				return true;
			}
			catch (Exception e) {
				new ExceptionControl(e, Properties.Resources.texterrordeletingnote, false);
				return false;
			}
		}

		/// <summary>
		/// Removes every note of the worker. deleteWorker leaves notes behind, so this is the step
		/// that clears them.
		/// </summary>
		public bool deleteLinkedNotes(Worker worker) {
			if (!state()) {
				MessageBoxControl.ShowMessage(Properties.Resources.textnotconnectedtodatabase, "", MessageBoxButton.OK, MessageStyle.warning);
				return false;
			}
			try {
				SQLiteCommand command = new SQLiteCommand(@"delete from notes where worker_id = @workerid", connection);
				command.Parameters.AddWithValue("workerid", worker.IDdatabase);
				command.ExecuteNonQuery();
				return true;
			}
			catch (Exception e) {
				new ExceptionControl(e, Properties.Resources.texterrordeletinglinkednotes, false);
				return false;
			}
		}

		/// <summary>
		/// Runs the given SQL text as it is, with no parameters. Any result rows are discarded, and
		/// only success or failure is reported.
		/// </summary>
		public bool executeQuery(string query) {
			if (!state()) {
				MessageBoxControl.ShowMessage(Properties.Resources.textnotconnectedtodatabase, "", MessageBoxButton.OK, MessageStyle.warning);
				return false;
			}
			try {
				SQLiteCommand command;
				command = new SQLiteCommand(query, connection);
				command.ExecuteNonQuery();
				return true;
			}
			catch (Exception e) {
				new ExceptionControl(e, Properties.Resources.texterrorexecutingquery, false);
				return false;
			}
		}

		/// <summary>
		/// Generates a random GUID only when app_info is empty, so later calls leave the first
		/// value in place. Failures are silent: no message is shown and false is returned.
		/// </summary>
		public bool ifNotExistCreateUUID() {
			if (!state()) {
				return false;
			}
			try {
				SQLiteCommand command;
				SQLiteDataReader reader;
				command = new SQLiteCommand("select exists(select * from app_info limit 1);", connection);
				reader = command.ExecuteReader();
				reader.Read();
				if (!Convert.ToBoolean(reader[0])) {
					SQLiteCommand commandUUID = new SQLiteCommand(@"INSERT INTO app_info (UUID) values (@UUID)", connection);
					var UUID = Guid.NewGuid().ToString();
					commandUUID.Parameters.AddWithValue("UUID", UUID);
					commandUUID.ExecuteNonQuery();
				}
				reader.Close();
				return true;
			}
			catch (Exception) {
				return false;
			}
		}

		/// <summary>
		/// Returns false both for an empty app_info and for an error, with no message in either
		/// case. The ref is set only when a row is read.
		/// </summary>
		public bool importUUID(ref string UUID) {
			if (!state()) {
				return false;
			}
			try {
				SQLiteCommand command;
				SQLiteDataReader reader;
				command = new SQLiteCommand("select UUID from app_info", connection);
				reader = command.ExecuteReader();
				if (reader.Read()) {
					UUID = reader[0].ToString();
					reader.Close();
					return true;
				}
				else {
					return false;
				}
			}
			catch (Exception) {
				return false;
			}
		}
		/// <summary>
		/// AUTOINCREMENT ids start at 1, so id &gt; 0 matches every queued report.
		/// </summary>
		public bool deleteAllOnlineReports() {
			if (!state()) {
				return false;
			}
			try {
				SQLiteCommand command;
				// Removes the report rows but not the AUTOINCREMENT counter, so new reports
				// continue numbering after the last id used.
				command = new SQLiteCommand(@"delete from reports_to_send where id > 0", connection);
				command.ExecuteNonQuery();
				return true;
			}
			catch (Exception) {
				return false;
			}
		}

		/// <summary>
		/// place is left NULL. Like the other report methods, this one fails silently with false.
		/// </summary>
		public bool addReportUsageInfo(ReportUsageInfo reportUsageInfo) {
			if (!state()) {
				return false;
			}
			try {
				SQLiteCommand command = new SQLiteCommand(@"insert into reports_to_send (type, tabs_time, app_time, times_conn, times_read, message, rcp, version) 
															values (@type, @tabstime, @apptime, @timesconn, @timesread, @message, @rcp, @version);",
															connection);
				command.Parameters.AddWithValue("type", (int)reportUsageInfo.type);
				command.Parameters.AddWithValue("tabstime", reportUsageInfo.tabs);
				// The app time is stored as TotalSeconds, a double, in a column declared INTEGER.
				command.Parameters.AddWithValue("apptime", reportUsageInfo.appTime.TotalSeconds);
				command.Parameters.AddWithValue("timesconn", reportUsageInfo.timesConn);
				command.Parameters.AddWithValue("timesread", reportUsageInfo.timesRead);
				command.Parameters.AddWithValue("message", reportUsageInfo.message);
				command.Parameters.AddWithValue("rcp", reportUsageInfo.rcp);
				command.Parameters.AddWithValue("version", reportUsageInfo.version);

				command.ExecuteNonQuery();

				return true;
			}
			catch (Exception) {
				return false;
			}
		}

		/// <summary>
		/// Appends every queued report to the list. Any bad row, such as a NULL in a numeric
		/// column, ends the import with a silent false.
		/// </summary>
		public bool importReportsUsageInfo(List<ReportUsageInfo> reportsList) {
			if (!state()) {
				return false;
			}
			try {
				SQLiteCommand command = new SQLiteCommand(@"select id, type, tabs_time, app_time, times_conn, times_read, message, rcp from reports_to_send", connection);
				SQLiteDataReader reader = command.ExecuteReader();
				while (reader.Read()) {
					int id = Convert.ToInt32(reader[0]);
					reportType type = (reportType)Convert.ToInt32(reader[1]);
					string tabs = reader[2].ToString();
					string timeString = reader[3].ToString();
					// Rebuilt as whole seconds, so a fractional part written by addReportUsageInfo
					// is not kept.
					TimeSpan time = TimeSpan.FromSeconds(Convert.ToInt32(reader[3]));
					int timesConn = Convert.ToInt32(reader[4]);
					int timesRead = Convert.ToInt32(reader[5]);
					string message = reader[6].ToString();
					// The constructor receives tabs, the app time, both counters, the text of the
					// rcp column and the row id.
					string version = reader[7].ToString();

					ReportUsageInfo info = new ReportUsageInfo(tabs, time, timesConn, timesRead, version, id);

					reportsList.Add(info);
				}
				return true;
			}
			catch (Exception) {
				return false;
			}
		}
		/// <summary>
		/// Seeds the placeholder text "Undefined" once. Later calls find the row and leave it as it
		/// is, and updateHardwareVersion replaces the value.
		/// </summary>
		public bool createHardwareVersionIfNotExists() {
			if (!state()) {
				return false;
			}
			try {
				SQLiteCommand command;
				SQLiteDataReader reader;
				command = new SQLiteCommand("select exists(select * from device_info limit 1);", connection);
				reader = command.ExecuteReader();
				reader.Read();
				if (!Convert.ToBoolean(reader[0])) {
					SQLiteCommand commandVersion = new SQLiteCommand(@"INSERT INTO device_info (hardware_version) values (@hardwareversion)", connection);
					var version = "Undefined";
					commandVersion.Parameters.AddWithValue("hardwareversion", version);
					commandVersion.ExecuteNonQuery();
				}
				reader.Close();
				return true;
			}
			catch (Exception) {
				return false;
			}
		}

		/// <summary>
		/// Reads the first device_info row. It returns false without a message both when the table
		/// is empty and on errors, and the ref is set only when a row is read.
		/// </summary>
		public bool importHardwareVersion(ref string version) {
			if (!state()) {
				MessageBoxControl.ShowMessage(Properties.Resources.textnotconnectedtodatabase, "", MessageBoxButton.OK, MessageStyle.warning);
				return false;
			}
			try {
				SQLiteCommand command;
				SQLiteDataReader reader;
				command = new SQLiteCommand("select hardware_version from device_info", connection);
				reader = command.ExecuteReader();
				if (reader.Read()) {
					version = reader[0].ToString();
					reader.Close();
				}
				else {
					return false;
				}
				return true;
			}
			catch (Exception) {
				return false;
			}
		}

		/// <summary>
		/// Has no WHERE clause, so every device_info row gets the version. With no seeded row,
		/// nothing is stored but true is still returned.
		/// </summary>
		public bool updateHardwareVersion(string version) {
			if (!state()) {
				MessageBoxControl.ShowMessage(Properties.Resources.textnotconnectedtodatabase, "", MessageBoxButton.OK, MessageStyle.warning);
				return false;
			}
			try {
				SQLiteCommand command;
				command = new SQLiteCommand(@"update device_info set hardware_version = @hardwareversion;", connection);
				command.Parameters.AddWithValue("hardwareversion", version);
				command.ExecuteNonQuery();
				return true;
			}
			catch (Exception) {
				return false;
			}
		}
	}
}
