/*
 * Builds a DataTable with one column per public property of T, named after the property, and one
 * row per list item. An empty list gives the columns and no rows.
 */
using System;
using System.Data;
using System.Collections.Generic;
using System.Reflection;

namespace BELDETOR.Framework.Util
{
/// <summary>
/// Convert a List{T} to a DataTable.
/// </summary>
public class ListToTable<T>
{
    public static DataTable ListToDatatable(List<T> items)
    {
        var tb = new DataTable();
        Type type = typeof(T);
        int index;

        foreach (PropertyInfo prop in type.GetProperties())
        {
            var column = new DataColumn(prop.Name);
            // Nullable properties get the underlying column type, e.g. Int32 for "Int32?".
            column.DataType = Nullable.GetUnderlyingType(prop.PropertyType) ?? prop.PropertyType;
            tb.Columns.Add(column);
        }
        foreach (T item in items)
        {
            index = 0;
            var values = new object[tb.Columns.Count];
            foreach (PropertyInfo prop in type.GetProperties())
            {
                // Values are placed by position, which relies on GetProperties listing the
                // properties in the same order as when the columns were made.
                values[index] = prop.GetValue(item, null);
                index++;
            }

            tb.Rows.Add(values);
        }
        return tb;
    }
}
}
