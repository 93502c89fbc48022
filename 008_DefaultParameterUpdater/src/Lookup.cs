/*
 * Loads whole tables from the archive index and, optionally, a project database into memory, then
 * answers ID translations with DataTable.Select. Most getters return the matched column as a
 * string: "" when no row matches, and the last row when several match. The mapping of admin
 * boundaries through SPUs and the old-to-new disturbance type mapping behave differently, as
 * marked at each method. The one-argument constructor loads only the species-default, SPU-mapping
 * and disturbance-type-mapping tables, so only the getters that read those work after it.
 */
using System;
using System.Data;
using System.Data.OleDb;

namespace DefaultParameterUpdater {
    public class Lookup {
        //LookupTables
        private DataTable tblSpeciesType;
        private DataTable tblSPU;
        private DataTable tblSpeciesTypeDefault;
        private DataTable tblNewDefaultSPUIDLookup;
        private DataTable tblOldToNewDistTypeMapping;
        private DataTable tblTopStumpLookupTable;
        private DataTable tblAdminBoundary;

        /// <summary>
        /// constructor adds Admin Boundary and SPU tables to the primary lookup tables.  This allows the updater to be more flexible.
        /// </summary>
        /// <param name="PathToArchiveIndex"></param>
        /// <param name="PathToProjectDB"></param>
        public Lookup(string PathToArchiveIndex, string PathToProjectDB) {
            // Project-side tables (admin boundaries, species types, SPUs) come from the project
            // file, and defaults and mappings come from the archive index.
            tblAdminBoundary = this.getLookupTable("tblAdminBoundary", PathToProjectDB);
            tblSpeciesTypeDefault = this.getLookupTable("tblSpeciesTypeDefault", PathToArchiveIndex);
            tblSpeciesType = this.getLookupTable("tblSpeciesType", PathToProjectDB);
            tblSPU = this.getLookupTable("tblSPU", PathToProjectDB);
            tblTopStumpLookupTable = this.getTopStumpLookupTable(PathToArchiveIndex);
            tblNewDefaultSPUIDLookup = this.getLookupTable("tblNewDefaultSPUIDLookup", PathToArchiveIndex);
            tblOldToNewDistTypeMapping = this.getLookupTable("tblOldToNewDistTypeMapping", PathToArchiveIndex);
        }

        public Lookup(string PathToArchiveIndex) {
            tblSpeciesTypeDefault = this.getLookupTable("tblSpeciesTypeDefault", PathToArchiveIndex);
            tblNewDefaultSPUIDLookup = this.getLookupTable("tblNewDefaultSPUIDLookup", PathToArchiveIndex);
            tblOldToNewDistTypeMapping = this.getLookupTable("tblOldToNewDistTypeMapping", PathToArchiveIndex);
        }


        /// <summary>
        /// Maps a project species ID to its default species ID; for example, a tblSpeciesType row
        /// with SpeciesTypeID 7 and DefaultSpeciesTypeID 12 makes 7 return "12".
        /// </summary>
        public string getDefaultSpeciesIDFromUserSpeciesID(int userSpeciesID) {
            string lookupResult = "";
            DataRow[] foundRows;
            foundRows = tblSpeciesType.Select(string.Format("SpeciesTypeID = {0}", userSpeciesID));

            foreach (DataRow tempDataRow in foundRows) {
                lookupResult = tempDataRow["DefaultSpeciesTypeID"].ToString();
            }

            return lookupResult;
        }

        /// <summary>
        /// Chains two lookups, SPUID to the project's AdminBoundaryID and then to its
        /// DefaultAdminBoundaryID; unlike the string getters, the [0] index throws when no row
        /// matches.
        /// </summary>
        public string getDefaultAdminBoundaryFromSPUID(int SPUID) {
            DataRow row = tblSPU.Select("SPUID = " + SPUID)[0];
            return getDefaultAdminBoundary(Convert.ToInt32(row["AdminBoundaryID"]));

        }

        /// <summary>
        /// Throws IndexOutOfRangeException when no project admin boundary has this ID.
        /// </summary>
        public string getDefaultAdminBoundary(int userAdminBoundary) {
            DataRow row = tblAdminBoundary.Select("AdminBoundaryID = " + userAdminBoundary)[0];
            return row["DefaultAdminBoundaryID"].ToString();
        }

        public string getDefaultSPUIDFromUserSPUID(int userSPUID) {
            string lookupResult = "";
            DataRow[] foundRows;
            foundRows = tblSPU.Select(string.Format("SPUID = {0}", userSPUID));

            foreach (DataRow tempDataRow in foundRows) {
                lookupResult = tempDataRow["DefaultSPUID"].ToString();
            }

            return lookupResult;

        }

        /// <summary>
        /// Along with the three getters that follow, this matches its argument against
        /// AdminBoundaryID in tblAdminBoundaryDefault, so it expects a default admin boundary ID,
        /// and it returns one proportion column.
        /// </summary>
        public string getSWTopPercentFromUserSPUID(int DefaultAdminBoundary) {
            string lookupResult = "";
            DataRow[] foundRows;
            foundRows = tblTopStumpLookupTable.Select(string.Format("AdminBoundaryID = {0}", DefaultAdminBoundary));

            foreach (DataRow tempDataRow in foundRows) {
                lookupResult = tempDataRow["SoftwoodTopProportion"].ToString();
            }

            return lookupResult;
        }

        public string getSWStumpPercentFromUserSPUID(int DefaultAdminBoundary) {
            string lookupResult = "";
            DataRow[] foundRows;
            foundRows = tblTopStumpLookupTable.Select(string.Format("AdminBoundaryID = {0}", DefaultAdminBoundary));

            foreach (DataRow tempDataRow in foundRows) {
                lookupResult = tempDataRow["SoftwoodStumpProportion"].ToString();
            }

            return lookupResult;
        }

        public string getHWTopPercentFromUserSPUID(int DefaultAdminBoundary) {
            string lookupResult = "";
            DataRow[] foundRows;
            foundRows = tblTopStumpLookupTable.Select(string.Format("AdminBoundaryID = {0}", DefaultAdminBoundary));

            foreach (DataRow tempDataRow in foundRows) {
                lookupResult = tempDataRow["HardwoodTopProportion"].ToString();
            }

            return lookupResult;
        }

        public string getHWStumpPercentFromUserSPUID(int DefaultAdminBoundary) {
            string lookupResult = "";
            DataRow[] foundRows;
            foundRows = tblTopStumpLookupTable.Select(string.Format("AdminBoundaryID = {0}", DefaultAdminBoundary));

            foreach (DataRow tempDataRow in foundRows) {
                lookupResult = tempDataRow["HardwoodStumpProportion"].ToString();
            }

            return lookupResult;
        }

        /// <summary>
        /// The genus and forest type getters read tblSpeciesTypeDefault, so they expect a default
        /// species ID, not a project one.
        /// </summary>
        public string getGenusTypeID(int SpeciesID) {
            string lookupResult = "";
            DataRow[] foundRows;
            foundRows = tblSpeciesTypeDefault.Select(string.Format("SpeciesTypeID = {0}", SpeciesID));

            foreach (DataRow tempDataRow in foundRows) {
                lookupResult = tempDataRow["GenusID"].ToString();
            }

            return lookupResult;
        }

        public string getForestTypeID(int SpeciesID) {
            string lookupResult = "";
            DataRow[] foundRows;
            foundRows = tblSpeciesTypeDefault.Select(string.Format("SpeciesTypeID = {0}", SpeciesID));

            foreach (DataRow tempDataRow in foundRows) {
                lookupResult = tempDataRow["ForestTypeID"].ToString();
            }

            return lookupResult;
        }

        /// <summary>
        /// Returns the new ID only when exactly one mapping row exists; zero matches or several
        /// matches both give -1.
        /// </summary>
        public int getNewDefaultDistTypeID(int OldDefaultDistTypeID) {
            DataRow[] foundRows;
            foundRows = tblOldToNewDistTypeMapping.Select("OldDistTypeID =" + OldDefaultDistTypeID);

            if (foundRows.Length == 1) {
                int newDefaultDistTypeID = Convert.ToInt32(foundRows[0]["NewDistTypeID"]);
                return newDefaultDistTypeID;
            }
            return -1;
        }

        /// <summary>
        /// loads a lookup table from any table in the legacy system into a datatable which it returns.
        /// </summary>
        /// <param name="TableName"></param>
        /// <returns></returns>
        private DataTable getLookupTable(string TableName, string pathToDB) {

            // The table name is put directly into the SQL text, and the connection is closed once
            // the fill completes.
            DataTable lookupTable = new DataTable();
            string connection_string = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" +
                   pathToDB + ";";

            string SQLString;

            OleDbConnection lookupConn = new OleDbConnection(connection_string);
            lookupConn.Open();

            //fetch the table from the database.
            SQLString = string.Format("SELECT * FROM {0};", TableName);
            OleDbDataAdapter oda = new OleDbDataAdapter(SQLString, lookupConn);
            oda.Fill(lookupTable);
            lookupConn.Close();
            return lookupTable;
        }

        /// <summary>
        /// Always reads tblAdminBoundaryDefault, the source of the top and stump proportions.
        /// </summary>
        private DataTable getTopStumpLookupTable(string pathToDB) {

            DataTable lookupTable = new DataTable();
            string connection_string = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" +
                   pathToDB + ";";
            string SQLString;

            OleDbConnection lookupConn = new OleDbConnection(connection_string);
            lookupConn.Open();

            //fetch the table from the database.
            SQLString = "SELECT * FROM tblAdminBoundaryDefault";
            OleDbDataAdapter oda = new OleDbDataAdapter(SQLString, lookupConn);
            oda.Fill(lookupTable);
            lookupConn.Close();
            return lookupTable;
        }

        /// <summary>
        /// Maps an old default SPU ID to its new one, or "" when the mapping table has no entry.
        /// </summary>
        public string GetNewDefaultSPUID(int OldSpu) {

            string lookupResult = "";
            DataRow[] foundRows;
            foundRows = tblNewDefaultSPUIDLookup.Select(string.Format("OldDefaultSPUID = {0}", OldSpu));

            foreach (DataRow tempDataRow in foundRows) {
                lookupResult = tempDataRow["NewDefaultSPUID"].ToString();
            }

            return lookupResult;
        }
    }
}
