/*
 * Holds the SQLite schema for the time-recording database as two script constants, written in
 * SQLite syntax (datetime('now','localtime'), AUTOINCREMENT). CreateTablesQuery builds a fresh
 * database: it defines fifteen tables and then seeds the single settings row and the single
 * last_address row. RepairTablesQuery re-creates a subset of ten of those tables, and only the
 * ones that are absent. The two scripts repeat the same column lists, so a column change made in
 * one has to be copied into the other, or repaired tables will differ from freshly created ones.
 */
using CsvHelper;
using Newtonsoft.Json;
using NPOI.HSSF.Util;
using NPOI.SS.UserModel;
using NPOI.SS.Util;
using NPOI.XSSF.UserModel;
using PublicHoliday;

namespace RCP
{
    /// <summary>
    /// Static holder with no state; each member is a compile-time constant string that callers hand
    /// to their database command as-is.
    /// </summary>
    public static class LargeQueries
    {
        /// <summary>
        /// Every CREATE TABLE here lacks IF NOT EXISTS, so SQLite reports "table already exists"
        /// when this runs against a database that already has any of these tables; it is meant for
        /// an empty file. Boolean columns get the literal text 'true' or 'false', both in defaults
        /// and in the seed rows, and SQLite keeps that text rather than 1 or 0, so readers must
        /// compare against these strings. The closing inserts create settings row id 1 with both
        /// default times at '2000-01-01 00:00:00' and all day flags 'false', and a last_address row
        /// with address 0 and is_first_time 'true'.
        /// </summary>
        public const string CreateTablesQuery = @"CREATE TABLE workers (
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

			INSERT INTO last_address (address, date_of_last_event, is_first_time) values (0,'2000-01-01 00:00:00','true');";

        /// <summary>
        /// IF NOT EXISTS makes this script safe to run again and again: it only adds tables that
        /// are absent. A table that already exists is left exactly as it is, even if its columns
        /// differ from the list here. The script covers only ten tables: action_types, company,
        /// user_info, settings and device_info are not in it. It inserts no rows, so a re-created
        /// settings or last_address table would not get the seed rows that CreateTablesQuery adds.
        /// </summary>
        public const string RepairTablesQuery = @"CREATE TABLE IF NOT EXISTS workers (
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
			);";
    }
}
