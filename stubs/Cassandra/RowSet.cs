// Stand-in for the DataStax Cassandra C# driver, written for this project: the result of a query.
using System;
using System.Collections;
using System.Collections.Generic;

namespace Cassandra
{
    public class CqlColumn
    {
        internal CqlColumn(string name, Type type) { Name = name; Type = type; }
        public string Name { get; }
        public Type Type { get; }
    }

    public class Row
    {
        readonly CqlColumn[] columns;
        readonly object[] values;

        internal Row(CqlColumn[] columns, object[] values) { this.columns = columns; this.values = values; }

        // A null value comes back as null (Nothing).
        public object this[string name]
        {
            get
            {
                int i = Array.FindIndex(columns, c => c.Name == name);
                if (i < 0) throw new ArgumentException("Column " + name + " not found");
                return values[i];
            }
        }
    }

    public class RowSet : IEnumerable<Row>
    {
        readonly List<Row> rows;

        internal RowSet(CqlColumn[] columns, List<Row> rows) { Columns = columns; this.rows = rows; }

        public CqlColumn[] Columns { get; }

        public IEnumerator<Row> GetEnumerator() => rows.GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();
    }
}
