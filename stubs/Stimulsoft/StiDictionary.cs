// Stand-in for Stimulsoft Reports' report dictionary (StiDictionary, StiVariable and their
// collections); only the members the project calls.
using System;
using System.Collections.Generic;
using System.Data;

namespace Stimulsoft.Report.Dictionary {
    /// <summary>
    /// The variables, data sources and relations of a report. Synchronize fills the data source and
    /// relation lists from the data registered with StiReport.RegData.
    /// </summary>
    public class StiDictionary {
        private readonly StiReport report;

        internal StiDictionary(StiReport report) {
            this.report = report;
            DataSources = new StiDataSourcesCollection();
            Relations = new StiDataRelationsCollection();
            Variables = new StiVariablesCollection();
        }

        public StiDataSourcesCollection DataSources { get; }
        public StiDataRelationsCollection Relations { get; }
        public StiVariablesCollection Variables { get; }

        /// <summary>
        /// Adds a data source for every registered table and a relation for every relation of a
        /// registered DataSet that the dictionary does not hold yet.
        /// </summary>
        public void Synchronize() {
            foreach (KeyValuePair<string, object> entry in report.DataStore) {
                if (entry.Value is DataTable table) {
                    DataSources.Include(table);
                } else if (entry.Value is DataSet set) {
                    foreach (DataTable t in set.Tables)
                        DataSources.Include(t);
                    foreach (DataRelation relation in set.Relations)
                        Relations.Include(relation);
                }
            }
        }
    }

    /// <summary>The data sources of a dictionary.</summary>
    public class StiDataSourcesCollection {
        private readonly List<DataTable> items = new List<DataTable>();

        internal void Include(DataTable table) {
            if (!items.Contains(table))
                items.Add(table);
        }

        public void Clear() {
            items.Clear();
        }
    }

    /// <summary>The data relations of a dictionary.</summary>
    public class StiDataRelationsCollection {
        private readonly List<DataRelation> items = new List<DataRelation>();

        internal void Include(DataRelation relation) {
            if (!items.Contains(relation))
                items.Add(relation);
        }

        public void Clear() {
            items.Clear();
        }
    }

    /// <summary>
    /// The report variables, in the order they were first added. Names are not case sensitive.
    /// </summary>
    public class StiVariablesCollection {
        private readonly List<StiVariable> items = new List<StiVariable>();

        /// <summary>A variable with the same name as one already held replaces it in place.</summary>
        public void Add(StiVariable variable) {
            if (variable == null)
                throw new ArgumentNullException(nameof(variable));
            int index = IndexOf(variable.Name);
            if (index >= 0)
                items[index] = variable;
            else
                items.Add(variable);
        }

        internal StiVariable Find(string name) {
            int index = IndexOf(name);
            return index >= 0 ? items[index] : null;
        }

        internal IList<StiVariable> Items => items.AsReadOnly();

        private int IndexOf(string name) {
            for (int i = 0; i < items.Count; i++) {
                if (string.Equals(items[i].Name, name, StringComparison.OrdinalIgnoreCase))
                    return i;
            }
            return -1;
        }
    }

    /// <summary>A named report variable with its category, type and value.</summary>
    public class StiVariable {
        public StiVariable(string category, string name, Type type, string value, bool readOnly) {
            if (string.IsNullOrEmpty(name))
                throw new ArgumentException("A variable needs a name.", nameof(name));
            Category = category ?? "";
            Name = name;
            Type = type ?? typeof(string);
            Value = value;
            ReadOnly = readOnly;
        }

        internal string Category { get; }
        internal string Name { get; }
        internal Type Type { get; }
        internal object Value { get; set; }
        internal bool ReadOnly { get; }
    }
}
