using System;
using System.Windows.Forms;

namespace ToolboxProperties
{
    public class PropProcessor
    {
        private const string AFFORESTATION = "Afforestation Only";
        private const string TYPICAL = "Typical";

        private const int NAME = 5;
        private const int PATH = 6;
        private const int STATUS = 4;

        public PropProcessor()
        {

        }
        
        /// <summary>
        /// Splits each full path into folder and file name and rewrites row ID 1 of both version
        /// tables, copying description, name, type and version from the current row. For
        /// C:\Tools\cbm.exe the row gets folder C:\Tools and executable cbm.exe.
        /// </summary>
        public void updateCbmMakelistExe(string cbm,string makelist)
        {
            int id = 1;
            ArchiveIndexDataset.CBMVersionData.tblCBMVersionRow cbmRow = ArchiveIndexDataset.CBMVersionForm.Table.FindByCBMVersionID(id);
            string path = System.IO.Path.GetDirectoryName(cbm);
            string exe = System.IO.Path.GetFileName(cbm);
            ArchiveIndexDataset.CBMVersionForm.UpdateRow(id, cbmRow.Description, exe,path, cbmRow.Name, cbmRow.Type, cbmRow.Version);

            ArchiveIndexDataset.MakelistVersionData.tblMakelistVersionRow makeRow = ArchiveIndexDataset.MakelistVersionForm.Table.FindByMakelistVersionID(id);
            path = System.IO.Path.GetDirectoryName(makelist);
            exe = System.IO.Path.GetFileName(makelist);
            ArchiveIndexDataset.MakelistVersionForm.UpdateRow(id, makeRow.Description, exe,path, makeRow.Name, makeRow.Type, makeRow.Version);
        }
       

        /// <summary>
        /// Maps a numeric report-type code to its name. Codes 4 and 5, and any other unlisted
        /// value, fall through the switch and return null.
        /// </summary>
        public string parseReportType(int type)
        {
            string reportType = null;

            switch (type)
            {
                case 0: reportType = "NORMAL";
                    break;
                case 1: reportType = "NORMAL_AND_ECOCHECK";
                    break;
                case 2: reportType = "MONTE_CARLO_SUMMARY_ONLY";
                    break;
                case 3: reportType = "MONTE_CARLO_SUMMARY_AND_ECOCHECK";
                    break;
                case 6: reportType = "NORMAL_AND_MONTE_CARLO_SUMMARY";
                    break;
                case 7: reportType = "NORMAL_MONTE_CARLO_AND_ECOCHECK";
                    break;
            }

            return reportType;
        }

        /// <summary>
        /// Inverse of parseReportType. Any unmatched string, including null, yields 0. So
        /// parseReportType(4) gives null, and convertReportType(null) returns 0, not 4.
        /// </summary>
        public int convertReportType(string type)
        {
            int rptType = 0;
            switch (type)
            {
                case "NORMAL": rptType = 0;
                    break;
                case "NORMAL_AND_ECOCHECK": rptType = 1;
                    break;
                case "MONTE_CARLO_SUMMARY_ONLY": rptType = 2;
                    break;
                case "MONTE_CARLO_SUMMARY_AND_ECOCHECK": rptType = 3;
                    break;
                case "NORMAL_AND_MONTE_CARLO_SUMMARY": rptType = 6;
                    break;
                case "NORMAL_MONTE_CARLO_AND_ECOCHECK": rptType = 7;
                    break;
            }
            return rptType;
        }

        public void updateStandByAfforestationProperty(int projectId, Global.Options.ProjectTypeValues projectType)
        {
            string q = "InputDBID = " + projectId;
            ArchiveIndexDataset.StandInitializationData.tblStandInitializationRow row = (ArchiveIndexDataset.StandInitializationData.tblStandInitializationRow)(ArchiveIndexDataset.StandInitController.Table.Select(q)[0]);
            int enabled;
            if (Global.Options.ProjectTypeValues.NON_FOREST_ONLY == projectType)
            {
                enabled = 0;
            }
            else
            {
                enabled = 2;
            }
            ArchiveIndexDataset.StandInitController.UpdateRow(row.StandInitializationID, row.Name, row.Description, row.Author, enabled, row.StartedAt, row.CompletedAt, row.ClientID, row.InputDBID, row.InputStandInitializationID, row.MakelistVersionID);
        }

        /// <summary>
        /// Uses the same three resource keys as AfforestationOnlyTypeConverter, so the label
        /// matches a drop-down entry. Any other enum value returns null.
        /// </summary>
        public string parseAfforestationType(Global.Options.ProjectTypeValues projectType)
        {
            string label = null;
            switch (projectType)
            {
                case Global.Options.ProjectTypeValues.FOREST_ONLY: label = Global.StringUtilities.GetStringResource("TBProp_ForestOnly");
                    break;
                case Global.Options.ProjectTypeValues.NON_FOREST_ONLY: label =  Global.StringUtilities.GetStringResource("TBProp_NonForestOnly");
                    break;
                case Global.Options.ProjectTypeValues.BOTH_FOREST_AND_NONFOREST: label = Global.StringUtilities.GetStringResource("TBProp_ForestAndNonForest");
                    break;
            }

            return label;
       }

        /// <summary>
        /// Accepts two spellings for each value. Any other string, including null, falls back to
        /// FOREST_ONLY, the same result as an explicit FOREST_ONLY.
        /// </summary>
        public Global.Options.ProjectTypeValues convertProjectType(string projectType)
        {
            Global.Options.ProjectTypeValues projectTypeValue = Global.Options.ProjectTypeValues.FOREST_ONLY;
            switch(projectType)
            {
                case "FOREST_ONLY":
                case "FORESTIERE_SEULEMENT":
                    projectTypeValue = Global.Options.ProjectTypeValues.FOREST_ONLY;
                    break;
                case "NON_FOREST_ONLY":
                case "NON_FORESTIERE_SEULEMENT":
                    projectTypeValue = Global.Options.ProjectTypeValues.NON_FOREST_ONLY;
                    break;
                case "BOTH_FOREST_AND_NONFOREST":
                case "FORESTIERE_ET_NON_FORESTIERE":
                    projectTypeValue = Global.Options.ProjectTypeValues.BOTH_FOREST_AND_NONFOREST;
                    break;

            }

            return projectTypeValue;
        }
    
    }
}
