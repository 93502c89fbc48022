/*
 * Builds the age class rows of a new table from a legacy database table, copying each old row's
 * identifying and size fields and deriving a starting and ending age from its class number and
 * size.
 */
using System;
using System.Data;

namespace DefaultParameterUpdater {
    public class AgeClassNIR2007Updater {
        public AgeClassNIR2007Updater() {
        }

        /// <summary>
        /// Rows are appended to the caller's NewTable, so its schema must already hold every column
        /// set below; if the legacy table cannot be counted, GetDBData returns null and nothing is
        /// added.
        /// </summary>
        public void update(string TableName, string LegacyDBPath, DataSet ArchiveIndexDataSet, Lookup lookup, ref DataTable NewTable) {
            
            DBTool dbt = new DBTool();
            DataTable OldTable = dbt.GetDBData(TableName, LegacyDBPath);
            if (OldTable == null) {
                return;
            }

            foreach(DataRow OldRow in OldTable.Rows) {
                //we want to ignore the older -1 style record, since it's no longer needed.
                if (OldRow["AgeClassID"].ToString() != "-1") {
                    DataRow NewRow = NewTable.NewRow();
                    NewRow["AgeClassID"] = OldRow["AgeClassID"];
                    NewRow["AgeClassNo"] = OldRow["AgeClassNo"];
                    NewRow["AgeClassSize"] = OldRow["AgeClassSize"];
                    NewRow["Description"] = OldRow["Description"];
                    //propagate starting and ending age based on the age class.
                    if (OldRow["AgeClassSize"].ToString() == "0") {
                        NewRow["StartingAge"] = 0;
                        NewRow["EndingAge"] = 0;

                    }
                    else {
                        int AgeClassNo = Convert.ToInt16(OldRow["AgeClassNo"]);
                        int AgeClassSize = Convert.ToInt16(OldRow["AgeClassSize"]);
                        // Class n of size s covers ages (n−1)·s+1 through n·s; for example class 3
                        // of size 10 gives StartingAge 21 and EndingAge 30.
                        NewRow["StartingAge"] = (AgeClassNo) * AgeClassSize - AgeClassSize + 1;
                        NewRow["EndingAge"] = AgeClassNo * AgeClassSize;
                    }
                    
                    NewTable.Rows.Add(NewRow);
                }
            }
        }
    }
}
