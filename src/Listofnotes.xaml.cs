using System.Collections.Generic;
using System.Linq;

using System.Windows;
using System.Windows.Controls;


using MahApps.Metro.Controls;
using MahApps.Metro.Controls.Dialogs;


namespace RCP
{
    public partial class Listofnotes : MetroWindow //map represents notes of one worker
    {
        /// <summary>
        /// The window's collection is the caller's list, so added and deleted notes are seen by the
        /// caller.
        /// </summary>
        public DatabaseControl databasecontrol { get; set; }
        public List<Note> noteslist { get; set; }
        public Worker worker { get; set; }
        public Listofnotes(Worker worker, List<Note> noteslist, DatabaseControl databasecontrol)
        {
            InitializeComponent();

            this.labelworker.Content = worker.name + " " + worker.surname; //put name of worker on the top
            this.noteslist = noteslist; //bind object
            this.databasecontrol = databasecontrol;
            this.worker = worker;

            refreshNotes();
        }


        /// <summary>
        /// ItemsSource is cleared first because List&lt;T&gt; sends no change notifications;
        /// assigning the same list again would not rebuild the items.
        /// </summary>
        private void refreshNotes() //redraws the map view
        {
            splitbuttonnote.ItemsSource = null;
            splitbuttonnote.ItemsSource = this.noteslist;

            splitbuttonnote.Items.Refresh();
        }
        private void buttondelete_Click(object sender, RoutedEventArgs e)
        {
            if (splitbuttonnote.SelectedItem == null)
            {
                MessageBoxControl.ShowMessage(Properties.Resources.textpicknote, "", MessageBoxButton.OK, MessageStyle.warning);
                return;
            }

            Note n = splitbuttonnote.SelectedItem as Note;
            if (!databasecontrol.deleteNote(n)) //delete note in database, if something went wrong, then return
            {
                return;
            }

            // Removed from the list only after the database delete succeeds, so the list never
            // drops a note the database still holds.
            this.noteslist.Remove(n); //if deleted in database successfully, then delete note from object in workercontrol

            refreshNotes();

        }

        private void buttonclose_Click(object sender, RoutedEventArgs e)
        {
            this.Close();
        }

        private void buttonadd_Click(object sender, RoutedEventArgs e)
        {
            // Empty text adds nothing, with no message.
            if (textBoxnote.Text == "")
            {
                return;
            }

            // The id is 0 until the row id is read after the insert.
            Note n = new Note(textBoxnote.Text, 0);

            if (!databasecontrol.addNote(n, this.worker)) //add an object to database, if something went wrong then return
            {
                return;
            }
            int index = 0;
            // Reads the last inserted row id, so this must run right after addNote.
            databasecontrol.getLastRowID(ref index); //get row ID for an object
            n.IDdatabase = index;

            this.noteslist.Add(n); //add note to the collection of workercontrol

            refreshNotes();
        }

        private void splitbuttonnote_SelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            if (splitbuttonnote.SelectedItem != null)
            {
                Note n = (Note)splitbuttonnote.SelectedItem;
                textBoxnote.Text = n.text;
            }
        }
    }
}
