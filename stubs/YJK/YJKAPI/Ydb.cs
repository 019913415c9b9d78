/*
 * Stand-in for YJK's .NET API: how its .ydb files are kept. A .ydb file here is an SQLite database
 * with one table per record type (the type's name), one column per public property of the record.
 * A data set (Hi_DbModelData, JcDataFunc, JcResultDataFunc) is an object whose public List<record>
 * properties are its tables: Save writes each list to its table, Load fills each list from its table
 * (a table the file lacks leaves its list empty).
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data.SQLite;
using System.IO;
using System.Linq;
using System.Reflection;

namespace APIData
{
    public static class Ydb
    {
        static IEnumerable<PropertyInfo> Tables(object data) => data.GetType().GetProperties(BindingFlags.Public | BindingFlags.Instance)
            .Where(f => f.CanWrite && f.PropertyType.IsGenericType && f.PropertyType.GetGenericTypeDefinition() == typeof(List<>));

        static PropertyInfo[] Columns(Type record) => record.GetProperties().Where(p => p.CanRead && p.CanWrite).ToArray();

        static string SqlType(Type t) => t == typeof(string) ? "TEXT" : t == typeof(double) || t == typeof(float) ? "REAL" : "INTEGER";

        static SQLiteConnection Open(string path)
        {
            var connection = new SQLiteConnection("Data Source=" + path);
            connection.Open();
            return connection;
        }

        /// <summary>Writes every table of the data set into a new file at path (an old file is replaced).</summary>
        public static void Save(object data, string path)
        {
            if (File.Exists(path)) File.Delete(path);
            using (var connection = Open(path))
            using (var transaction = connection.BeginTransaction())
            {
                foreach (var field in Tables(data))
                {
                    var record = field.PropertyType.GetGenericArguments()[0];
                    var columns = Columns(record);
                    using (var create = connection.CreateCommand())
                    {
                        create.CommandText = $"CREATE TABLE \"{record.Name}\" ({string.Join(", ", columns.Select(c => $"\"{c.Name}\" {SqlType(c.PropertyType)}"))})";
                        create.ExecuteNonQuery();
                    }
                    var rows = (IList)field.GetValue(data);
                    if (rows == null) continue;
                    foreach (var row in rows)
                        using (var insert = connection.CreateCommand())
                        {
                            insert.CommandText = $"INSERT INTO \"{record.Name}\" VALUES ({string.Join(", ", columns.Select((c, i) => "@p" + i))})";
                            for (int i = 0; i < columns.Length; i++) insert.Parameters.AddWithValue("@p" + i, columns[i].GetValue(row));
                            insert.ExecuteNonQuery();
                        }
                }
                transaction.Commit();
            }
        }

        /// <summary>Fills every table of the data set from the file at path.</summary>
        public static void Load(object data, string path)
        {
            if (!File.Exists(path)) throw new FileNotFoundException("no .ydb file", path);
            using (var connection = Open(path))
                foreach (var field in Tables(data))
                {
                    var record = field.PropertyType.GetGenericArguments()[0];
                    var rows = (IList)Activator.CreateInstance(field.PropertyType);
                    field.SetValue(data, rows);
                    using (var exists = connection.CreateCommand())
                    {
                        exists.CommandText = "SELECT count(*) FROM sqlite_master WHERE type = 'table' AND name = @name";
                        exists.Parameters.AddWithValue("@name", record.Name);
                        if (Convert.ToInt32(exists.ExecuteScalar()) == 0) continue;
                    }
                    var columns = Columns(record);
                    using (var select = connection.CreateCommand())
                    {
                        select.CommandText = $"SELECT * FROM \"{record.Name}\"";
                        using (var reader = select.ExecuteReader())
                            while (reader.Read())
                            {
                                var row = Activator.CreateInstance(record);
                                for (int i = 0; i < reader.FieldCount; i++)
                                {
                                    var column = columns.FirstOrDefault(c => c.Name == reader.GetName(i));
                                    if (column != null && !reader.IsDBNull(i)) column.SetValue(row, Convert.ChangeType(reader.GetValue(i), column.PropertyType));
                                }
                                rows.Add(row);
                            }
                    }
                }
        }

        /// <summary>A copy of the data set, table by table (the records themselves are shared).</summary>
        public static T Copy<T>(T data) where T : new()
        {
            var copy = new T();
            foreach (var field in Tables(data))
                field.SetValue(copy, field.GetValue(data) == null ? Activator.CreateInstance(field.PropertyType) : Activator.CreateInstance(field.PropertyType, field.GetValue(data)));
            return copy;
        }
    }
}
