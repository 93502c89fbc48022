/*
 * Writes one text file per SPU of stand records for a single simulation, taken from a join view
 * filtered to that simulation's stand initialization. Each record comes from two consecutive join
 * rows with species types 1 and 2. The constructor resolves the stand initialization id. When a
 * file prefix is given, it also decides whether each record's GCID comes from the row or from a
 * classifier-set-to-GCID lookup built with direct OLE DB queries. Dump points the shared input
 * database path at the folder two levels above the output directory, then loads and filters the
 * views and checks the row counts. It builds the classifier value strings, accumulates text in
 * svlFile, and writes that text out whenever the SPU changes and at the last row. It restores the
 * path afterwards.
 */
using System;
using System.Collections;
using System.Data;
using System.Diagnostics;
using System.IO;
using System.Text;
using System.Windows.Forms;
using System.Collections.Generic;

namespace Retrievers
{
  /// <summary> 
  /// SVLDumper 
  /// </summary>
  public class SVLDumper
  {
    #region Private enum definitions
    /// <summary>
    /// Each record spans two join rows tagged 1 and 2; COUNT equals SECOND_ROW, so it is 2, the
    /// expected number of join rows per attribute row.
    /// </summary>
    private enum SpeciesTypeId
    {
      FIRST_ROW = 1,
      SECOND_ROW = 2,
      COUNT = SECOND_ROW
    }
    #endregion
    #region Private member variable declarations

    /// <summary>
    /// Set in the constructor from the simulation row; it filters both views and is passed to the
    /// delete call. It stays 0 if the lookup failed.
    /// </summary>
    private int standInitializationId;
    /// <summary>
    /// Rebuilt on each species-type-1 row, filled by the Write methods, and moved into svlFile on
    /// the species-type-2 row.
    /// </summary>
    private StringBuilder svlRecord;
    private string svlFileName;
    private string svlFileNamePrefix;
    private string svlFileNameExtension;
    private string outputDirectory;
    private SVLJoinForm svlJoinForm;
    /// <summary>
    /// Filtered to this stand initialization. Dump relies on rows with the same SPUID being
    /// adjacent and on each type-1 row coming just before its type-2 row.
    /// </summary>
    private DataView svlJoinView;
    //allow strong typing of this row to avoid cast
    private SVLJoinData.qrySVLAttributeBySpeciesTypeJoinRow currentSVLJoinRow;
    private GeneratedDataset.ClassifierSetValueForm classifierSetValueForm;
    private DataView classifierSetValueView;
    /// <summary>
    /// Holds the input database path from before Dump redirects it, so the finally block can put it
    /// back.
    /// </summary>
    string projectInputDbPath;
    /// <summary>
    /// Computed only when the constructor gets a non-empty prefix; otherwise it stays false and row
    /// GCIDs are used.
    /// </summary>
    private bool CBMandMakelistHaveDifferentGrowthAssumptions;
    #endregion

    /// <summary>
    /// Runs a query against the Jet database named by the current options and returns all result
    /// rows in a new table. The connection is closed in finally even when Fill throws, and the
    /// exception is rethrown to the caller.
    /// </summary>
    public DataTable GetDataTable(string sql)
    {
      System.Text.StringBuilder strConnect = new System.Text.StringBuilder();
      string dbPath = Global.Options.getInstance().InputDbPath + "\\" + Global.Options.getInstance().InputDbFileName;
      strConnect.AppendFormat("{0}{1};", "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=", dbPath);
      string connectionString = strConnect.ToString();

      System.Data.OleDb.OleDbConnection myConnection = new System.Data.OleDb.OleDbConnection(connectionString);
      System.Data.OleDb.OleDbDataAdapter myCommand = new System.Data.OleDb.OleDbDataAdapter(sql, connectionString);

      DataTable dt = new DataTable();
      myConnection.Open();
      try
      {
        myCommand.Fill(dt);
      }
      catch (Exception e)
      {
        throw e;
      }
      finally
      {
        myConnection.Close();
        myConnection = null;
        myCommand = null;
      }

      return dt;
    }

    /// <summary>
    /// Fills ClassifierSetIDToGCIDLookup by matching each growth-curve classifier set against the
    /// classifier sets stored in the crosstab. A set's key is its value columns joined by commas,
    /// e.g. values A, B and ? give "A,B,?".
    /// </summary>
    private void BuildClassifierSetGCIDLookup(int SimulationID)
    {
      DataTable dtClassifierIDCount = GetDataTable("SELECT Count(ClassifierID) AS ClassifierIDCount FROM tblClassifiers;");
      int ClassifierIDCount = Convert.ToInt32(dtClassifierIDCount.Rows[0]["ClassifierIDCount"]);

      CBMSIT.ProjectCreation.ClassifierTree ClassifierTree = new CBMSIT.ProjectCreation.ClassifierTree();

      DataTable dt = GetDataTable("SELECT * FROM qryCSet_CrossTab;");
      Dictionary<string, int> classiferSets = new Dictionary<string, int>();
      int ColumnCount = dt.Columns.Count;
      foreach (DataRow dr in dt.Rows)
      {
        // Columns after the first are classifier values; the set id is read separately by name.
        string[] ClassifierSetValue = new string[ColumnCount - 1];
        for (int i = 1; i < ColumnCount; i++)
        {
          ClassifierSetValue[i - 1] = dr[i].ToString();
        }

        string DelimitedClassifierSetValue = string.Join(",", ClassifierSetValue);
        int ClassifierSetIDCroseTab = Convert.ToInt32(dr["ClassifierSetIDCroseTab"]);
        // The first row with a given value string keeps its set id. Strings containing "?" are
        // still kept for id lookup but are not added to the matching tree.
        if (!classiferSets.ContainsKey(DelimitedClassifierSetValue))
        {
          classiferSets.Add(DelimitedClassifierSetValue, ClassifierSetIDCroseTab);
          if (!DelimitedClassifierSetValue.Contains("?"))
          {
            ClassifierTree.Add(DelimitedClassifierSetValue);
          }
        }
      }



      // Returns each GCID of the simulation's growth scenario with its crosstab columns, so the
      // classifier values start at column 2, after GCID and the crosstab id.
      string strSQL = @"SELECT tblGCAssociation.GCID, qryCSet_CrossTab.*
                FROM qryCSet_CrossTab INNER JOIN ((tblSPUGroupGrowthScenario INNER JOIN tblGCAssociation ON tblSPUGroupGrowthScenario.SPUGroupGrowthScenarioID = tblGCAssociation.SPUGroupGrowthScenarioID) INNER JOIN ((tblRunTable INNER JOIN tblRunGrowthScenarioLookup ON tblRunTable.RunGrowthScenarioID = tblRunGrowthScenarioLookup.RunGrowthScenarioID) INNER JOIN tblSimulation ON tblRunTable.RunID = tblSimulation.RunID) ON tblSPUGroupGrowthScenario.SPUGroupGrowthScenarioID = tblRunGrowthScenarioLookup.SPUGroupGrowthScenarioID) ON qryCSet_CrossTab.ClassifierSetIDCroseTab = tblGCAssociation.ClassifierSetID
                WHERE (((tblSimulation.SimulationID)={0}));";
      DataTable GCIDClassifierIDs = GetDataTable(string.Format(strSQL, SimulationID));

      // Keys are ordered by GCClassifierSetComparison. Because a set id keeps the first GCID
      // assigned to it, this order decides which growth curve wins when several match.
      SortedDictionary<string, int> OrderedGCIDClassifierIDs = new SortedDictionary<string, int>(new CBMSIT.ProjectCreation.ClassifierSetComparer(new CBMSIT.ProjectCreation.ClassifierSetComparer.ClassifierSetComparerMethod(CBMSIT.ProjectCreation.ProjectCreationLookups.GCClassifierSetComparison)));
      foreach (DataRow dr in GCIDClassifierIDs.Rows)
      {
        string[] ClassifierSetValue = new string[GCIDClassifierIDs.Columns.Count - 2];
        for (int i = 2; i < GCIDClassifierIDs.Columns.Count; i++)
        {
          ClassifierSetValue[i - 2] = dr[i].ToString();
        }

        string DelimitedClassifierSetValue = string.Join(",", ClassifierSetValue);
        if (!OrderedGCIDClassifierIDs.ContainsKey(DelimitedClassifierSetValue))
        {
          OrderedGCIDClassifierIDs.Add(DelimitedClassifierSetValue, Convert.ToInt32(dr["GCID"]));
        }
      }

      foreach (KeyValuePair<string, int> kvp in OrderedGCIDClassifierIDs)
      {
        // Every string GetMatches returns came from classiferSets through the tree, so the indexer
        // below finds it.
        List<string> AssociatedClassifierSetIds = new List<string>(ClassifierTree.GetMatches(kvp.Key));
        foreach (string ClassifierStringPair in AssociatedClassifierSetIds)
        {
          int ClassifierSetID = classiferSets[ClassifierStringPair];
          if (!ClassifierSetIDToGCIDLookup.ContainsKey(ClassifierSetID))
          {
            ClassifierSetIDToGCIDLookup.Add(ClassifierSetID, Convert.ToInt32(kvp.Value));
          }
        }
      }
    }

    private bool CheckIfCBMandMakelistHaveDifferentGrowthAssumptions(int SimulationID)
    {
      string strSQL = string.Format(@"SELECT tblStandInitHistoricGCLookup.LastPassGCID, tblInventory.ClassifierSetID
                FROM (tblStandInitialization INNER JOIN tblSimulation ON tblStandInitialization.StandInitID = tblSimulation.StandInitID) INNER JOIN ((tblInventory INNER JOIN tblInventoryGroupLookup ON tblInventory.InventoryID = tblInventoryGroupLookup.InventoryID) INNER JOIN tblStandInitHistoricGCLookup ON tblInventoryGroupLookup.InventoryGroupID = tblStandInitHistoricGCLookup.InventoryGroupID) ON tblStandInitialization.StandInitGCAssumptionID = tblStandInitHistoricGCLookup.StandInitGCAssumptionID
                GROUP BY tblStandInitHistoricGCLookup.LastPassGCID, tblInventory.ClassifierSetID, tblSimulation.SimulationID
                HAVING (((tblSimulation.SimulationID)={0}));", SimulationID);
      DataTable dt = GetDataTable(strSQL);

      // The lookup is built here because WriteSpeciesTypeLine reads it whenever this method
      // returns true.
      BuildClassifierSetGCIDLookup(SimulationID);

      foreach (DataRow dr in dt.Rows)
      {
        int ClassifierSetID = Convert.ToInt32(dr["ClassifierSetID"]);
        int LastPassGCID = Convert.ToInt32(dr["LastPassGCID"]);
        if (ClassifierSetIDToGCIDLookup.ContainsKey(ClassifierSetID))
        {
          if (ClassifierSetIDToGCIDLookup[ClassifierSetID] == LastPassGCID)
          {
            continue;
          }
          return true;
        }
        return false;
      }
      return false;
    }

    #region Private member data declarations
    private StringBuilder svlFile = new StringBuilder();
    private Hashtable classifierSetIDName = new Hashtable();
    private Dictionary<int, int> ClassifierSetIDToGCIDLookup = new Dictionary<int, int>();
    #endregion

    /// <summary>
    /// Constructor
    /// </summary>
    /// <param name="fileNamePrefix">prefix to svlFileName</param>
    /// <param name="fileNameExtension">extension to svlFileName</param>
    /// <param name="simulationId">the simulation id</param>
    /// <param name="workingDirectory">name of directory to write to</param>
    public SVLDumper(string fileNamePrefix, string fileNameExtension, int simulationId, string workingDirectory)
    {
      // With an empty prefix no query runs and the lookup stays empty. This call sits outside the
      // try, so its exceptions reach the caller.
      if (fileNamePrefix != "")
      {
        CBMandMakelistHaveDifferentGrowthAssumptions = CheckIfCBMandMakelistHaveDifferentGrowthAssumptions(simulationId);
      }

      // Failures below are logged, not rethrown, so the object can exist with
      // standInitializationId still 0.
      try
      {
        outputDirectory = workingDirectory;
        svlFileNamePrefix = fileNamePrefix;
        svlFileNameExtension = fileNameExtension;
        
        standInitializationId = GetStandInitializationId(simulationId);
      }
      catch (Exception e)
      {
        Trace.WriteLine(e.ToString());
        // ReSharper disable once LocalizableElement
        Logger.Log.WriteLine(Global.StringUtilities.GetStringResource("SVLUnableToCreateSVLDumper"), Logger.EnumModule.LogIcons.Failure);
        Logger.Log.WriteLine(e.ToString(), Logger.EnumModule.LogIcons.Failure);
      }
    }

    /// <summary>
    /// Refreshes the simulation dataset and returns the StandInitID of the first row whose
    /// SimulationID matches. It throws when there is none.
    /// </summary>
    private  int GetStandInitializationId(int simulationId)
    {
      GeneratedDataset.RefreshAll.RefreshSimulationDs();
      string filterExpression = String.Format("{0:G} = {1:G}", GeneratedDataset.SimulationAssumptionForm.SimulationIDColumnName, simulationId);
      DataRow[] rows = GeneratedDataset.SimulationAssumptionForm.Table.Select(filterExpression);

      if (rows.Length == 0)
      {
        throw new ApplicationException(Global.StringUtilities.GetStringResource("SVLCantFindSimInit") + simulationId);
      }
      GeneratedDataset.SimulationAssumptionData.tblSimulationRow theSimulationRow = (GeneratedDataset.SimulationAssumptionData.tblSimulationRow) rows[0];
      GeneratedDataset.Utilities.EnsureConnectionIsClosed();
      return theSimulationRow.StandInitID;
    }

    /// <summary>
    /// Gets the dataset for the dumper and filters the data as appropriate.
    /// </summary>
    private void InitializeGeneratedDataSets(bool isDumping)
    {
      // Saves the project's path before any change so Dump can restore it.
      projectInputDbPath = Global.Options.getInstance("", true).InputDbPath;
      
      if (isDumping)
      {
        // When dumping, the database is looked for two folders above the output directory, e.g.
        // "C:\p\a\b" gives "C:\p". Later option reads see this path until Dump's finally restores
        // it.
        Global.Options.getInstance().InputDbPath = Path.GetDirectoryName(Path.GetDirectoryName(outputDirectory));
      }
      
      // A missing database throws here. Dump catches and logs it, but RemoveAllForestSVLs lets it
      // reach its caller.
      if (!File.Exists(Path.Combine(Global.Options.getInstance().InputDbPath, Global.Options.getInstance().InputDbFileName)))
      {
        string msg = "Input Database: {0:G} not found in folder: {1:G}. Please verify your project file options.";
        throw new ApplicationException(String.Format(msg, Global.Options.getInstance().InputDbFileName,
                                                     Global.Options.getInstance().InputDbPath));
      }

      CollectGarbage();
      // The shared join form is disposed before it is fetched again through GetInstance below.
      SVLJoinForm.Dispose();

      string filterExpression;
      lock (SVLJoinForm.GetInstance)
      {
        svlJoinForm = SVLJoinForm.GetInstance;
        svlJoinView = new DataView(SVLJoinForm.Table);
      }

      lock (GeneratedDataset.ClassifierSetValueForm.GetInstance)
      {
        classifierSetValueForm = GeneratedDataset.ClassifierSetValueForm.GetInstance;
        classifierSetValueView = new DataView(GeneratedDataset.ClassifierSetValueForm.Table);
      }
      filterExpression = String.Format("{0:G} = {1:G}", SVLJoinForm.StandInitIDColumnName,
                                                        standInitializationId);
      // Limits the join rows to the current stand initialization, matching the filter
      // VerifyAllSVLsHaveSpeciesType applies to the attribute rows.
      svlJoinView.RowFilter = filterExpression;
    }

    /// <summary>
    /// Cleans up the finalizeable memory of all objects in the system.
    /// </summary>
    public static void CollectGarbage()
    {
      // Forces a full collection and waits for finalizers; Dump calls it between SPU files and at
      // the end.
      GC.Collect();
      GC.WaitForPendingFinalizers();
    }

    /// <summary>
    /// Maps each classifier set id to its classifier value ids separated by spaces, reading table
    /// rows in order and skipping ids of 0 or less. It assumes rows of one set are adjacent and
    /// starts with set 1 as current. Example: rows (1,10), (1,11), (2,20) store 1 → "10 11 " when
    /// id 2 appears, then 2 → "20 " after the loop.
    /// </summary>
    public void CreateClassifierSetLookup()
    {
      StringBuilder classifierValues = new StringBuilder();
      int currentClassifierSetID = 1, lastClassifierSetID = 1;
      foreach (GeneratedDataset.ClassifierSetValueData.tblClassifierSetValuesRow aRow in GeneratedDataset.ClassifierSetValueForm.Table.Rows)
      {
        if (aRow.ClassifierSetID > 0)
        {
          lastClassifierSetID = aRow.ClassifierSetID;
          if (lastClassifierSetID != currentClassifierSetID)
          {
            if (classifierSetIDName.ContainsKey(currentClassifierSetID))
            {
              continue;
            }
            classifierSetIDName.Add(currentClassifierSetID, classifierValues.ToString());
            classifierValues.Length = 0;
            currentClassifierSetID = lastClassifierSetID;
          }

          classifierValues.AppendFormat("{0} ", aRow.ClassifierValueID);
        }
      }
      // The last group is stored here because no later id change triggers it. With no usable rows,
      // this stores 1 → "".
      classifierSetIDName.Add(currentClassifierSetID, classifierValues.ToString());
      classifierValues.Length = 0;
      currentClassifierSetID = lastClassifierSetID;

    }

    /// <summary>
    /// Each attribute row of the stand initialization must yield exactly two join rows, e.g. 150
    /// attribute rows need 300 join rows. Otherwise it logs and throws, which ends Dump.
    /// </summary>
    private void VerifyAllSVLsHaveSpeciesType()
    {
      int currentSVLJoinViewRowCount = svlJoinView.Count;
      DataView SVLAttributeView = new DataView(GeneratedDataset.SVLAttributeForm.Table);

      string filterExpression = String.Format("{0:G} = {1:G}",
        GeneratedDataset.SVLAttributeForm.StandInitIDColumnName,
        standInitializationId);
      SVLAttributeView.RowFilter = filterExpression;
      int currentSVLAttributeViewRowCount = ((int) SpeciesTypeId.COUNT) * SVLAttributeView.Count;
      if (currentSVLJoinViewRowCount != currentSVLAttributeViewRowCount)
      {
        string msg = "There should be two SVL join view rows for each SVL attribute row. ";
        msg += string.Format("SVLJoinView count: {0}, SVLAttribute count: {1}",
          currentSVLJoinViewRowCount, currentSVLAttributeViewRowCount);
        Logger.Log.WriteLine(msg, Logger.EnumModule.LogIcons.Failure);

        throw new ApplicationException(msg);
      }
    }

    /// <summary>
    /// Dumps the data in the SVLJoinView
    /// </summary>
    public void Dump()
    {
      try
      {
        InitializeGeneratedDataSets(true);
        VerifyAllSVLsHaveSpeciesType();
        CreateClassifierSetLookup();

        // 0 means no SPU has started yet, so the first SPU change writes nothing.
        int oldSPUId = 0;
        int index = 0;
        string fileLine;
        bool Spatial = GeneratedDataset.InventoryForm.IsSpatial();
        

        Logger.Log.WriteLine(Global.StringUtilities.GetStringResource("SVLNumRowsSvlJoinView") + svlJoinView.Count,
                             Logger.EnumModule.LogIcons.Info);

        foreach (DataRowView drvr in svlJoinView)
        {
          
          index++;
          
          currentSVLJoinRow = (SVLJoinData.qrySVLAttributeBySpeciesTypeJoinRow) drvr.Row;
          // Nulls are replaced in the row itself before any Write method reads it.
          ZeroNullValues();

          if (oldSPUId != currentSVLJoinRow.SPUID)
          {
            // A new SPU means the previous SPU's accumulated text is complete, so it goes to that
            // SPU's file first.
            if (oldSPUId != 0)
            {
              WriteRecordsToFile(oldSPUId);
              CollectGarbage();
            }
            // Each SPU's text starts with a header line, "0 1" for spatial inventories and "0 0"
            // otherwise.
            if (Spatial)
            {
              fileLine = "0 1\n";
            }
            else
            {
              fileLine = "0 0\n";
            }
            svlFile.Append(fileLine);
            oldSPUId = currentSVLJoinRow.SPUID;
          }

          // A type-1 row starts a new record with the SPU line and its species line.
          if (currentSVLJoinRow.SpeciesTypeID == ((int) SpeciesTypeId.FIRST_ROW))
          {
            svlRecord = new StringBuilder();
            WriteLine1SPUArea(Spatial);
            WriteSpeciesTypeLine();
          }
          else if (currentSVLJoinRow.SpeciesTypeID == ((int) SpeciesTypeId.SECOND_ROW))
          {
            // A type-2 row completes the record with its own species line, the pools line and the
            // classifier line. The record and a blank line are then added to the SPU text.
            WriteSpeciesTypeLine();
            WriteLine4Pools();
            WriteLine5ClassifierSetValues();

            svlFile.Append(svlRecord);
            fileLine = "\n\n";
            svlFile.Append(fileLine);
            // The last view row has no later SPU change to trigger a write, so the final SPU is
            // written here. This happens only when that row is type 2.
            if (svlJoinView.Count == index)
            {
              WriteRecordsToFile(oldSPUId);
            }
          }
          else
          {
            // Any other species type aborts the whole dump through the catch below.
            string msg = "Unexpected species type id: neither {0:G} nor {1:G})";
            throw new ApplicationException(
              String.Format(msg, SpeciesTypeId.FIRST_ROW, SpeciesTypeId.SECOND_ROW)
              );
          }
        }
        SVLJoinForm.Dispose();
      }
      catch (Exception e)
      {
        // Errors are only logged; files already written for earlier SPUs stay on disk.
        Logger.Log.WriteLine(e.ToString(), Logger.EnumModule.LogIcons.Failure);
      }
      finally
      {
        // Puts back the path saved by InitializeGeneratedDataSets whether or not the dump
        // succeeded.
        Global.Options.getInstance().InputDbPath = projectInputDbPath;
        CollectGarbage();
        GeneratedDataset.Utilities.EnsureConnectionIsClosed();
      }
    }

    /// <summary>
    /// Writes the SPU information to the StringBuilder.
    /// </summary>
    private void WriteLine1SPUArea(bool Spatial)
    {
      // Fields are SPUID, area to three decimals, a third field, creation disturbance, years since
      // last disturbance and years since land-use change. The third field is 0 when not spatial
      // and SVOID when spatial, e.g. SPU 12 with area 5.25 starts "12 5.250 0".
      if (!Spatial)
      {
        string fileLine = "{0:G} {1:F3} 0 {2:G} {3:G} {4:G}\n";
        svlRecord.AppendFormat(fileLine, currentSVLJoinRow.SPUID, currentSVLJoinRow.SVOArea,
                               currentSVLJoinRow.CreationDisturbance,
                               currentSVLJoinRow.YearsSinceLastDist, currentSVLJoinRow.YearsSinceLUC);
      }
      else
      {
        string fileLine = "{0:G} {1:F3} {2} {3:G} {4:G} {5:G}\n";
        svlRecord.AppendFormat(fileLine, currentSVLJoinRow.SPUID, currentSVLJoinRow.SVOArea,
                               currentSVLJoinRow._tblSVLAttributes_SVOID, 
                               currentSVLJoinRow.CreationDisturbance,
                               currentSVLJoinRow.YearsSinceLastDist, currentSVLJoinRow.YearsSinceLUC);
      }
    }

    /// <summary>
    /// Writes the species type information to the StringBuilder.
    /// </summary>
    private void WriteSpeciesTypeLine()
    {
      // Fourteen fields: species type, GCID, management type, maturity type, years in state, age,
      // then seven biomass carbon values to three decimals.
      string layoutString = "{0:G} {1:G} {2:G} {3:G} {4:G} ";
      layoutString +=
        "{5:G} {6:F3} {7:F3} {8:F3} {9:F3} {10:F3} {11:F3} {12:F3}\n";

      int GCID = -1;
      if (!CBMandMakelistHaveDifferentGrowthAssumptions)
      {
        GCID = currentSVLJoinRow.GCID;
        // A row GCID of -1 is written as 0.
        if (GCID == -1) //Needed to account for the occasional SVL anomaly
        {
          GCID = 0;
        }
      }
      else
      {
        // Uses the GCID matched to the row's classifier set. A set with no entry makes the
        // dictionary indexer throw, which ends Dump through its catch.
        GCID = ClassifierSetIDToGCIDLookup[currentSVLJoinRow.ClassifierSetID];
      }

      svlRecord.AppendFormat(layoutString,
         // ReSharper disable ImplicitlyCapturedClosure
      currentSVLJoinRow.SpeciesTypeID, GCID,
                        currentSVLJoinRow.MgmtTypeID, currentSVLJoinRow.MaturityTypeID,
                        currentSVLJoinRow.YearsInState, currentSVLJoinRow.Age,
                        currentSVLJoinRow.TotalBiomassCarbon,
                        currentSVLJoinRow.MerchantableBiomassCarbon,
                        currentSVLJoinRow.FoliageBiomassCarbon,
                        currentSVLJoinRow.SubMerchantableBiomassCarbon,
                        currentSVLJoinRow.OtherBiomassCarbon,
                        currentSVLJoinRow.CoarseRootBiomassCarbon,
                        currentSVLJoinRow.FineRootBiomassCarbon
          // ReSharper restore ImplicitlyCapturedClosure
        );

    }

    /// <summary>
    /// Writes the fourth line(i.e., the pools line) to the StringBuilder.
    /// </summary>
    private void WriteLine4Pools()
    {
      // Fourteen pool carbon values, each to six decimals, ending the line.
      string layoutString = "{0:F6} {1:F6} {2:F6} {3:F6} {4:F6} {5:F6} {6:F6} {7:F6} ";
      layoutString +=
        "{8:F6} {9:F6} {10:F6} {11:F6} {12:F6} {13:F6}\n";

      svlRecord.AppendFormat(layoutString, // ReSharper disable ImplicitlyCapturedClosure
                             currentSVLJoinRow.TotalSoilPoolCarbon,
                             currentSVLJoinRow.VFSoilPoolC_AG, currentSVLJoinRow.VFSoilPoolC_BG,
                             currentSVLJoinRow.FSoilPoolC_AG, currentSVLJoinRow.FSoilPoolC_BG,
                             currentSVLJoinRow.MSoilPoolC, currentSVLJoinRow.SSoilPoolC_AG,
                             currentSVLJoinRow.SSoilPoolC_BG,
                             currentSVLJoinRow.StemSnagPoolC_SW, currentSVLJoinRow.BranchSnagPoolC_SW,
                             currentSVLJoinRow.StemSnagPoolC_HW, currentSVLJoinRow.BranchSnagPoolC_HW, currentSVLJoinRow.BlackCPool, currentSVLJoinRow.PSoilPoolC
        // ReSharper restore ImplicitlyCapturedClosure
        );
    }

    /// <summary>
    /// Replace any null-valued attributes of the SVLJoinRow with zero-valued attributes
    /// </summary>
    private void ZeroNullValues()
    {
      // Typed row getters throw on DBNull, so each listed column is set to 0 in the row before the
      // Write methods format it.
      if (currentSVLJoinRow.IsSVOAreaNull())
      {
        currentSVLJoinRow.SVOArea = 0;
      }
      if (currentSVLJoinRow.IsCreationDisturbanceNull())
      {
        currentSVLJoinRow.CreationDisturbance = 0;
      }
      if (currentSVLJoinRow.IsTotalSoilPoolCarbonNull())
      {
        currentSVLJoinRow.TotalSoilPoolCarbon = 0;
      }
      if (currentSVLJoinRow.IsVFSoilPoolC_AGNull())
      {
        currentSVLJoinRow.VFSoilPoolC_AG = 0;
      }
      if (currentSVLJoinRow.IsVFSoilPoolC_BGNull())
      {
        currentSVLJoinRow.VFSoilPoolC_BG = 0;
      }
      if (currentSVLJoinRow.IsFSoilPoolC_AGNull())
      {
        currentSVLJoinRow.FSoilPoolC_AG = 0;
      }
      if (currentSVLJoinRow.IsFSoilPoolC_BGNull())
      {
        currentSVLJoinRow.FSoilPoolC_BG = 0;
      }
      if (currentSVLJoinRow.IsMSoilPoolCNull())
      {
        currentSVLJoinRow.MSoilPoolC = 0;
      }
      if (currentSVLJoinRow.IsSSoilPoolC_AGNull())
      {
        currentSVLJoinRow.SSoilPoolC_AG = 0;
      }
      if (currentSVLJoinRow.IsSSoilPoolC_BGNull())
      {
        currentSVLJoinRow.SSoilPoolC_BG = 0;
      }
      if (currentSVLJoinRow.IsStemSnagPoolC_SWNull())
      {
        currentSVLJoinRow.StemSnagPoolC_SW = 0;
      }
      if (currentSVLJoinRow.IsBranchSnagPoolC_SWNull())
      {
        currentSVLJoinRow.BranchSnagPoolC_SW = 0;
      }
      if (currentSVLJoinRow.IsStemSnagPoolC_HWNull())
      {
        currentSVLJoinRow.StemSnagPoolC_HW = 0;
      }
      if (currentSVLJoinRow.IsBranchSnagPoolC_HWNull())
      {
        currentSVLJoinRow.BranchSnagPoolC_HW = 0;
      }
      if (currentSVLJoinRow.IsBlackCPoolNull())
      {
        currentSVLJoinRow.BlackCPool = 0;
      }
      if (currentSVLJoinRow.IsPSoilPoolCNull())
      {
        currentSVLJoinRow.PSoilPoolC = 0;
      }
      if (currentSVLJoinRow.IsClassifierSetIDNull())
      {
        currentSVLJoinRow.ClassifierSetID = 0;
      }
      if (currentSVLJoinRow.IsYearsInStateNull())
      {
        currentSVLJoinRow.YearsInState = 0;
      }
      if (currentSVLJoinRow.IsAgeNull())
      {
        currentSVLJoinRow.Age = 0;
      }
      if (currentSVLJoinRow.IsTotalBiomassCarbonNull())
      {
        currentSVLJoinRow.TotalBiomassCarbon = 0;
      }
      if (currentSVLJoinRow.IsMerchantableBiomassCarbonNull())
      {
        currentSVLJoinRow.MerchantableBiomassCarbon = 0;
      }
      if (currentSVLJoinRow.IsFoliageBiomassCarbonNull())
      {
        currentSVLJoinRow.FoliageBiomassCarbon = 0;
      }
      if (currentSVLJoinRow.IsSubMerchantableBiomassCarbonNull())
      {
        currentSVLJoinRow.SubMerchantableBiomassCarbon = 0;
      }
      if (currentSVLJoinRow.IsOtherBiomassCarbonNull())
      {
        currentSVLJoinRow.OtherBiomassCarbon = 0;
      }
      if (currentSVLJoinRow.IsCoarseRootBiomassCarbonNull())
      {
        currentSVLJoinRow.CoarseRootBiomassCarbon = 0;
      }
      if (currentSVLJoinRow.IsFineRootBiomassCarbonNull())
      {
        currentSVLJoinRow.FineRootBiomassCarbon = 0;
      }
    }

    /// <summary>
    /// Appends the set's classifier value string, which already ends in a space. It then appends
    /// six fields: forest type, isKF33 as 0 or 1, year, isKF34 as 0 or 1, project type and project
    /// id. There is no newline here; Dump adds the blank line after it.
    /// </summary>
    private void WriteLine5ClassifierSetValues()
    {
      svlRecord.Append(classifierSetIDName[currentSVLJoinRow.ClassifierSetID]);

      string fileLine = "{0} {1} {2} {3} {4} {5}";

      string UNFCCForestTypeData = String.Format(fileLine, currentSVLJoinRow.UNFCCForestType, Convert.ToInt32(currentSVLJoinRow.isKF33), currentSVLJoinRow.UNFCCCYear, Convert.ToInt32(currentSVLJoinRow.isKF34), currentSVLJoinRow.UNFCCProjectType, currentSVLJoinRow.projectID);
      svlRecord.Append(UNFCCForestTypeData);
    }

    private void WriteRecordsToFile(int currentSPUID)
    {
      // The name is the prefix, the SPU id padded to three digits and the extension, e.g. "svl", 7
      // and ".dat" give "svl007.dat". An existing file is overwritten.
      svlFileName = String.Format("{0:G}{1:D3}{2:G}", svlFileNamePrefix, currentSPUID, svlFileNameExtension);
      svlFileName = Path.Combine(outputDirectory, svlFileName);
      Trace.WriteLine("writing to file: " + svlFileName);
      StreamWriter sw = new StreamWriter(svlFileName, false);
      sw.Write(svlFile);
      sw.Flush();
      sw.Close();
      // Clears the buffer so the next SPU starts empty.
      svlFile = new StringBuilder();
    }

    /// <summary>
    /// Removes all forest SVLs
    /// </summary>
    public int RemoveAllForestSVLs(string PassedDBPath)
    {
      // Initializes without redirecting the database path, then deletes the forest records of this
      // stand initialization against the given database and returns how many were removed.
      InitializeGeneratedDataSets(false);
      int numSVLsRemoved = svlJoinForm.DeleteAllForestRecords(standInitializationId, PassedDBPath);
      GeneratedDataset.Utilities.EnsureConnectionIsClosed();
      return numSVLsRemoved;
    }

    /// <summary>
    /// Maintains separate main for debugging when not part of CBMSIT
    /// </summary>
    public static void Main()
    {

      // Loads the options before showing the join form as a dialog.
      Global.Options.getInstance("", true);
      SVLJoinForm theSVLJoinForm = SVLJoinForm.GetInstance;
      theSVLJoinForm.ShowDialog();
    }
  }
}
