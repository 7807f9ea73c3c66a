/*
 * Controls which columns are visible in seven data grids registered once through SetDataGrids.
 * Each grid's visibility is a uint mask from SettingParser. ShowContextMenuWithColumns opens a
 * checkable menu of column headers. A click on one of its items changes the stored mask through
 * SettingParser and applies it to the grid again.
 */
using MahApps.Metro.Controls;
using System;
using System.Windows;
using System.Windows.Controls;

namespace RCP
{
    public static class ContainersControl
    {
        /// <summary>
        /// Fixed order of registration, in which each position is the grid index used by
        /// SettingParser and by the context menu's Tag.
        /// </summary>
        static DataGrid[] dataGridArray=new DataGrid[7];
        /// <summary>
        /// At least seven grids are needed, since fewer throw on indexing and extras are ignored.
        /// </summary>
        public static void SetDataGrids(params DataGrid[] grids)
        {
            dataGridArray[0] = grids[0];
            dataGridArray[1] = grids[1];
            dataGridArray[2] = grids[2];
            dataGridArray[3] = grids[3];
            dataGridArray[4] = grids[4];
            dataGridArray[5] = grids[5];
            dataGridArray[6] = grids[6];
        }
        /// <summary>
        /// The menu carries the grid's Tag, which the click handler uses as the position in
        /// dataGridArray. The grid's Tag must therefore hold its registration index. Each item's
        /// checked state is read from position i of the mask.
        /// </summary>
        public static void ShowContextMenuWithColumns(DataGrid dg, uint columnsVisibility)
        {
           
            ContextMenu cm = new ContextMenu();
            cm.Tag = dg.Tag;
            for (int i = 0; i < dg.Columns.Count; i++)
            {
                MenuItem item = new MenuItem();
                item.Header = dg.Columns[i].Header;
                item.Click += ColumnsMenuItem_Click;

                item.Tag = i;
                // Stays open so that several columns can be toggled in one go.
                item.StaysOpenOnClick = true;
                item.IsCheckable = true;
                item.IsChecked = SettingParser.GetBoolFromPosition(columnsVisibility, i);
                cm.Items.Add(item);

            }
            cm.IsOpen = true;
          
        }
        /// <summary>
        /// The item's Tag is the column index and the parent menu's Tag is the grid index. Both go
        /// to SettingParser.ChangeAtIndex, and the mask it returns is applied to that grid.
        /// </summary>
        static void ColumnsMenuItem_Click(object sender, RoutedEventArgs e)
        {
            int datagridindex = Convert.ToInt32(((MenuItem)sender).Tag);
            int index = Convert.ToInt32(((ContextMenu)LogicalTreeHelper.GetParent(e.Source as DependencyObject)).Tag);

            uint visibilities= SettingParser.ChangeAtIndex(index,datagridindex);

            ShowDataGridColumns(dataGridArray[index], visibilities);


        }
        /// <summary>
        /// Position i of the mask sets column i to Visible or Collapsed.
        /// </summary>
        public static void  ShowDataGridColumns(DataGrid dg, uint columnsVisibility)
        {
            for (int i = 0; i < dg.Columns.Count; i++)
            {
                dg.Columns[i].Visibility= SettingParser.GetBoolFromPosition(columnsVisibility, i)? Visibility.Visible:Visibility.Collapsed;
            }
        }
        
        /// <summary>
        /// Returns the first DataGrid among the children of the button's nearest ancestor that
        /// holds one, or null if there is none.
        /// </summary>
        public static DataGrid FindConnectedDataGrid(Button button)
        {
            // The search starts at the button's parent and climbs the logical tree, looking at the
            // children of each level.
            for (DependencyObject parent = button.Parent; parent != null; parent = LogicalTreeHelper.GetParent(parent))
            {
                foreach (DependencyObject element in TreeHelper.GetChildObjects(parent, false))
                {
                    if (element is DataGrid)
                    {
                        return ((DataGrid)element);
                    }
                }
            }
            return null;
        }
        /// <summary>
        /// Applies the stored masks to all seven grids, so SetDataGrids must have filled every slot
        /// first.
        /// </summary>
        public static void HidSpecificColumnsInDataGrids()
        {
            for (int i = 0; i < dataGridArray.Length; i++)
            {
                ShowDataGridColumns(dataGridArray[i], SettingParser.ColumnVisibilityUInts[i]);
            }
        }
    }
}
