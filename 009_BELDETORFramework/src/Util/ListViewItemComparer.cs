/*
 * Orders ListView items by the string form of the sub-item in one column, column 0 by default.
 */
using System;
using System.Collections;
using System.Windows.Forms;

namespace BELDETOR.Framework.Util
{
    /// <summary>
    /// Class for sorting listview items.
    /// </summary>
    public class ListViewItemComparer : IComparer 
    {
        private int col;
        public ListViewItemComparer() 
        {
            col = 0;
        }
        public ListViewItemComparer(int column) 
        {
            col = column;
        }
        public int Compare(object x, object y) 
        {
            // Both arguments must be ListViewItems with at least col+1 sub-items, or the cast or
            // the indexer throws.
            return String.Compare(((ListViewItem)x).SubItems[col].ToString(), ((ListViewItem)y).SubItems[col].ToString());
        }
    }
}
