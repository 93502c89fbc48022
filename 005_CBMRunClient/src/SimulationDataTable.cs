/*
 * Defines an in-memory table of simulations keyed by SimulationID and converts between its rows
 * and SimulationDescription objects. The constructor adds fixed columns plus one bool column for
 * each SimulationOptions value, named after that value. Every conversion loop uses the same cached
 * enum list, so column names and flag bits stay matched. Rows go in through
 * AddSimulationDescription and come out through enumeration or GetSimulationDescription; lookups,
 * updates and deletes find rows with a "SimulationID = n" filter. The Path column maps to
 * ProjectDirectory and InputCBMRunID maps to InputSimulationID.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Collections;
using CBMRunClient.ServiceReference1;

namespace CBMRunClient
{
    /// <summary>
    /// This class defines the columns that are going to hold our data.
    /// No actual data is held in this class.
    /// The rows are specified and loaded somewhere else.
    /// This just defines the structure of the table and
    /// provides methods for enumerating over its contents.
    /// </summary>
    public class SimulationDataTable : DataTable, IEnumerable<SimulationDescription>
    {
        /// <summary>
        /// Public handles to the columns built in the constructor; the conversion methods still
        /// index rows by column-name strings, so the two must stay in step.
        /// </summary>
        public DataColumn SimulationID;
        public DataColumn Run;
        public DataColumn Name;
        public DataColumn Description;
        public DataColumn InputDBID;
        public DataColumn Path;
        public DataColumn FileName;
        /// <summary>
        /// One column per SimulationOptions value, in the same order as the options field.
        /// </summary>
        public DataColumn[] Options;
        public DataColumn ExecutionIP;
        public DataColumn InputCBMRunID;

        /// <summary>
        /// Every defined SimulationOptions value in the order Enum.GetValues returns them; it
        /// drives both column creation and all flag conversions.
        /// </summary>
        private SimulationOptions[] options = (SimulationOptions[])Enum.GetValues(typeof(SimulationOptions));

        public SimulationDataTable() : base("SimulationTable")
        {
            SimulationID = new DataColumn("SimulationID", typeof(int));
            // A read-only column can be filled in a new row before that row is added but not
            // changed afterwards, so only Run, the option columns and ExecutionIP can be edited.
            SimulationID.ReadOnly = true;
            this.Columns.Add(SimulationID);
            // As the primary key, SimulationID rejects a second row with the same ID, which is why
            // some callers check ContainsSimulationDescription first.
            PrimaryKey = new DataColumn[] { SimulationID };

            Run = new DataColumn("Run", typeof(bool));
            this.Columns.Add(Run);

            Name = new DataColumn("Name", typeof(string));
            Name.ReadOnly = true;
            this.Columns.Add(Name);

            Description = new DataColumn("Description", typeof(string));
            Description.ReadOnly = true;
            this.Columns.Add(Description);

            InputDBID = new DataColumn("InputDBID", typeof(int));
            InputDBID.ReadOnly = true;
            this.Columns.Add(InputDBID);

            Path = new DataColumn("Path", typeof(string));
            Path.ReadOnly = true;
            this.Columns.Add(Path);

            FileName = new DataColumn("FileName", typeof(string));
            FileName.ReadOnly = true;
            this.Columns.Add(FileName);

            InputCBMRunID = new DataColumn("InputCBMRunID", typeof(int));
            InputCBMRunID.ReadOnly = true;
            this.Columns.Add(InputCBMRunID);

            Options = new DataColumn[options.Length];
            int i = 0;
            DataColumn column;
            foreach (SimulationOptions option in options)
            {
                // The column name is the enum member's name, so renaming a member renames its
                // column and the string lookups that depend on it.
                column = new DataColumn(option.ToString(), typeof(bool));
                Options[i++] = column;
                this.Columns.Add(column);
            }

            // ExecutionIP is added after the option columns, which makes it the last column.
            ExecutionIP = new DataColumn("ExecutionIP", typeof(string));
            this.Columns.Add(ExecutionIP);
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }
        /// <summary>
        /// Builds a new SimulationDescription for each row only as enumeration reaches it; the
        /// values are copied out, so changing a description does not change its row.
        /// </summary>
        public virtual IEnumerator<SimulationDescription> GetEnumerator()
        {
            foreach (DataRow existingRow in this.Rows)
            {
                SimulationDescription description = new SimulationDescription();
                description.SimulationID = Convert.ToInt32(existingRow["SimulationID"]);
                description.Run = Convert.ToBoolean(existingRow["Run"]);
                description.Name = Convert.ToString(existingRow["Name"]);
                description.Description = Convert.ToString(existingRow["Description"]);
                description.InputDBID = Convert.ToInt32(existingRow["InputDBID"]);
                description.ProjectDirectory = Convert.ToString(existingRow["Path"]);
                description.FileName = Convert.ToString(existingRow["FileName"]);
                description.InputSimulationID = Convert.ToInt32(existingRow["InputCBMRunID"]);

                bool option_result;
                // Each flag is set or cleared explicitly from its column. For example, columns
                // A=true and B=false give options with A's bits set and B's bits cleared.
                foreach (SimulationOptions option in options)
                {
                    option_result = Convert.ToBoolean(existingRow[option.ToString()]);
                    if (option_result)
                        description.options |= option;
                    else description.options &= ~option;
                }

                description.ExecutionIP = Convert.ToString(existingRow["ExecutionIP"]);

                yield return description;
            }
        }

        /// <summary>
        /// Same conversion as the enumerator, applied to the first row that matches the ID; if no
        /// row has that ID, indexing [0] on the empty result throws IndexOutOfRangeException.
        /// </summary>
        public SimulationDescription GetSimulationDescription(int SimulationID)
        {
            DataRow row = Select("SimulationID = " + SimulationID)[0];
            SimulationDescription description = new SimulationDescription();
            description.SimulationID = Convert.ToInt32(row["SimulationID"]);
            description.Run = Convert.ToBoolean(row["Run"]);
            description.Name = Convert.ToString(row["Name"]);
            description.Description = Convert.ToString(row["Description"]);
            description.InputDBID = Convert.ToInt32(row["InputDBID"]);
            description.ProjectDirectory = Convert.ToString(row["Path"]);
            description.FileName = Convert.ToString(row["FileName"]);
            description.InputSimulationID = Convert.ToInt32(row["InputCBMRunID"]);

            bool option_result;
            foreach (SimulationOptions option in options)
            {
                option_result = Convert.ToBoolean(row[option.ToString()]);
                if (option_result)
                    description.options |= option;
                else description.options &= ~option;
            }

            description.ExecutionIP = Convert.ToString(row["ExecutionIP"]);
            return description;
        }

        /// <summary>
        /// Compares SimulationID only; the other fields are ignored.
        /// </summary>
        public bool ContainsSimulationDescription(SimulationDescription description)
        {
            return Select("SimulationID = " + description.SimulationID).Length > 0;
        }

        /// <summary>
        /// Each option column is stored true only when all of that option's bits are present, so
        /// options = A|C stores A and C as true and B as false.
        /// </summary>
        public void AddSimulationDescription(SimulationDescription description)
        {
            DataRow row = NewRow();
            row["SimulationID"] = description.SimulationID;
            row["Run"] = description.Run;
            row["Name"] = description.Name;
            row["Description"] = description.Description;
            row["InputDBID"] = description.InputDBID;
            row["Path"] = description.ProjectDirectory;
            row["FileName"] = description.FileName;
            row["InputCBMRunID"] = description.InputSimulationID;

            foreach (SimulationOptions option in options)
                row[option.ToString()] = (description.options & option) == option;
            row["ExecutionIP"] = description.ExecutionIP;

            this.Rows.Add(row);
        }

        /// <summary>
        /// Writes back only the editable fields: Run, the option flags and ExecutionIP. Name, path
        /// and ID values in the description are ignored. Throws IndexOutOfRangeException when no
        /// row has the ID.
        /// </summary>
        public void UpdateSimulationDescription(SimulationDescription description)
        {
            DataRow row = Select("SimulationID = " + description.SimulationID)[0];
            row["Run"] = description.Run;
            foreach (SimulationOptions option in options)
                row[option.ToString()] = (description.options & option) == option;
            row["ExecutionIP"] = description.ExecutionIP;
        }

        public void DeleteSimulationDescription(SimulationDescription description)
        {
            // The row is matched by SimulationID only; if that ID is absent, indexing [0] throws
            // IndexOutOfRangeException.
            DataRow row = Select("SimulationID = " + description.SimulationID)[0];
            row.Delete();
        }
    }
}
