// Stand-in for Stimulsoft Reports' report dictionary (StiDictionary, StiVariable and their
// collections); only the members the project calls.
using System;
using System.Collections.Generic;

namespace Stimulsoft.Report.Dictionary {
    /// <summary>
    /// The variables, data sources and relations of a report. The stand-in's output always lists
    /// every table registered with StiReport.RegData, so the data sources and relations hold
    /// nothing of their own.
    /// </summary>
    public class StiDictionary {
        internal StiDictionary() {
            DataSources = new StiDataSourcesCollection();
            Relations = new StiDataRelationsCollection();
            Variables = new StiVariablesCollection();
        }

        public StiDataSourcesCollection DataSources { get; }
        public StiDataRelationsCollection Relations { get; }
        public StiVariablesCollection Variables { get; }

        /// <summary>Nothing to synchronize: the output reads the registered data directly.</summary>
        public void Synchronize() {
        }
    }

    /// <summary>The data sources of a dictionary.</summary>
    public class StiDataSourcesCollection {
        public void Clear() {
        }
    }

    /// <summary>The data relations of a dictionary.</summary>
    public class StiDataRelationsCollection {
        public void Clear() {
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
