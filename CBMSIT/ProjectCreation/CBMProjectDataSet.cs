// The project input database's tables, each loaded once on first use and written back together.
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.OleDb;

namespace CBMSIT.ProjectCreation
{
    public class CBMProjectDataSet
    {
        /// <summary>
        /// Maps each table member to its Access table name; the indexer looks up this map, so a
        /// member without an entry would throw KeyNotFoundException. All ten members are listed.
        /// </summary>
        private static readonly Dictionary<CBMProjectTables, string> TableNames = new Dictionary<CBMProjectTables, string>
        {
            { CBMProjectTables.Run, "tblRunTable" },
            { CBMProjectTables.RunAssumption, "tblRunTableDetails" },
            { CBMProjectTables.Classifier, "tblClassifiers" },
            { CBMProjectTables.SVOMergingAttributeAssumption, "tblSVOMergingAttributeAssumption" },
            { CBMProjectTables.SVOMergingToleranceAssumption, "tblSVOMergingToleranceAssumption" },
            { CBMProjectTables.SVOMergingAttributeLookup, "tblSVOMergingAttributeLookup" },
            { CBMProjectTables.SVOMergingToleranceLookup, "tblSVOMergingToleranceLookup" },
            { CBMProjectTables.SVOMergingCategories, "tblSVOMergingCategories" },
            { CBMProjectTables.SVOMergingSubCategories, "tblSVOMergingSubCategories" },
            { CBMProjectTables.SVOMergingFields, "tblSVOMergingFields" }
        };

        private readonly OleDbConnection connection;
        private readonly ProjectCreationStatus status;
        /// <summary>
        /// Holds every table loaded so far, each under its Access table name, so the indexer and
        /// UpdateAllChanges find it by that name.
        /// </summary>
        private readonly DataSet dataSet = new DataSet();
        /// <summary>
        /// Keeps the adapter that filled each table, so UpdateAllChanges writes back only the
        /// tables that were actually read.
        /// </summary>
        private readonly Dictionary<CBMProjectTables, OleDbDataAdapter> adapters = new Dictionary<CBMProjectTables, OleDbDataAdapter>();

        public CBMProjectDataSet(string dbPath, ProjectCreationStatus status)
        {
            this.status = status;
            // The Jet 4.0 provider opens an Access .mdb file. The connection is never opened here,
            // because Fill and Update open and close a closed connection themselves.
            connection = new OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + dbPath);
        }

        public DataTable this[CBMProjectTables table]
        {
            get
            {
                string name = TableNames[table];
                // Loads a table only on first access; later calls return the same DataTable, edits
                // included.
                if (!dataSet.Tables.Contains(name))
                {
                    OleDbDataAdapter adapter = new OleDbDataAdapter("SELECT * FROM " + name, connection);
                    // The builder attaches to the adapter and generates its INSERT, UPDATE and
                    // DELETE commands from the SELECT, which Update needs; it requires the table
                    // to have a primary key.
                    new OleDbCommandBuilder(adapter);
                    // Loads primary key and auto-increment settings with the schema, so key
                    // lookups work and new rows get key values.
                    adapter.MissingSchemaAction = MissingSchemaAction.AddWithKey;
                    adapter.Fill(dataSet, name);
                    adapters.Add(table, adapter);
                }
                return dataSet.Tables[name];
            }
        }

        public int GetMaxValue(string column, CBMProjectTables table)
        {
            // Max runs over all rows of the table, loading it if needed. An empty table or an
            // all-null column yields DBNull, which gives 0; for values 3 and 7 the result is 7.
            object max = this[table].Compute("Max(" + column + ")", null);
            return max == DBNull.Value ? 0 : Convert.ToInt32(max);
        }

        public void UpdateAllChanges()
        {
            foreach (KeyValuePair<CBMProjectTables, OleDbDataAdapter> entry in adapters)
            {
                // Each adapter sends its table's added, changed and deleted rows in turn. There is
                // no shared transaction, so if one Update throws, tables written before it stay
                // written.
                entry.Value.Update(dataSet.Tables[TableNames[entry.Key]]);
            }
        }
    }
}
