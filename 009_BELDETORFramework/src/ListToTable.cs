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
    /// <summary>
    /// Columns follow the order of typeof(T).GetProperties(). Each row is filled by a second call,
    /// which relies on both calls returning that same order.
    /// </summary>
    public static DataTable ListToDatatable(List<T> items)
    {
        var tb = new DataTable();
        Type type = typeof(T);
        int index;

        foreach (PropertyInfo prop in type.GetProperties())
        {
            var column = new DataColumn(prop.Name);
            // Strips the nullable wrapper and the namespace, so nullable properties get the
            // underlying column type. For example, "System.Nullable`1[System.Int32]" becomes
            // "Int32".
            string typeName = prop.PropertyType.ToString().Replace("System.Nullable`1[", "").Replace("]", "").Replace("System.", "");
            if (typeName == "Byte[")
                typeName = "Byte";
            column.DataType = Type.GetType("System." + typeName);
            tb.Columns.Add(column);
        }
        foreach (T item in items)
        {
            index = 0;
            var values = new object[tb.Columns.Count];
            foreach (PropertyInfo prop in type.GetProperties())
            {
                values[index] = prop.GetValue(item, null);
                index++;
            }

            tb.Rows.Add(values);
        }
        return tb;
    }
}
}
