/*
 * Upgrades a legacy project database in place. The constructor copies the file to a sibling
 * backup, then overwrites the original path with a template that has the current structure; a Run
 * method then copies data table by table from the backup into it. Each Run method sets the static
 * Mode, passes the backup path and mode to TableUpdate.SetStaticMembers, and builds a Hashtable of
 * TableUpdate objects keyed by table name, each with prerequisite names and an update type. It
 * then walks that table and uses RecurseThroughPrerequisites so that every table named as a
 * prerequisite is updated before the table that lists it. While this runs, task holds a status
 * message and Percentage_Completion the share of tables done; both are public so a caller can read
 * them.
 */
using System;
using System.Collections;
using System.Data;
using static StringUtilities;


namespace DefaultParameterUpdater
{
    /// <summary>
    /// Holds the paths and options for one upgrade and drives it. Creating an instance already
    /// changes files on disk, so only construct one when the backup-and-overwrite step is wanted. A
    /// Run method must be called afterwards, because until then the destination file holds only the
    /// template's contents and the old data sits in the backup.
    /// </summary>
    class ProjectUpdater
    {
        /// <summary>
        /// Number of entries in the current run's Hashtable. It is set just before the walk and
        /// used as the divisor for Percentage_Completion, and it is at least one there because
        /// every Run method adds dozens of entries first.
        /// </summary>
        private int TotalTables;
        /// <summary>
        /// Count of tables whose DoUpdate has been called in the current run. It is reset to 0
        /// before the walk and raised by one after each DoUpdate, whether that happens in the outer
        /// loop or deep inside RecurseThroughPrerequisites, so both paths share this one counter.
        /// </summary>
        private int CurrentTable;
        /// <summary>
        /// Whole-number percent, truncated toward zero: 7 of 60 tables gives 7/60*100 = 11.67,
        /// stored as 11. It is not reset when a run starts, so it keeps any earlier value until the
        /// first table of the new run is counted.
        /// </summary>
        public int Percentage_Completion = 0;
        /// <summary>
        /// Path of the database being upgraded. The constructor backs it up and then replaces its
        /// contents with the template, so for the rest of the object's life it is the destination
        /// for the copied tables.
        /// </summary>
        public string DestDB; //the glb file
        /// <summary>
        /// Copied over DestDB with overwrite enabled, so its tables and columns are what DestDB
        /// holds before any data comes back from the backup.
        /// </summary>
        public string PathToNewInputDB_Template; //the template glf file which has the correct structure
        public Lookup lookup;
        /// <summary>
        /// Copied onto the tblDM and tblDMValuesLookup entries as BackUpOldValues in the NIR2007
        /// and Original runs; the July 2009 run never applies it.
        /// </summary>
        public bool BackUpDMValues; // set it at the form
        /// <summary>
        /// The initializer never survives construction, because the constructor always assigns this
        /// field from its argument. The value is applied only to the tblDOMParameters entry, and
        /// only in the NIR2007 and Original runs.
        /// </summary>
        public bool BackUpDOMValues = false; // default to false but set it at the form

        public DataSet ArchiveIndexDataSet;

        /// <summary>
        /// This is the path to the backup of the old input database.  The first thing we must do is create a backup of the old database in case 
        /// something goes wrong, then we overwite the main file with the glf template which has all the tables and columns.  Then 
        /// we walk through the lists of tables and copy them from the 
        /// backup of the old input database to the main one.  The tables we need to copy will have primary key=foreign key mappings
        /// usually for the old and new table names
        /// </summary>
        public string LegacyFileName;

        /// <summary>
        /// Static, so it is shared by every ProjectUpdater instance and reflects whichever Run
        /// method started last. Each Run method sets it first and passes it straight on to
        /// TableUpdate.SetStaticMembers.
        /// </summary>
        public static UpdateMode Mode{get;set;}

        /// <summary>
        /// Status text for display. It is empty when idle, a resource message while backing up or
        /// updating a table, and the literal "setting up updates" while the Hashtable is being
        /// filled. If a DoUpdate throws, it keeps naming the table that failed, because the reset
        /// at the end of the run is skipped.
        /// </summary>
        public string task = "";

        /// <summary>
        /// We take as parameters the paths of the legacy input database, the path of the new input database, the archive index dataset
        /// and a boolean whether to backup DM values or DOM values
        /// </summary>
        /// <param name="DestDB"></param>
        /// <param name="lookup"></param>
        /// <param name="ArchiveIndexDataSet"></param>
        /// <param name="PathToNewInputDB_Template"></param>
        /// <param name="BackUpDMValues"></param>
        /// <param name="BackUpDOMValues"></param>
        public ProjectUpdater(string DestDB, Lookup lookup, DataSet ArchiveIndexDataSet,string PathToNewInputDB_Template,bool BackUpDMValues,bool BackUpDOMValues)
        {
            // All fields are assigned before the backup call because BackupLegacyProjectDB reads
            // PathToNewInputDB_Template. Calling it earlier would pass a null source path, and
            // File.Copy rejects a null path with an exception.
            this.PathToNewInputDB_Template = PathToNewInputDB_Template;
            this.ArchiveIndexDataSet = ArchiveIndexDataSet;
            this.lookup = lookup;
            this.DestDB = DestDB;
            this.BackUpDMValues = BackUpDMValues;
            this.BackUpDOMValues = BackUpDOMValues;
                       
            // The disk work happens here rather than in a Run method. After this line DestDB
            // already holds the template, and the old data exists only at the returned backup
            // path, which each Run method later hands to TableUpdate.SetStaticMembers.
            LegacyFileName = this.BackupLegacyProjectDB(DestDB);
        }

        /// <summary>
        /// Copies the old file to a backup file and then overwrites the old file with the template
        /// </summary>
        /// <param name="OldFile"></param>
        /// <returns>the path of the backup file</returns>
        private string BackupLegacyProjectDB(string OldFile)
        {
            // task shows a resource message while the two copies run and is cleared afterwards; if
            // either copy throws, the message stays.
            this.task = StringUtilities.Global.StringUtilities.GetStringResource("PM_BackingUpFile");
            // this will set the main file as the glf template file
            string backupPath = OldFile.Replace(".mdb", "") + "backup.mdb";
            // The two-argument File.Copy does not overwrite. If a backup from an earlier upgrade
            // of the same file is still there, this throws before the original is touched.
            System.IO.File.Copy(OldFile, backupPath);
            // Runs only after the backup copy has succeeded; in the other order the legacy data
            // would be gone before it was saved. The true flag lets the template replace the
            // existing file.
            System.IO.File.Copy(this.PathToNewInputDB_Template, OldFile, true);
            this.task = "";

            // The constructor stores this as LegacyFileName, which every Run method later passes
            // to TableUpdate.SetStaticMembers.
            return backupPath;
        }

        /// <summary>
        /// A very powerful recursive method that looks at all the tables that have to be updated.  Table updates have a list called prerequisites.  
        /// Prerequisites are the tables that have to be updated to prepare.  A simple example is that tblGeographicData must updated before
        /// tblCompartment because there is a foreign key constraint between them so we defined tblGeographicData as a prerequisite of tblCompartment.
        /// Some complicated tables can have multiple prereqs.
        /// </summary>
        /// <param name="table"></param>
        /// <param name="AllUpdates"></param>
        private void RecurseThroughPrerequisites(TableUpdate table, Hashtable AllUpdates)
        {
            // Starts true so that a table with no prerequisite list, or one whose prerequisites
            // are all updated, goes straight to DoUpdate. It turns false at the first prerequisite
            // that is not yet updated.
            bool PrerequisitesAreUpdated = true;
            TableUpdate temp;
            #region determine whether prerequisites are updated
            // A null list means there is no ordering constraint. An empty array also leaves the
            // flag true, because the loop body never runs.
            if (table._Prerequisites != null)
            {
                foreach (string key in table._Prerequisites)
                {
                    // Every prerequisite name must be a key in AllUpdates, matched
                    // case-sensitively by the Hashtable's default comparer. A missing key yields
                    // null, and reading IsUpdated on it then throws NullReferenceException.
                    temp = (TableUpdate)AllUpdates[key];
                    if (!temp.IsUpdated)
                    {
                        PrerequisitesAreUpdated = false;
                        // One unfinished prerequisite is enough to choose the recursive branch,
                        // which walks the whole list again, so the scan stops here.
                        break;
                    }
                }
            }
            else
                PrerequisitesAreUpdated = true;
            #endregion

            // Fast path: everything this table needs is done, so it is updated at once and
            // counted.
            if (PrerequisitesAreUpdated)
            {
                this.task = string.Format(StringUtilities.Global.StringUtilities.GetStringResource("PM_UpdateMessage"), table.TableName);
                // table.IsUpdated is not checked here. Callers check it before calling this
                // method, and the else branch checks each prerequisite before recursing into it.
                table.DoUpdate();
                CurrentTable++;
                // The float casts keep the division from truncating to 0. Integer 3/40 would give
                // 0, while 3f/40f*100 = 7.5, which is stored as 7.
                Percentage_Completion = (int)((float)CurrentTable / (float)TotalTables * 100.0);
            }
            else
            {
                // Reached only when _Prerequisites is non-null, because the flag can turn false
                // only inside the non-null branch above. Prerequisites are handled in array order,
                // depth first, before the table itself.
                foreach (string key in table._Prerequisites)
                {
                    // IsUpdated is read again for each entry because recursing into an earlier
                    // prerequisite can already update a later one. For
                    // tblClassifierAggregateLookup, the first entry, tblClassifierAggregate, lists
                    // tblClassifiers, so tblClassifiers may be done by the time the loop reaches
                    // it. There is no visited set, so the prerequisite names must not form a
                    // cycle; a table that reached itself through its prerequisites would recurse
                    // until the stack overflowed.
                    temp = (TableUpdate)AllUpdates[key.ToString()];
                    if (!temp.IsUpdated)
                        this.RecurseThroughPrerequisites(temp, AllUpdates);
                }

                // The same status, update and counting steps as the fast path, now run after every
                // pending prerequisite has been handled.
                this.task = string.Format(StringUtilities.Global.StringUtilities.GetStringResource("PM_UpdateMessage"), table.TableName);
                table.DoUpdate();
                CurrentTable++;
                // CurrentTable is a field, so increments made in nested calls are already included
                // when this share is worked out.
                Percentage_Completion = (int)((float)CurrentTable / (float)TotalTables * 100.0);
            }
        }

        /// <summary>
        /// Runs the update for the July 2009 workshop input databases. 
        /// </summary>
        public void RunJuly2009WorkshopUpdates()
        {
            // Mode and the static TableUpdate settings are set before the walk calls any DoUpdate.
            // They are shared, so a run started earlier on any instance may have left different
            // values.
            Mode = UpdateMode.July2009Workshop;
            // Passes the backup path, not DestDB, so the table updates are configured with the
            // copy made in the constructor rather than with the file that now holds the template.
            TableUpdate.SetStaticMembers(LegacyFileName, Mode);
            
            // build a list of all tables that need to be updated
            Hashtable AllUpdates = new Hashtable();
            #region Add all the table updates in order cf access database diagram
            // Hashtable enumeration follows hash buckets, not insertion order, so the order of the
            // Add calls below does not decide which table runs first; only the prerequisite lists
            // do. Add throws ArgumentException on a duplicate key, so each table name may be
            // registered once per run.
            this.task = "setting up updates";
            //Add tables that don't depend on any others
            TableUpdate AdminBoundary = new TableUpdate("tblAdminBoundary", this);
            // Entries built with the two-argument constructor get whatever prerequisites and
            // update type TableUpdate gives by default; this method passes no list for them.
            AllUpdates.Add("tblAdminBoundary", AdminBoundary);
            TableUpdate AfforestationPreType = new TableUpdate("tblAfforestationPreType", this);
            AllUpdates.Add("tblAfforestationPreType", AfforestationPreType);

            // Each Exemption pairs a column name with a value given as a string. This one-element
            // array is passed to tblAgeClass together with the ExemptRowsSimpleCopy update type.
            Exemption[] AgeClassExemptions = new Exemption[1];
            AgeClassExemptions[0] = new Exemption("AgeClassID", "-1");
            // The third argument is the prerequisite list. null sends tblAgeClass down the outer
            // loop's direct path, and tblAgeClassLookup below lists it, so it is updated before
            // the lookup.
            TableUpdate AgeClass = new TableUpdate("tblAgeClass", this, null, AgeClassExemptions, UpdateType.ExemptRowsSimpleCopy);
            AllUpdates.Add("tblAgeClass", AgeClass);
            string[] AgeClassLookup_Prereqs = { "tblAgeClass" };
            TableUpdate AgeClassLookup = new TableUpdate("tblAgeClassLookup", this, AgeClassLookup_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblAgeClassLookup", AgeClassLookup);
            // tblBiomassToCarbon names tblRunBiomassConversionScenario before that entry has been
            // added. This works because names are looked up only during the walk, after all Add
            // calls are done.
            string[] BiomassToCarbon_Prereqs = { "tblRunBiomassConversionScenario" };
            TableUpdate BiomassToCarbon = new TableUpdate("tblBiomassToCarbon", this, BiomassToCarbon_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblBiomassToCarbon", BiomassToCarbon);
            // This run uses SimpleCopy for tblBioTotalStemWood, where the NIR2007 and Original
            // runs use the tblBioTotalStemwood type. Only the table-name string serves as the key,
            // so the different capitalisation of the type does not matter.
            string[] BioTotalStemWood_Prereqs = { "tblSPU", "tblSpeciesType", "tblRunBiomassConversionScenario" };
            TableUpdate BioTotalStemWood = new TableUpdate("tblBioTotalStemWood", this, BioTotalStemWood_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblBioTotalStemWood", BioTotalStemWood);
                
           
            string[] ClassifierAggregate_Prereqs = { "tblClassifiers" };
            // tblClassifierAggregate has an update type of its own and needs tblClassifiers first.
            // The Original run gives it the same type but no prerequisites.
            TableUpdate ClassifierAggregate = new TableUpdate("tblClassifierAggregate", this, ClassifierAggregate_Prereqs, null, UpdateType.tblClassifierAggregate);
            AllUpdates.Add("tblClassifierAggregate", ClassifierAggregate);     

            // A chain example: tblClassifierAggregateLookup needs tblClassifierAggregate, which
            // needs tblClassifiers, and also tblClassifierValues, which needs tblClassifiers too.
            // Recursion updates tblClassifiers once, then tblClassifierAggregate and
            // tblClassifierValues, and finally this table.
            string[] ClassifierAggregateLookup_Prereqs = { "tblClassifierAggregate", "tblClassifiers", "tblClassifierValues" };
            TableUpdate ClassifierAggregateLookup = new TableUpdate("tblClassifierAggregateLookup", this, ClassifierAggregateLookup_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblClassifierAggregateLookup", ClassifierAggregateLookup);

            // tblClassifiers is listed by five other entries in this run, so it is usually reached
            // through recursion rather than by the outer loop.
            TableUpdate Classifiers = new TableUpdate("tblClassifiers", this);
            AllUpdates.Add("tblClassifiers", Classifiers);

            Exemption[] ClassifierSetsExemptions = new Exemption[1];
            ClassifierSetsExemptions[0] = new Exemption("ClassifierSetID", "-1");
            TableUpdate ClassifierSets = new TableUpdate("tblClassifierSets", this, null, ClassifierSetsExemptions, UpdateType.ExemptRowsSimpleCopy);
            AllUpdates.Add("tblClassifierSets", ClassifierSets);

            // tblClassifierSetValues waits for three tables; tblClassifierValues among them pulls
            // in tblClassifiers again, which the IsUpdated re-check skips if it is already done.
            string[] ClassifierSetsValues_Prereqs = { "tblClassifierSets", "tblClassifiers", "tblClassifierValues" };
            TableUpdate ClassifierSetsValues = new TableUpdate("tblClassifierSetValues", this, ClassifierSetsValues_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblClassifierSetValues", ClassifierSetsValues);

            string[] ClassifierOnOff_Prereqs = { "tblClassifiers" };
            // In this run tblClassifiersOnOff is a SimpleCopy after tblClassifiers; the other two
            // runs use the tblClassifiersOnOff type with no prerequisites.
            TableUpdate ClassifierOnOff = new TableUpdate("tblClassifiersOnOff", this, ClassifierOnOff_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblClassifiersOnOff", ClassifierOnOff);

            string[] ClassifierValues_Prereqs = { "tblClassifiers" };
            TableUpdate ClassifierValues = new TableUpdate("tblClassifierValues", this, ClassifierValues_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblClassifierValues", ClassifierValues);

            // tblClimate and tblClimateEffects both wait only for tblSPUGroupClimateScenario, a
            // two-argument entry.
            string[] Climate_Prereqs = { "tblSPUGroupClimateScenario" };
            TableUpdate Climate = new TableUpdate("tblClimate", this, Climate_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblClimate", Climate);

            string[] ClimateEffects_Prereqs = { "tblSPUGroupClimateScenario" };
            TableUpdate ClimateEffects = new TableUpdate("tblClimateEffects", this, ClimateEffects_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblClimateEffects", ClimateEffects);

            Exemption[] DisturbanceEventCriteriaExemptions = new Exemption[1];
            // CriteriaID is the exempt column for tblDisturbanceEventCriteria, and the lookup
            // below uses the same column and value.
            DisturbanceEventCriteriaExemptions[0] = new Exemption("CriteriaID", "-1");
            TableUpdate DisturbanceEventCriteria = new TableUpdate("tblDisturbanceEventCriteria", this, null, DisturbanceEventCriteriaExemptions, UpdateType.ExemptRowsSimpleCopy);
            AllUpdates.Add("tblDisturbanceEventCriteria", DisturbanceEventCriteria);

            // The lookup gets its own Exemption array with the same CriteriaID value instead of
            // sharing the one above, and it lists tblDisturbanceEventCriteria so the parent rows
            // are handled first.
            Exemption[] DisturbanceEventCriteriaLookupExemptions = new Exemption[1];
            DisturbanceEventCriteriaLookupExemptions[0] = new Exemption("CriteriaID", "-1");
            string[] DisturbanceEventCriteriaLookup_Prereqs = { "tblDisturbanceEventCriteria" };
            TableUpdate DisturbanceEventCriteriaLookup = new TableUpdate("tblDisturbanceEventCriteriaLookup", this, DisturbanceEventCriteriaLookup_Prereqs, 
                DisturbanceEventCriteriaLookupExemptions, UpdateType.ExemptRowsSimpleCopy);
            AllUpdates.Add("tblDisturbanceEventCriteriaLookup", DisturbanceEventCriteriaLookup);

            // Two of these three prerequisites have chains of their own.
            // tblDisturbanceGroupScenario pulls in tblDisturbanceType, tblSPUGroup and
            // tblSPUGroupTRScenario, which again needs tblSPUGroup, and tblTransitionRuleOptions
            // is a single step.
            string[] DistEvents_Prereqs = { "tblDisturbanceGroupScenario", "tblDisturbanceEventCriteria", "tblTransitionRuleOptions" };
            TableUpdate DistEvents = new TableUpdate("tblDisturbanceEvents", this, DistEvents_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblDisturbanceEvents", DistEvents);

            // Only the July run registers tblDisturbanceEventsTemplate, with the LeaveEmpty type
            // and no prerequisites. Its key is read from TableName, so that property must equal
            // the name any prerequisite list would use.
            TableUpdate DistEventsTemplate = new TableUpdate("tblDisturbanceEventsTemplate", this, null, null, UpdateType.LeaveEmpty);
            AllUpdates.Add(DistEventsTemplate.TableName, DistEventsTemplate);

            string[] DisturbanceGroupScenario_Prereqs = { "tblDisturbanceType", "tblSPUGroup", "tblSPUGroupTRScenario" };
            // tblDisturbanceGroupScenario is itself a prerequisite of tblDisturbanceEvents,
            // tblGrowthMultiplier, tblRunDistMultScenarioLookup and
            // tblRunDisturbanceScenarioLookup, so it sits in the middle of several chains.
            TableUpdate DisturbanceGroupScenario = new TableUpdate("tblDisturbanceGroupScenario", this, DisturbanceGroupScenario_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblDisturbanceGroupScenario", DisturbanceGroupScenario);

            // SimpleCopy here; the NIR2007 and Original runs use the tblDisturbanceType type for
            // the same table.
            TableUpdate DisturbanceType = new TableUpdate("tblDisturbanceType", this, null, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblDisturbanceType", DisturbanceType);

            TableUpdate DisturbanceTypeAggregate = new TableUpdate("tblDisturbanceTypeAggregate", this);
            AllUpdates.Add("tblDisturbanceTypeAggregate", DisturbanceTypeAggregate);

            string[] DisturbanceTypeAggregateLookup_Prereqs = { "tblDisturbanceTypeAggregate", "tblDisturbanceType" };
            // The lookup waits for both the aggregate table and tblDisturbanceType, so rows that
            // reference either are handled after them.
            TableUpdate DisturbanceTypeAggregateLookup = new TableUpdate("tblDisturbanceTypeAggregateLookup", this, DisturbanceTypeAggregateLookup_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblDisturbanceTypeAggregateLookup", DisturbanceTypeAggregateLookup);

            // tblDM is a plain SimpleCopy in this run and BackUpOldValues is never set on it or
            // its lookup, so BackUpDMValues has no effect in July mode.
            TableUpdate DM = new TableUpdate("tblDM", this, null, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblDM", DM);

            string[] DMLookup_Prereqs = { "tblDM" };
            // The key comes from DMLookup.TableName rather than a literal, so it only matches a
            // prerequisite name if that property returns the string passed to the constructor.
            TableUpdate DMLookup = new TableUpdate("tblDMValuesLookup", this, DMLookup_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add(DMLookup.TableName, DMLookup);

            string[] DMAssociation_Prereqs = { "tblDM", "tblSPUGroupDMScenario", "tblDisturbanceType" };
            TableUpdate DMAssociation = new TableUpdate("tblDMAssociation", this, DMAssociation_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add(DMAssociation.TableName, DMAssociation);      

            // tblDOMParameters stays a SimpleCopy without BackUpOldValues, so BackUpDOMValues is
            // not consulted in this run either.
            string[] DOMParameters_Prereqs = { "tblRunDOMTurnoverScenario" };
            TableUpdate DOMParameters = new TableUpdate("tblDOMParameters", this, DOMParameters_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblDOMParameters", DOMParameters);

            TableUpdate EcoBoundary = new TableUpdate("tblEcoBoundary", this);
            AllUpdates.Add("tblEcoBoundary", EcoBoundary);

            // tblGC waits for tblClassifierSets and exempts GCID -1. tblClassifierSets has no list
            // of its own, so that path is one level deep.
            string[] GC_Prereqs = { "tblClassifierSets" };
            Exemption[] GCExemptions = new Exemption[1];
            GCExemptions[0] = new Exemption("GCID", "-1");
            TableUpdate GC = new TableUpdate("tblGC", this, GC_Prereqs, GCExemptions, UpdateType.ExemptRowsSimpleCopy);
            AllUpdates.Add("tblGC", GC);

            // tblGCGroup has its own update type. Both tblGCGroupLookup and
            // tblRunGrowthMultScenarioLookup list it, so whichever of them is reached first
            // triggers it.
            TableUpdate GroupGC = new TableUpdate("tblGCGroup", this, null, null, UpdateType.tblGCGroup);
            AllUpdates.Add("tblGCGroup", GroupGC);

            string[] GCGroupLookup_Prereqs = { "tblGCGroup", "tblGC" };
            // tblGCGroupLookup waits for tblGCGroup and tblGC, and through tblGC also for
            // tblClassifierSets.
            TableUpdate GCGroupLookup = new TableUpdate("tblGCGroupLookup", this, GCGroupLookup_Prereqs, null, UpdateType.tblGCGroupLookup);
            AllUpdates.Add("tblGCGroupLookup", GCGroupLookup);

            string[] GC2Factors_Prereqs = { "tblSPUGroupGrowthScenario" };
            TableUpdate GC2Factors = new TableUpdate("tblGC2Factors", this, GC2Factors_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblGC2Factors", GC2Factors);

            // tblGCAssociation needs tblGC, tblClassifierSets and tblSPUGroupGrowthScenario.
            // tblClassifierSets appears both directly and as tblGC's prerequisite, so the second
            // encounter is skipped by the IsUpdated check.
            string[] GCAssociation_Prereqs = { "tblGC", "tblClassifierSets", "tblSPUGroupGrowthScenario" };
            TableUpdate GCAssociation = new TableUpdate("tblGCAssociation", this, GCAssociation_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblGCAssociation", GCAssociation);

            TableUpdate GCBiomassEquations = new TableUpdate("tblGCBioMassEquations", this);
            AllUpdates.Add("tblGCBioMassEquations", GCBiomassEquations);

            TableUpdate GCFilters = new TableUpdate("tblGCFilters", this);
            AllUpdates.Add("tblGCFilters", GCFilters);

            string[] GCFilterValueLookup_Prereqs = { "tblGC", "tblGCFilters" };
            TableUpdate GCFilterValueLookup = new TableUpdate("tblGCFilterValueLookup", this, GCFilterValueLookup_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblGCFilterValueLookup", GCFilterValueLookup);

            string[] GCFilterValues_Prereqs = { "tblGCFilters" };
            TableUpdate GCFilterValues = new TableUpdate("tblGCFilterValues", this, GCFilterValues_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblGCFilterValues", GCFilterValues);

            // Four prerequisites, of which only tblGC has a further one. tblYieldLookup lists this
            // table, which makes tblYieldLookup the end of the chain tblClassifierSets, tblGC,
            // tblGCSpecies, tblYieldLookup.
            string[] GCSpecies_Prereqs = { "tblGC", "tblSpeciesType", "tblMerchantability", "tblGCBioMassEquations" };
            TableUpdate GCSpecies = new TableUpdate("tblGCSpecies", this, GCSpecies_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblGCSpecies", GCSpecies);

            string[] GrowthMultiplier_Prereqs = { "tblDisturbanceGroupScenario", "tblSpeciesType" };
            TableUpdate GrowthMultiplier = new TableUpdate("tblGrowthMultiplier", this, GrowthMultiplier_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblGrowthMultiplier", GrowthMultiplier);

            // tblInventory has its own update type and waits for tblSPU, which in turn waits for
            // three boundary and map-sheet tables.
            string[] Inventory_Prereqs = { "tblSPU", "tblClassifierSets" };
            TableUpdate Inventory = new TableUpdate("tblInventory", this, Inventory_Prereqs, null, UpdateType.tblInventory);
            AllUpdates.Add("tblInventory", Inventory);

            TableUpdate InventoryGroup = new TableUpdate("tblInventoryGroup", this, null, null, UpdateType.tblInventoryGroup);
            AllUpdates.Add("tblInventoryGroup", InventoryGroup);

            string[] InventoryGroupLookup_Prereqs = { "tblInventoryGroup", "tblInventory" };
            // The inventory-group lookup has a type of its own and needs both the group table and
            // tblInventory, so it comes after the tblSPU chain as well.
            TableUpdate InventoryGroupLookup = new TableUpdate("tblInventoryGroupLookup", this, InventoryGroupLookup_Prereqs, null, UpdateType.tblInventoryGroupLookup);
            AllUpdates.Add("tblInventoryGroupLookup", InventoryGroupLookup);

            Exemption[] MapSheetExemptions = new Exemption[1];
            MapSheetExemptions[0] = new Exemption("MapSheetID", "-1");
            TableUpdate MapSheet = new TableUpdate("tblMapSheet", this, null, MapSheetExemptions, UpdateType.ExemptRowsSimpleCopy);
            AllUpdates.Add("tblMapSheet", MapSheet);

            // Unlike the other single exemptions in this method, tblMerchantability uses -9 as its
            // exempt value on MerchantabilityID.
            Exemption[] MerchantabilityExemptions = new Exemption[1];
            MerchantabilityExemptions[0] = new Exemption("MerchantabilityID", "-9");
            TableUpdate Merch = new TableUpdate("tblMerchantability", this, null, MerchantabilityExemptions, UpdateType.ExemptRowsSimpleCopy);
            AllUpdates.Add("tblMerchantability", Merch);

            // tblPeat and tblDOMParameters share one prerequisite, tblRunDOMTurnoverScenario, a
            // two-argument entry.
            string[] Peat_Prereqs = { "tblRunDOMTurnoverScenario" };
            TableUpdate Peat = new TableUpdate("tblPeat", this, Peat_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblPeat", Peat);
            TableUpdate ProjectStatus = new TableUpdate("tblProjectStatus", this);
            AllUpdates.Add("tblProjectStatus", ProjectStatus);

            TableUpdate Query = new TableUpdate("tblQuery", this);
            AllUpdates.Add("tblQuery", Query);

            TableUpdate RandomSeed = new TableUpdate("tblRandomSeed", this);
            AllUpdates.Add("tblRandomSeed", RandomSeed);

            TableUpdate RunBiomassConversion = new TableUpdate("tblRunBiomassConversionScenario", this);
            AllUpdates.Add("tblRunBiomassConversionScenario", RunBiomassConversion);

            TableUpdate RunBiomassTurnover = new TableUpdate("tblRunBiomassTurnoverScenario", this);
            AllUpdates.Add("tblRunBiomassTurnoverScenario", RunBiomassTurnover);

            string[] RunBiomassTurnoverLookup_Prereqs = { "tblRunBiomassTurnoverScenario" };
            TableUpdate RunBiomassTurnoverLookup = new TableUpdate("tblRunBiomassTurnoverScenarioLookup", this, RunBiomassTurnoverLookup_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblRunBiomassTurnoverScenarioLookup", RunBiomassTurnoverLookup);

            TableUpdate RunClimate = new TableUpdate("tblRunClimateScenario", this);
            AllUpdates.Add("tblRunClimateScenario", RunClimate);

            string[] RunClimateLookup_Prereqs = { "tblRunClimateScenario", "tblSPU", "tblSPUGroupClimateScenario" };
            TableUpdate RunClimateLookup = new TableUpdate("tblRunClimateScenarioLookup", this, RunClimateLookup_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblRunClimateScenarioLookup", RunClimateLookup);

            // The distribution-multiplier scenario table has its own type, and its lookup below
            // depends on it and on tblDisturbanceGroupScenario.
            TableUpdate RunDistMultScenario = new TableUpdate("tblRunDistMultScenario", this, null, null, UpdateType.tblRunDistMultScenario);
            AllUpdates.Add("tblRunDistMultScenario", RunDistMultScenario);

            string[] RunDistMultLookup_Prereqs = { "tblRunDistMultScenario", "tblDisturbanceGroupScenario" };
            TableUpdate RunDistMultLookup = new TableUpdate("tblRunDistMultScenarioLookup", this, RunDistMultLookup_Prereqs, null, UpdateType.tblRunDistMultScenarioLookup);
            AllUpdates.Add("tblRunDistMultScenarioLookup", RunDistMultLookup);

            TableUpdate RunDist = new TableUpdate("tblRunDisturbanceScenario", this, null, null, UpdateType.tblRunDisturbanceScenario);
            AllUpdates.Add("tblRunDisturbanceScenario", RunDist);

            string[] RunDistLookup_Prereqs = { "tblRunDisturbanceScenario", "tblDisturbanceGroupScenario", "tblDisturbanceType" };
            TableUpdate RunDistLookup = new TableUpdate("tblRunDisturbanceScenarioLookup", this, RunDistLookup_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblRunDisturbanceScenarioLookup", RunDistLookup);

            TableUpdate RunDMScenario = new TableUpdate("tblRunDMScenario", this);
            AllUpdates.Add("tblRunDMScenario", RunDMScenario);

            // tblRunDMScenarioLookup has four prerequisites, including tblSPU and
            // tblDisturbanceType, so it is among the later tables in any order the walk takes.
            string[] RunDMLookup_Prereqs = { "tblRunDMScenario", "tblSPUGroupDMScenario", "tblDisturbanceType", "tblSPU" };
            TableUpdate RunDMLookup = new TableUpdate("tblRunDMScenarioLookup", this, RunDMLookup_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblRunDMScenarioLookup", RunDMLookup);

            TableUpdate RunDOM = new TableUpdate("tblRunDOMTurnoverScenario", this);
            AllUpdates.Add("tblRunDOMTurnoverScenario", RunDOM);

            string[] RunDOMLookup_Prereqs = { "tblRunDOMTurnoverScenario", "tblEcoBoundary" };
            TableUpdate RunDOMLookup = new TableUpdate("tblRunDOMTurnoverScenarioLookup", this, RunDOMLookup_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblRunDOMTurnoverScenarioLookup", RunDOMLookup);

            TableUpdate RunGrowthMult = new TableUpdate("tblRunGrowthMultScenario", this, null, null, UpdateType.tblRunGrowthMultScenario);
            AllUpdates.Add("tblRunGrowthMultScenario", RunGrowthMult);

            string[] RunGrowthMultLookup_Prereqs = { "tblRunGrowthMultScenario", "tblGCGroup", "tblGC" };
            TableUpdate RunGrowthMultLookup = new TableUpdate("tblRunGrowthMultScenarioLookup", this, RunGrowthMultLookup_Prereqs, null, UpdateType.tblRunGrowthMultScenarioLookup);
            AllUpdates.Add("tblRunGrowthMultScenarioLookup", RunGrowthMultLookup);

            TableUpdate RunGrowth = new TableUpdate("tblRunGrowthScenario", this, null, null, UpdateType.tblRunGrowthScenario);
            AllUpdates.Add("tblRunGrowthScenario", RunGrowth);

            string[] RunGrowthLookup_Prereqs = { "tblRunGrowthScenario", "tblSPUGroupGrowthScenario", "tblSPU" };
            TableUpdate RunGrowthLookup = new TableUpdate("tblRunGrowthScenarioLookup", this, RunGrowthLookup_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblRunGrowthScenarioLookup", RunGrowthLookup);

            string[] RunGrowthTopStumpProp_Prereqs = { "tblRunGrowthScenario", "tblSPUGroupGrowthScenario" };
            // The top-stump proportion table has its own type and waits for the growth scenario
            // tables, like the growth lookup above.
            TableUpdate RunGrowthTopStumpProp = new TableUpdate("tblRunGrowthTopStumpProportion", this, RunGrowthTopStumpProp_Prereqs, null, UpdateType.tblRunGrowthTopStumpProportion);
            AllUpdates.Add("tblRunGrowthTopStumpProportion", RunGrowthTopStumpProp);

            // tblRunTable has the longest list of this kind, nine scenario tables; each one still
            // pending is handled in array order before tblRunTable.
            string[] RunTable_Prereqs = { "tblRunDisturbanceScenario", "tblRunGrowthScenario", "tblRunClimateScenario", "tblRunBiomassConversionScenario", "tblRunBiomassTurnoverScenario",
                                  "tblRunDOMTurnoverScenario", "tblRunDMScenario", "tblRunGrowthMultScenario", "tblRunDistMultScenario"};
            TableUpdate RunTable = new TableUpdate("tblRunTable", this, RunTable_Prereqs, null, UpdateType.tblRunTable);
            AllUpdates.Add("tblRunTable", RunTable);

            string[] RunTableDetails_Prereqs = { "tblRunTable" };
            TableUpdate RunTableDetails = new TableUpdate("tblRunTableDetails", this, RunTableDetails_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblRunTableDetails", RunTableDetails);

            // tblSimulation depends on tblStandInitialization, which has ten prerequisites of its
            // own, so reaching it from a cold start can trigger many DoUpdate calls in one
            // recursive descent.
            string[] Simulation_Prereqs = { "tblStandInitialization", "tblRunTable" };
            TableUpdate Simulation = new TableUpdate("tblSimulation", this, Simulation_Prereqs, null, UpdateType.tblSimulation);
            AllUpdates.Add("tblSimulation", Simulation);

            TableUpdate SlowAGBG = new TableUpdate("tblSlowAGtoBGTransferRate", this, null, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblSlowAGtoBGTransferRate", SlowAGBG);

            // Two exemptions on the same column, SpeciesTypeID 1 and 2, held in one array of
            // length 2.
            Exemption[] SpeciesTypeExemptions = new Exemption[2];
            SpeciesTypeExemptions[0] = new Exemption("SpeciesTypeID", "1");
            SpeciesTypeExemptions[1] = new Exemption("SpeciesTypeID", "2");
            TableUpdate SpeciesType = new TableUpdate("tblSpeciesType", this, null, SpeciesTypeExemptions, UpdateType.ExemptRowsSimpleCopy);
            AllUpdates.Add("tblSpeciesType", SpeciesType);

            // tblSPU needs tblAdminBoundary, tblEcoBoundary and tblMapSheet. It is a SimpleCopy in
            // this run, whereas NIR2007 uses tblSPUNoRemapping and Original uses
            // tblSPUWithRemapping.
            string[] SPU_Prereqs = { "tblAdminBoundary", "tblEcoBoundary", "tblMapSheet" };
            TableUpdate SPU = new TableUpdate("tblSPU", this, SPU_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblSPU", SPU);

            TableUpdate SPUGroup = new TableUpdate("tblSPUGroup", this);
            AllUpdates.Add("tblSPUGroup", SPUGroup);

            TableUpdate SPUGroupClimateScen = new TableUpdate("tblSPUGroupClimateScenario", this);
            AllUpdates.Add("tblSPUGroupClimateScenario", SPUGroupClimateScen);

            string[] SPUGroupDMScen_Prereqs = { "tblDisturbanceType", "tblSPUGroup" };
            TableUpdate SPUGroupDMScen = new TableUpdate("tblSPUGroupDMScenario", this, SPUGroupDMScen_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblSPUGroupDMScenario", SPUGroupDMScen);

            string[] SPUGroupGrowthScen_Prereqs = { "tblSPUGroup" };
            TableUpdate SPUGroupGrowthScen = new TableUpdate("tblSPUGroupGrowthScenario", this, SPUGroupGrowthScen_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblSPUGroupGrowthScenario", SPUGroupGrowthScen);

            string[] SPUGroupLookup_Prereqs = { "tblSPU", "tblSPUGroup" };
            TableUpdate SPUGroupLookup = new TableUpdate("tblSPUGroupLookup", this, SPUGroupLookup_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblSPUGroupLookup", SPUGroupLookup);

            string[] SPUGroupTRScen_Prereqs = { "tblSPUGroup" };
            TableUpdate SPUGroupTRScen = new TableUpdate("tblSPUGroupTRScenario", this, SPUGroupTRScen_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblSPUGroupTRScenario", SPUGroupTRScen);

            // This lookup waits for tblClassifierSets and tblTransitionRuleOptions and uses its
            // own update type.
            string[] SPUGroupTRScenLook_Prereqs = { "tblClassifierSets", "tblTransitionRuleOptions" };
            TableUpdate SPUGroupTRScenLook = new TableUpdate("tblSPUGroupTRScenarioLookup", this, SPUGroupTRScenLook_Prereqs, null, UpdateType.tblSPUGroupTRScenarioLookup);
            AllUpdates.Add("tblSPUGroupTRScenarioLookup", SPUGroupTRScenLook);

            TableUpdate StandInitDistScen = new TableUpdate("tblStandInitDistScenario", this, null, null, UpdateType.tblStandInitDistScenario);
            AllUpdates.Add("tblStandInitDistScenario", StandInitDistScen);

            string[] StandInitDistScenLook_Prereqs = { "tblStandInitDistScenario", "tblInventoryGroup", "tblDisturbanceType" };
            TableUpdate StandInitDistScenLook = new TableUpdate("tblStandInitDistScenarioLookup", this, StandInitDistScenLook_Prereqs, null, UpdateType.tblStandInitDistScenarioLookup);
            AllUpdates.Add("tblStandInitDistScenarioLookup", StandInitDistScenLook);

            TableUpdate StandInitHistGCScen = new TableUpdate("tblStandInitHistoricGCScenario", this, null, null, UpdateType.tblStandInitHistoricGCScenario);
            AllUpdates.Add("tblStandInitHistoricGCScenario", StandInitHistGCScen);

            string[] StandInitHistGCScenLook_Prereqs = { "tblStandInitHistoricGCScenario", "tblInventoryGroup", "tblGC" };
            // This run uses the tblStandInitHistoricGCLookup type; both other runs use
            // tblStandInitHistoricGCLookup2007 for the same table.
            TableUpdate StandInitHistGCScenLook = new TableUpdate("tblStandInitHistoricGCLookup", this, StandInitHistGCScenLook_Prereqs, null, UpdateType.tblStandInitHistoricGCLookup);
            AllUpdates.Add("tblStandInitHistoricGCLookup", StandInitHistGCScenLook);

            TableUpdate StandInitNonForestScen = new TableUpdate("tblStandInitNonForestScenario", this, null, null, UpdateType.tblStandInitNonForestScenario);
            AllUpdates.Add("tblStandInitNonForestScenario", StandInitNonForestScen);

            string[] StandInitNonForestScenLook_Prereqs = { "tblStandInitNonForestScenario", "tblInventoryGroup" };
            TableUpdate StandInitNonForestScenLook = new TableUpdate("tblStandInitNonForestLookup", this, StandInitNonForestScenLook_Prereqs, null, UpdateType.tblStandInitNonForestLookup);
            AllUpdates.Add("tblStandInitNonForestLookup", StandInitNonForestScenLook);

            string[] StandInitialization_Prereqs = { "tblRunGrowthScenario", "tblRunBiomassConversionScenario", "tblRunClimateScenario", "tblRunBiomassTurnoverScenario",
                "tblRunDOMTurnoverScenario", "tblRunDMScenario", "tblRunGrowthMultScenario", "tblStandInitDistScenario", "tblStandInitHistoricGCScenario", "tblStandInitNonForestScenario"};
            // tblStandInitialization lists ten scenario tables, seven of them shared with
            // tblRunTable's list, so whichever of the two is reached second finds most of its
            // prerequisites already done.
            TableUpdate StandInitialization = new TableUpdate("tblStandInitialization", this, StandInitialization_Prereqs, null, UpdateType.tblStandInitialization);
            AllUpdates.Add("tblStandInitialization", StandInitialization);

            string[] SVLAttributes = { "tblSPU", "tblClassifierSets" };
            // The array is named SVLAttributes and the entry SVLAttributes_; the array is the
            // prerequisite list, not a table.
            TableUpdate SVLAttributes_ = new TableUpdate("tblSVLAttributes", this, SVLAttributes, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblSVLAttributes", SVLAttributes_);

            string[] SVLSpecies = { "tblSVLAttributes", "tblSpeciesType" };
            // tblSVLBySpeciesType waits for tblSVLAttributes, and through it for tblSPU and
            // tblClassifierSets, as well as for tblSpeciesType.
            TableUpdate SVLSpeciesType = new TableUpdate("tblSVLBySpeciesType", this, SVLSpecies, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblSVLBySpeciesType", SVLSpeciesType);

            TableUpdate TransitionRule = new TableUpdate("tblTransitionRuleOptions", this, null, null, UpdateType.tblTransitionRuleOptions);
            AllUpdates.Add("tblTransitionRuleOptions", TransitionRule);

            string[] TransitionLook = { "tblTransitionRuleOptions", "tblClassifierSets" };
            TableUpdate TransitionRuleLook = new TableUpdate("tblTransitionRuleOptionsLookup", this, TransitionLook, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblTransitionRuleOptionsLookup", TransitionRuleLook);

            string[] TRBaseCase = { "tblSPUGroup", "tblDisturbanceType", "tblClassifierSets" };
            // tblTRBaseCase has its own type and waits for three tables, all of which other
            // entries list too.
            TableUpdate TRBaseCaseTable = new TableUpdate("tblTRBaseCase", this, TRBaseCase, null, UpdateType.tblTRBaseCase);
            AllUpdates.Add("tblTRBaseCase", TRBaseCaseTable);

            string[] YieldLookup_Prereqs = { "tblGCSpecies" };
            TableUpdate YieldLookup = new TableUpdate("tblYieldLookup", this, YieldLookup_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblYieldLookup", YieldLookup);
            #endregion
            // Count is read after every Add, so it covers all entries, including LeaveEmpty ones,
            // which also count toward progress.
            TotalTables = AllUpdates.Count;
            // Reset so that a second run on the same instance starts counting from zero.
            CurrentTable = 0;
            // Enumerates Values. RecurseThroughPrerequisites only calls DoUpdate and reads
            // IsUpdated and never adds or removes keys, so the Hashtable is not modified during
            // enumeration, which would throw.
            foreach (TableUpdate table in AllUpdates.Values)
            {
                // Tables already updated as another table's prerequisite are skipped here. This
                // stops a table from being updated and counted twice, as long as IsUpdated is true
                // once its DoUpdate has run.
                if (!table.IsUpdated)
                {
                    // Tables with a list go through the recursive method even when every
                    // prerequisite is done; its fast path then updates them at once.
                    if (table._Prerequisites != null)
                    {
                        RecurseThroughPrerequisites(table, AllUpdates);
                    }
                    else
                    {
                        // The same status, update and counting steps as in
                        // RecurseThroughPrerequisites, for tables without a list.
                        this.task = string.Format(StringUtilities.Global.StringUtilities.GetStringResource("PM_UpdateMessage"), table.TableName);
                        table.DoUpdate();
                        CurrentTable++;
                        Percentage_Completion = (int)((float)CurrentTable / (float)TotalTables * 100.0);
                    }
                }
            } //foreach table in tables to update

            // Cleared only on normal completion. An exception from any DoUpdate leaves the last
            // table's message in place and DestDB partly filled, while the backup file still holds
            // the old data.
            this.task = "";
        }

        /// <summary>
        /// Do not update the tables ties to speciestype 1 and 2 - leave them as they are in the template file.  If they
        /// were different though we might need to work out how to do that.
        /// </summary>
        public void RunNIR2007Updates()
         {
             // Compared with the July run, this one uses other update types for tblAgeClass,
             // tblAgeClassLookup, tblBioTotalStemWood, tblClassifiersOnOff, tblDisturbanceType,
             // tblDM, tblDMValuesLookup, tblDMAssociation, tblDOMParameters, tblRunTableDetails,
             // tblSlowAGtoBGTransferRate, tblSPU, tblSVLAttributes and
             // tblStandInitHistoricGCLookup. It also applies the backup flags and registers no
             // tblDisturbanceEventsTemplate.
             Mode = UpdateMode.NIR2007;
             // Must run before the walk. The settings are static, so the NIR2007 mode passed here
             // replaces whatever an earlier run left.
             TableUpdate.SetStaticMembers(this.LegacyFileName,Mode);
             // build a list of all tables that need to be updated
             Hashtable AllUpdates = new Hashtable();
             #region Add all the table updates in order cf access database diagram
             // Status while the entries are built; it is replaced by the first per-table message.
             this.task = "setting up updates";
             //Add tables that don't depend on any others
             TableUpdate AdminBoundary = new TableUpdate("tblAdminBoundary", this);
             AllUpdates.Add("tblAdminBoundary", AdminBoundary);

             TableUpdate AfforestationPreType = new TableUpdate("tblAfforestationPreType", this);
             AllUpdates.Add("tblAfforestationPreType", AfforestationPreType);

             Exemption[] AgeClassExemptions = new Exemption[1];
             AgeClassExemptions[0] = new Exemption("AgeClassID", "-1");
             // tblAgeClass keeps its AgeClassID -1 exemption but uses the tblAgeClassNoEndAges
             // type instead of ExemptRowsSimpleCopy.
             TableUpdate AgeClass = new TableUpdate("tblAgeClass", this, null, AgeClassExemptions, UpdateType.tblAgeClassNoEndAges);
             AllUpdates.Add("tblAgeClass", AgeClass);

             string[] AgeClassLookup_Prereqs = { "tblAgeClass" };
             // The lookup's type is paired with its parent's: tblAgeClassLookupNoEndAges, with
             // tblAgeClass still as its prerequisite.
             TableUpdate AgeClassLookup = new TableUpdate("tblAgeClassLookup", this, AgeClassLookup_Prereqs, null, UpdateType.tblAgeClassLookupNoEndAges);
             AllUpdates.Add("tblAgeClassLookup", AgeClassLookup);

             string[] BiomassToCarbon_Prereqs = { "tblRunBiomassConversionScenario" };
             TableUpdate BiomassToCarbon = new TableUpdate("tblBiomassToCarbon", this, BiomassToCarbon_Prereqs, null, UpdateType.SimpleCopy);
             AllUpdates.Add("tblBiomassToCarbon", BiomassToCarbon);

             string[] BioTotalStemWood_Prereqs = { "tblSPU", "tblSpeciesType", "tblRunBiomassConversionScenario" };
             // Uses the tblBioTotalStemwood type; the key and prerequisite names keep the
             // tblBioTotalStemWood spelling of the table.
             TableUpdate BioTotalStemWood = new TableUpdate("tblBioTotalStemWood", this, BioTotalStemWood_Prereqs, null, UpdateType.tblBioTotalStemwood);
             AllUpdates.Add("tblBioTotalStemWood", BioTotalStemWood);

             string[] ClassifierAggregate_Prereqs = { "tblClassifiers" };
             // As in the July run, the aggregate waits for tblClassifiers; only the Original run
             // drops this list.
             TableUpdate ClassifierAggregate = new TableUpdate("tblClassifierAggregate", this, ClassifierAggregate_Prereqs, null, UpdateType.tblClassifierAggregate);
             AllUpdates.Add("tblClassifierAggregate", ClassifierAggregate);     

             string[] ClassifierAggregateLookup_Prereqs = { "tblClassifierAggregate", "tblClassifiers", "tblClassifierValues" };
             TableUpdate ClassifierAggregateLookup = new TableUpdate("tblClassifierAggregateLookup", this, ClassifierAggregateLookup_Prereqs, null, UpdateType.SimpleCopy);
             AllUpdates.Add("tblClassifierAggregateLookup", ClassifierAggregateLookup);

             TableUpdate Classifiers = new TableUpdate("tblClassifiers", this);
             AllUpdates.Add("tblClassifiers", Classifiers);

             Exemption[] ClassifierSetsExemptions = new Exemption[1];
             ClassifierSetsExemptions[0] = new Exemption("ClassifierSetID", "-1");
             TableUpdate ClassifierSets = new TableUpdate("tblClassifierSets", this, null, ClassifierSetsExemptions, UpdateType.ExemptRowsSimpleCopy);
             AllUpdates.Add("tblClassifierSets", ClassifierSets);

             string[] ClassifierSetsValues_Prereqs = { "tblClassifierSets", "tblClassifiers", "tblClassifierValues" };
             TableUpdate ClassifierSetsValues = new TableUpdate("tblClassifierSetValues", this, ClassifierSetsValues_Prereqs, null, UpdateType.SimpleCopy);
             AllUpdates.Add("tblClassifierSetValues", ClassifierSetsValues);

             // With no prerequisite list here, tblClassifiersOnOff may be updated before
             // tblClassifiers, unlike in the July run.
             TableUpdate ClassifierOnOff = new TableUpdate("tblClassifiersOnOff", this, null, null, UpdateType.tblClassifiersOnOff);
             AllUpdates.Add("tblClassifiersOnOff", ClassifierOnOff);

             string[] ClassifierValues_Prereqs = { "tblClassifiers" };
             TableUpdate ClassifierValues = new TableUpdate("tblClassifierValues", this, ClassifierValues_Prereqs, null, UpdateType.SimpleCopy);
             AllUpdates.Add("tblClassifierValues", ClassifierValues);

             string[] Climate_Prereqs = { "tblSPUGroupClimateScenario" };
             TableUpdate Climate = new TableUpdate("tblClimate", this, Climate_Prereqs, null, UpdateType.SimpleCopy);
             AllUpdates.Add("tblClimate", Climate);

             string[] ClimateEffects_Prereqs = { "tblSPUGroupClimateScenario" };
             TableUpdate ClimateEffects = new TableUpdate("tblClimateEffects", this, ClimateEffects_Prereqs, null, UpdateType.SimpleCopy);
             AllUpdates.Add("tblClimateEffects", ClimateEffects);

             Exemption[] DisturbanceEventCriteriaExemptions = new Exemption[1];
             DisturbanceEventCriteriaExemptions[0] = new Exemption("CriteriaID", "-1");
             TableUpdate DisturbanceEventCriteria = new TableUpdate("tblDisturbanceEventCriteria", this, null, DisturbanceEventCriteriaExemptions, UpdateType.ExemptRowsSimpleCopy);
             AllUpdates.Add("tblDisturbanceEventCriteria", DisturbanceEventCriteria);

             Exemption[] DisturbanceEventCriteriaLookupExemptions = new Exemption[1];
             DisturbanceEventCriteriaLookupExemptions[0] = new Exemption("CriteriaID", "-1");
             string[] DisturbanceEventCriteriaLookup_Prereqs = { "tblDisturbanceEventCriteria" };
             TableUpdate DisturbanceEventCriteriaLookup = new TableUpdate("tblDisturbanceEventCriteriaLookup", this, DisturbanceEventCriteriaLookup_Prereqs, 
                 DisturbanceEventCriteriaLookupExemptions, UpdateType.ExemptRowsSimpleCopy);
             AllUpdates.Add("tblDisturbanceEventCriteriaLookup", DisturbanceEventCriteriaLookup);

             string[] DistEvents_Prereqs = { "tblDisturbanceGroupScenario", "tblDisturbanceEventCriteria", "tblTransitionRuleOptions" };
             TableUpdate DistEvents = new TableUpdate("tblDisturbanceEvents", this, DistEvents_Prereqs, null, UpdateType.SimpleCopy);
             AllUpdates.Add("tblDisturbanceEvents", DistEvents);

            string[] DisturbanceGroupScenario_Prereqs = { "tblDisturbanceType", "tblSPUGroup", "tblSPUGroupTRScenario" };
            TableUpdate DisturbanceGroupScenario = new TableUpdate("tblDisturbanceGroupScenario", this, DisturbanceGroupScenario_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblDisturbanceGroupScenario", DisturbanceGroupScenario);

            // tblDisturbanceType gets its own update type here. Many entries list it, so it is
            // normally updated early through recursion.
            TableUpdate DisturbanceType = new TableUpdate("tblDisturbanceType", this, null, null, UpdateType.tblDisturbanceType);
            AllUpdates.Add("tblDisturbanceType", DisturbanceType);

            TableUpdate DisturbanceTypeAggregate = new TableUpdate("tblDisturbanceTypeAggregate", this);
            AllUpdates.Add("tblDisturbanceTypeAggregate", DisturbanceTypeAggregate);

            string[] DisturbanceTypeAggregateLookup_Prereqs = { "tblDisturbanceTypeAggregate", "tblDisturbanceType" };
            TableUpdate DisturbanceTypeAggregateLookup = new TableUpdate("tblDisturbanceTypeAggregateLookup", this, DisturbanceTypeAggregateLookup_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblDisturbanceTypeAggregateLookup", DisturbanceTypeAggregateLookup);

            // tblDM switches to its own update type here and, on the next line, receives
            // BackUpDMValues.
            TableUpdate DM = new TableUpdate("tblDM", this, null, null, UpdateType.tblDM);
            DM.BackUpOldValues = this.BackUpDMValues; //only this update checks the value of backUpOldValuse - could generalise later;
            AllUpdates.Add("tblDM", DM);

            string[] DMLookup_Prereqs = { "tblDM" };
            TableUpdate DMLookup = new TableUpdate("tblDMValuesLookup", this, DMLookup_Prereqs, null, UpdateType.tblDMValuesLookup);
            // The lookup gets the same BackUpDMValues flag as tblDM, so the parent and lookup are
            // configured alike.
            DMLookup.BackUpOldValues = this.BackUpDMValues;
            AllUpdates.Add(DMLookup.TableName, DMLookup);

            string[] DMAssociation_Prereqs = { "tblDM", "tblSPUGroupDMScenario", "tblDisturbanceType" };
            // tblDMAssociation moves to its own type but gets no backup flag; it still waits for
            // tblDM, tblSPUGroupDMScenario and tblDisturbanceType.
            TableUpdate DMAssociation = new TableUpdate("tblDMAssociation", this, DMAssociation_Prereqs, null, UpdateType.tblDMAssociation);
            AllUpdates.Add(DMAssociation.TableName, DMAssociation);

            string[] DOMParameters_Prereqs = { "tblRunDOMTurnoverScenario" };
            TableUpdate DOMParameters = new TableUpdate("tblDOMParameters", this, DOMParameters_Prereqs, null, UpdateType.tblDOMParameters);
            // tblDOMParameters takes BackUpDOMValues as set by the constructor; tblPeat, which
            // shares its prerequisite, gets no flag.
            DOMParameters.BackUpOldValues = this.BackUpDOMValues;
            AllUpdates.Add("tblDOMParameters", DOMParameters);

            TableUpdate EcoBoundary = new TableUpdate("tblEcoBoundary", this);
            AllUpdates.Add("tblEcoBoundary", EcoBoundary);

            string[] GC_Prereqs = { "tblClassifierSets" };
            Exemption[] GCExemptions = new Exemption[1];
            GCExemptions[0] = new Exemption("GCID", "-1");
            TableUpdate GC = new TableUpdate("tblGC", this, GC_Prereqs, GCExemptions, UpdateType.ExemptRowsSimpleCopy);
            AllUpdates.Add("tblGC", GC);

            TableUpdate GroupGC = new TableUpdate("tblGCGroup", this, null, null, UpdateType.tblGCGroup);
            AllUpdates.Add("tblGCGroup", GroupGC);

            string[] GCGroupLookup_Prereqs = { "tblGCGroup", "tblGC" };
            TableUpdate GCGroupLookup = new TableUpdate("tblGCGroupLookup", this, GCGroupLookup_Prereqs, null, UpdateType.tblGCGroupLookup);
            AllUpdates.Add("tblGCGroupLookup", GCGroupLookup);

            string[] GC2Factors_Prereqs = { "tblSPUGroupGrowthScenario" };
            TableUpdate GC2Factors = new TableUpdate("tblGC2Factors", this, GC2Factors_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblGC2Factors", GC2Factors);

            string[] GCAssociation_Prereqs = { "tblGC", "tblClassifierSets", "tblSPUGroupGrowthScenario" };
            TableUpdate GCAssociation = new TableUpdate("tblGCAssociation", this, GCAssociation_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblGCAssociation", GCAssociation);

            TableUpdate GCBiomassEquations = new TableUpdate("tblGCBioMassEquations", this);
            AllUpdates.Add("tblGCBioMassEquations", GCBiomassEquations);

            TableUpdate GCFilters = new TableUpdate("tblGCFilters", this);
            AllUpdates.Add("tblGCFilters", GCFilters);

            string[] GCFilterValueLookup_Prereqs = { "tblGC", "tblGCFilters" };
            TableUpdate GCFilterValueLookup = new TableUpdate("tblGCFilterValueLookup", this, GCFilterValueLookup_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblGCFilterValueLookup", GCFilterValueLookup);

            string[] GCFilterValues_Prereqs = { "tblGCFilters" };
            TableUpdate GCFilterValues = new TableUpdate("tblGCFilterValues", this, GCFilterValues_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblGCFilterValues", GCFilterValues);

            string[] GCSpecies_Prereqs = { "tblGC", "tblSpeciesType", "tblMerchantability", "tblGCBioMassEquations" };
            TableUpdate GCSpecies = new TableUpdate("tblGCSpecies", this, GCSpecies_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblGCSpecies", GCSpecies);

            string[] GrowthMultiplier_Prereqs = { "tblDisturbanceGroupScenario", "tblSpeciesType" };
            TableUpdate GrowthMultiplier = new TableUpdate("tblGrowthMultiplier", this, GrowthMultiplier_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblGrowthMultiplier", GrowthMultiplier);

            string[] Inventory_Prereqs = { "tblSPU", "tblClassifierSets" };
            // tblInventory and its group tables use the same types and lists as in the July run.
            TableUpdate Inventory = new TableUpdate("tblInventory", this, Inventory_Prereqs, null, UpdateType.tblInventory);
            AllUpdates.Add("tblInventory", Inventory);

            TableUpdate InventoryGroup = new TableUpdate("tblInventoryGroup", this, null, null, UpdateType.tblInventoryGroup);
            AllUpdates.Add("tblInventoryGroup", InventoryGroup);

            string[] InventoryGroupLookup_Prereqs = { "tblInventoryGroup", "tblInventory" };
            TableUpdate InventoryGroupLookup = new TableUpdate("tblInventoryGroupLookup", this, InventoryGroupLookup_Prereqs, null, UpdateType.tblInventoryGroupLookup);
            AllUpdates.Add("tblInventoryGroupLookup", InventoryGroupLookup);

            Exemption[] MapSheetExemptions = new Exemption[1];
            MapSheetExemptions[0] = new Exemption("MapSheetID", "-1");
            TableUpdate MapSheet = new TableUpdate("tblMapSheet", this, null, MapSheetExemptions, UpdateType.ExemptRowsSimpleCopy);
            AllUpdates.Add("tblMapSheet", MapSheet);

            Exemption[] MerchantabilityExemptions = new Exemption[1];
            MerchantabilityExemptions[0] = new Exemption("MerchantabilityID", "-9");
            TableUpdate Merch = new TableUpdate("tblMerchantability", this, null, MerchantabilityExemptions, UpdateType.ExemptRowsSimpleCopy);
            AllUpdates.Add("tblMerchantability", Merch);

            string[] Peat_Prereqs = { "tblRunDOMTurnoverScenario" };
            TableUpdate Peat = new TableUpdate("tblPeat", this, Peat_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblPeat", Peat);

            TableUpdate ProjectStatus = new TableUpdate("tblProjectStatus", this);
            AllUpdates.Add("tblProjectStatus", ProjectStatus);

            TableUpdate Query = new TableUpdate("tblQuery", this);
            AllUpdates.Add("tblQuery", Query);

            TableUpdate RandomSeed = new TableUpdate("tblRandomSeed", this);
            AllUpdates.Add("tblRandomSeed", RandomSeed);

            TableUpdate RunBiomassConversion = new TableUpdate("tblRunBiomassConversionScenario", this);
            AllUpdates.Add("tblRunBiomassConversionScenario", RunBiomassConversion);

            TableUpdate RunBiomassTurnover = new TableUpdate("tblRunBiomassTurnoverScenario", this);
            AllUpdates.Add("tblRunBiomassTurnoverScenario", RunBiomassTurnover);

            string[] RunBiomassTurnoverLookup_Prereqs = { "tblRunBiomassTurnoverScenario" };
            TableUpdate RunBiomassTurnoverLookup = new TableUpdate("tblRunBiomassTurnoverScenarioLookup", this, RunBiomassTurnoverLookup_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblRunBiomassTurnoverScenarioLookup", RunBiomassTurnoverLookup);

            TableUpdate RunClimate = new TableUpdate("tblRunClimateScenario", this);
            AllUpdates.Add("tblRunClimateScenario", RunClimate);

            string[] RunClimateLookup_Prereqs = { "tblRunClimateScenario", "tblSPU", "tblSPUGroupClimateScenario" };
            TableUpdate RunClimateLookup = new TableUpdate("tblRunClimateScenarioLookup", this, RunClimateLookup_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblRunClimateScenarioLookup", RunClimateLookup);

            TableUpdate RunDistMultScenario = new TableUpdate("tblRunDistMultScenario", this, null, null, UpdateType.tblRunDistMultScenario);
            AllUpdates.Add("tblRunDistMultScenario", RunDistMultScenario);

            string[] RunDistMultLookup_Prereqs = { "tblRunDistMultScenario", "tblDisturbanceGroupScenario" };
            TableUpdate RunDistMultLookup = new TableUpdate("tblRunDistMultScenarioLookup", this, RunDistMultLookup_Prereqs, null, UpdateType.tblRunDistMultScenarioLookup);
            AllUpdates.Add("tblRunDistMultScenarioLookup", RunDistMultLookup);

            TableUpdate RunDist = new TableUpdate("tblRunDisturbanceScenario", this, null, null, UpdateType.tblRunDisturbanceScenario);
            AllUpdates.Add("tblRunDisturbanceScenario", RunDist);

            string[] RunDistLookup_Prereqs = { "tblRunDisturbanceScenario", "tblDisturbanceGroupScenario", "tblDisturbanceType" };
            TableUpdate RunDistLookup = new TableUpdate("tblRunDisturbanceScenarioLookup", this, RunDistLookup_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblRunDisturbanceScenarioLookup", RunDistLookup);

            TableUpdate RunDMScenario = new TableUpdate("tblRunDMScenario", this);
            AllUpdates.Add("tblRunDMScenario", RunDMScenario);

            string[] RunDMLookup_Prereqs = { "tblRunDMScenario", "tblSPUGroupDMScenario", "tblDisturbanceType", "tblSPU" };
            TableUpdate RunDMLookup = new TableUpdate("tblRunDMScenarioLookup", this, RunDMLookup_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblRunDMScenarioLookup", RunDMLookup);

            TableUpdate RunDOM = new TableUpdate("tblRunDOMTurnoverScenario", this);
            AllUpdates.Add("tblRunDOMTurnoverScenario", RunDOM);

            string[] RunDOMLookup_Prereqs = { "tblRunDOMTurnoverScenario", "tblEcoBoundary" };
            TableUpdate RunDOMLookup = new TableUpdate("tblRunDOMTurnoverScenarioLookup", this, RunDOMLookup_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblRunDOMTurnoverScenarioLookup", RunDOMLookup);

            TableUpdate RunGrowthMult = new TableUpdate("tblRunGrowthMultScenario", this, null, null, UpdateType.tblRunGrowthMultScenario);
            AllUpdates.Add("tblRunGrowthMultScenario", RunGrowthMult);

            string[] RunGrowthMultLookup_Prereqs = { "tblRunGrowthMultScenario", "tblGCGroup", "tblGC" };
            TableUpdate RunGrowthMultLookup = new TableUpdate("tblRunGrowthMultScenarioLookup", this, RunGrowthMultLookup_Prereqs, null, UpdateType.tblRunGrowthMultScenarioLookup);
            AllUpdates.Add("tblRunGrowthMultScenarioLookup", RunGrowthMultLookup);

            TableUpdate RunGrowth = new TableUpdate("tblRunGrowthScenario", this, null, null, UpdateType.tblRunGrowthScenario);
            AllUpdates.Add("tblRunGrowthScenario", RunGrowth);

            string[] RunGrowthLookup_Prereqs = { "tblRunGrowthScenario", "tblSPUGroupGrowthScenario", "tblSPU" };
            TableUpdate RunGrowthLookup = new TableUpdate("tblRunGrowthScenarioLookup", this, RunGrowthLookup_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblRunGrowthScenarioLookup", RunGrowthLookup);

            string[] RunGrowthTopStumpProp_Prereqs = { "tblRunGrowthScenario", "tblSPUGroupGrowthScenario" };
            TableUpdate RunGrowthTopStumpProp = new TableUpdate("tblRunGrowthTopStumpProportion", this, RunGrowthTopStumpProp_Prereqs, null, UpdateType.tblRunGrowthTopStumpProportion);
            AllUpdates.Add("tblRunGrowthTopStumpProportion", RunGrowthTopStumpProp);

            string[] RunTable_Prereqs = { "tblRunDisturbanceScenario", "tblRunGrowthScenario", "tblRunClimateScenario", "tblRunBiomassConversionScenario", "tblRunBiomassTurnoverScenario",
                                  "tblRunDOMTurnoverScenario", "tblRunDMScenario", "tblRunGrowthMultScenario", "tblRunDistMultScenario"};
            TableUpdate RunTable = new TableUpdate("tblRunTable", this, RunTable_Prereqs, null, UpdateType.tblRunTable);
            AllUpdates.Add("tblRunTable", RunTable);

            string[] RunTableDetails_Prereqs = { "tblRunTable" };
            // tblRunTableDetails has its own type here and still comes after tblRunTable; the
            // Original run keeps the type but drops the prerequisite.
            TableUpdate RunTableDetails = new TableUpdate("tblRunTableDetails", this, RunTableDetails_Prereqs, null, UpdateType.tblRunTableDetails);
            AllUpdates.Add("tblRunTableDetails", RunTableDetails);

            string[] Simulation_Prereqs = { "tblStandInitialization", "tblRunTable" };
            TableUpdate Simulation = new TableUpdate("tblSimulation", this, Simulation_Prereqs, null, UpdateType.tblSimulation);
            AllUpdates.Add("tblSimulation", Simulation);

            // tblSlowAGtoBGTransferRate moves from SimpleCopy to its own type and still has no
            // prerequisites.
            TableUpdate SlowAGBG = new TableUpdate("tblSlowAGtoBGTransferRate", this, null, null, UpdateType.tblSlowAGtoBGTransferRate);
            AllUpdates.Add("tblSlowAGtoBGTransferRate", SlowAGBG);

            Exemption[] SpeciesTypeExemptions = new Exemption[2];
            SpeciesTypeExemptions[0] = new Exemption("SpeciesTypeID", "1");
            SpeciesTypeExemptions[1] = new Exemption("SpeciesTypeID", "2");
            TableUpdate SpeciesType = new TableUpdate("tblSpeciesType", this, null, SpeciesTypeExemptions, UpdateType.ExemptRowsSimpleCopy);
            AllUpdates.Add("tblSpeciesType", SpeciesType);

            string[] SPU_Prereqs = { "tblAdminBoundary", "tblEcoBoundary", "tblMapSheet" };
            // tblSPUNoRemapping keeps the same three prerequisites as the July entry; only the
            // update type changes.
            TableUpdate SPU = new TableUpdate("tblSPU", this, SPU_Prereqs, null, UpdateType.tblSPUNoRemapping);
            AllUpdates.Add("tblSPU", SPU);

            TableUpdate SPUGroup = new TableUpdate("tblSPUGroup", this);
            AllUpdates.Add("tblSPUGroup", SPUGroup);

            TableUpdate SPUGroupClimateScen = new TableUpdate("tblSPUGroupClimateScenario", this);
            AllUpdates.Add("tblSPUGroupClimateScenario", SPUGroupClimateScen);

            string[] SPUGroupDMScen_Prereqs = { "tblDisturbanceType", "tblSPUGroup" };
            TableUpdate SPUGroupDMScen = new TableUpdate("tblSPUGroupDMScenario", this, SPUGroupDMScen_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblSPUGroupDMScenario", SPUGroupDMScen);

            string[] SPUGroupGrowthScen_Prereqs = { "tblSPUGroup" };
            TableUpdate SPUGroupGrowthScen = new TableUpdate("tblSPUGroupGrowthScenario", this, SPUGroupGrowthScen_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblSPUGroupGrowthScenario", SPUGroupGrowthScen);

            string[] SPUGroupLookup_Prereqs = { "tblSPU", "tblSPUGroup" };
            TableUpdate SPUGroupLookup = new TableUpdate("tblSPUGroupLookup", this, SPUGroupLookup_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblSPUGroupLookup", SPUGroupLookup);

            string[] SPUGroupTRScen_Prereqs = { "tblSPUGroup" };
            TableUpdate SPUGroupTRScen = new TableUpdate("tblSPUGroupTRScenario", this, SPUGroupTRScen_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblSPUGroupTRScenario", SPUGroupTRScen);

             string[] SPUGroupTRScenLook_Prereqs = {"tblClassifierSets", "tblTransitionRuleOptions"};
             TableUpdate SPUGroupTRScenLook = new TableUpdate("tblSPUGroupTRScenarioLookup", this, SPUGroupTRScenLook_Prereqs, null, UpdateType.tblSPUGroupTRScenarioLookup);
             AllUpdates.Add("tblSPUGroupTRScenarioLookup", SPUGroupTRScenLook);

            TableUpdate StandInitDistScen = new TableUpdate("tblStandInitDistScenario", this, null, null, UpdateType.tblStandInitDistScenario);
            AllUpdates.Add("tblStandInitDistScenario", StandInitDistScen);

            string[] StandInitDistScenLook_Prereqs = { "tblStandInitDistScenario", "tblInventoryGroup", "tblDisturbanceType" };
            TableUpdate StandInitDistScenLook = new TableUpdate("tblStandInitDistScenarioLookup", this, StandInitDistScenLook_Prereqs, null, UpdateType.tblStandInitDistScenarioLookup);
            AllUpdates.Add("tblStandInitDistScenarioLookup", StandInitDistScenLook);

            TableUpdate StandInitHistGCScen = new TableUpdate("tblStandInitHistoricGCScenario", this, null, null, UpdateType.tblStandInitHistoricGCScenario);
            AllUpdates.Add("tblStandInitHistoricGCScenario", StandInitHistGCScen);

             string[] StandInitHistGCScenLook_Prereqs = {"tblStandInitHistoricGCScenario", "tblInventoryGroup", "tblGC"};
             // This run and the Original run share the tblStandInitHistoricGCLookup2007 type for
             // this table.
             TableUpdate StandInitHistGCScenLook = new TableUpdate("tblStandInitHistoricGCLookup", this, StandInitHistGCScenLook_Prereqs, null, UpdateType.tblStandInitHistoricGCLookup2007);
             AllUpdates.Add("tblStandInitHistoricGCLookup", StandInitHistGCScenLook);

            TableUpdate StandInitNonForestScen = new TableUpdate("tblStandInitNonForestScenario", this, null, null, UpdateType.tblStandInitNonForestScenario);
            AllUpdates.Add("tblStandInitNonForestScenario", StandInitNonForestScen);

            string[] StandInitNonForestScenLook_Prereqs = { "tblStandInitNonForestScenario", "tblInventoryGroup" };
            TableUpdate StandInitNonForestScenLook = new TableUpdate("tblStandInitNonForestLookup", this, StandInitNonForestScenLook_Prereqs, null, UpdateType.tblStandInitNonForestLookup);
            AllUpdates.Add("tblStandInitNonForestLookup", StandInitNonForestScenLook);

            string[] StandInitialization_Prereqs = { "tblRunGrowthScenario", "tblRunBiomassConversionScenario", "tblRunClimateScenario", "tblRunBiomassTurnoverScenario",
                "tblRunDOMTurnoverScenario", "tblRunDMScenario", "tblRunGrowthMultScenario", "tblStandInitDistScenario", "tblStandInitHistoricGCScenario", "tblStandInitNonForestScenario"};
            TableUpdate StandInitialization = new TableUpdate("tblStandInitialization", this, StandInitialization_Prereqs, null, UpdateType.tblStandInitialization);
            AllUpdates.Add("tblStandInitialization", StandInitialization);

            string[] SVLAttributes = {"tblSPU", "tblClassifierSets"};
            // tblSVLAttributes gets its own type while tblSVLBySpeciesType below stays a
            // SimpleCopy.
            TableUpdate SVLAttributes_ = new TableUpdate("tblSVLAttributes", this, SVLAttributes, null, UpdateType.tblSVLAttributes);
            AllUpdates.Add("tblSVLAttributes", SVLAttributes_);

            string[] SVLSpecies = { "tblSVLAttributes", "tblSpeciesType" };
            TableUpdate SVLSpeciesType = new TableUpdate("tblSVLBySpeciesType", this, SVLSpecies, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblSVLBySpeciesType", SVLSpeciesType);

            TableUpdate TransitionRule = new TableUpdate("tblTransitionRuleOptions", this, null, null, UpdateType.tblTransitionRuleOptions);
            AllUpdates.Add("tblTransitionRuleOptions", TransitionRule);

             string[] TransitionLook = {"tblTransitionRuleOptions", "tblClassifierSets"};
             TableUpdate TransitionRuleLook = new TableUpdate("tblTransitionRuleOptionsLookup", this, TransitionLook, null, UpdateType.SimpleCopy);
             AllUpdates.Add("tblTransitionRuleOptionsLookup", TransitionRuleLook);

             string[] TRBaseCase = {"tblSPUGroup", "tblDisturbanceType", "tblClassifierSets"};
             TableUpdate TRBaseCaseTable = new TableUpdate("tblTRBaseCase", this, TRBaseCase, null, UpdateType.tblTRBaseCase);
             AllUpdates.Add("tblTRBaseCase", TRBaseCaseTable);

             string[] YieldLookup_Prereqs = { "tblGCSpecies" };
             TableUpdate YieldLookup = new TableUpdate("tblYieldLookup", this, YieldLookup_Prereqs, null, UpdateType.SimpleCopy);
             AllUpdates.Add("tblYieldLookup", YieldLookup);

            #endregion
            // From here on the walk is the same as in the July run; only the entries registered
            // above differ.
            TotalTables = AllUpdates.Count;
            CurrentTable = 0;
            foreach (TableUpdate table in AllUpdates.Values)
            {
                if (!table.IsUpdated)
                {
                    // A list that is present but empty still goes through the recursive method,
                    // which updates the table at once because its flag stays true.
                    if (table._Prerequisites != null)
                        RecurseThroughPrerequisites(table, AllUpdates);
                    else
                    {
                        this.task = string.Format(StringUtilities.Global.StringUtilities.GetStringResource("PM_UpdateMessage"), table.TableName);
                        table.DoUpdate();
                        CurrentTable++;
                        Percentage_Completion = (int)((float)CurrentTable / (float)TotalTables * 100.0);
                    }
                }
            } //foreach table in tables to update
            // Cleared only when every table has been handled without an exception.
            this.task = "";
        }

        /// <summary>
        /// Runs the update for the Original input databases.
        /// </summary>
        public void RunUpdates()
        {
            // Compared with NIR2007, this run uses tblSPUWithRemapping for tblSPU and LeaveEmpty
            // for tblDisturbanceTypeAggregate, its lookup and tblRandomSeed. It gives
            // tblClassifierAggregate and tblRunTableDetails no prerequisites and is the only run
            // that registers tblVersion.
            Mode = UpdateMode.Original;
            // The Original mode and backup path are stored statically for TableUpdate before any
            // entry is created or run.
            TableUpdate.SetStaticMembers(this.LegacyFileName, Mode);
            
            // build a list of all tables that need to be updated
            Hashtable AllUpdates = new Hashtable();
            #region Add all the table updates in order cf access database diagram
            // Status while the entries are built; it is replaced by the first per-table message.
            this.task = "setting up updates";
            //Add tables that don't depend on any others
            TableUpdate AdminBoundary = new TableUpdate("tblAdminBoundary", this);
            AllUpdates.Add("tblAdminBoundary", AdminBoundary);
            TableUpdate AfforestationPreType = new TableUpdate("tblAfforestationPreType", this);
            AllUpdates.Add("tblAfforestationPreType", AfforestationPreType);

            Exemption[] AgeClassExemptions = new Exemption[1];
            AgeClassExemptions[0] = new Exemption("AgeClassID", "-1");
            // The age-class pair uses the same NoEndAges types as the NIR2007 run.
            TableUpdate AgeClass = new TableUpdate("tblAgeClass", this, null, AgeClassExemptions, UpdateType.tblAgeClassNoEndAges);
            AllUpdates.Add("tblAgeClass", AgeClass);

            string[] AgeClassLookup_Prereqs = { "tblAgeClass" };
            TableUpdate AgeClassLookup = new TableUpdate("tblAgeClassLookup", this, AgeClassLookup_Prereqs, null, UpdateType.tblAgeClassLookupNoEndAges);
            AllUpdates.Add("tblAgeClassLookup", AgeClassLookup);

            string[] BiomassToCarbon_Prereqs = { "tblRunBiomassConversionScenario" };
            TableUpdate BiomassToCarbon = new TableUpdate("tblBiomassToCarbon", this, BiomassToCarbon_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblBiomassToCarbon", BiomassToCarbon);

            string[] BioTotalStemWood_Prereqs = { "tblSPU", "tblSpeciesType", "tblRunBiomassConversionScenario" };
            TableUpdate BioTotalStemWood = new TableUpdate("tblBioTotalStemWood", this, BioTotalStemWood_Prereqs, null, UpdateType.tblBioTotalStemwood);
            AllUpdates.Add("tblBioTotalStemWood", BioTotalStemWood);

            // With no prerequisite list, tblClassifierAggregate can run before tblClassifiers in
            // this run; tblClassifierAggregateLookup still lists both.
            TableUpdate ClassifierAggregate = new TableUpdate("tblClassifierAggregate", this, null, null, UpdateType.tblClassifierAggregate);
            AllUpdates.Add("tblClassifierAggregate", ClassifierAggregate);

            string[] ClassifierAggregateLookup_Prereqs = { "tblClassifierAggregate", "tblClassifiers", "tblClassifierValues" };
            TableUpdate ClassifierAggregateLookup = new TableUpdate("tblClassifierAggregateLookup", this, ClassifierAggregateLookup_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblClassifierAggregateLookup", ClassifierAggregateLookup);

            TableUpdate Classifiers = new TableUpdate("tblClassifiers", this);
            AllUpdates.Add("tblClassifiers", Classifiers);

            Exemption[] ClassifierSetsExemptions = new Exemption[1];
            ClassifierSetsExemptions[0] = new Exemption("ClassifierSetID", "-1");
            TableUpdate ClassifierSets = new TableUpdate("tblClassifierSets", this, null, ClassifierSetsExemptions, UpdateType.ExemptRowsSimpleCopy);
            AllUpdates.Add("tblClassifierSets", ClassifierSets);

            string[] ClassifierSetsValues_Prereqs = { "tblClassifierSets", "tblClassifiers", "tblClassifierValues" };
            TableUpdate ClassifierSetsValues = new TableUpdate("tblClassifierSetValues", this, ClassifierSetsValues_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblClassifierSetValues", ClassifierSetsValues);

            TableUpdate ClassifierOnOff = new TableUpdate("tblClassifiersOnOff", this, null, null, UpdateType.tblClassifiersOnOff);
            AllUpdates.Add("tblClassifiersOnOff", ClassifierOnOff);

            string[] ClassifierValues_Prereqs = { "tblClassifiers" };
            TableUpdate ClassifierValues = new TableUpdate("tblClassifierValues", this, ClassifierValues_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblClassifierValues", ClassifierValues);

            string[] Climate_Prereqs = { "tblSPUGroupClimateScenario" };
            TableUpdate Climate = new TableUpdate("tblClimate", this, Climate_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblClimate", Climate);

            string[] ClimateEffects_Prereqs = { "tblSPUGroupClimateScenario" };
            TableUpdate ClimateEffects = new TableUpdate("tblClimateEffects", this, ClimateEffects_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblClimateEffects", ClimateEffects);

            Exemption[] DisturbanceEventCriteriaExemptions = new Exemption[1];
            DisturbanceEventCriteriaExemptions[0] = new Exemption("CriteriaID", "-1");
            TableUpdate DisturbanceEventCriteria = new TableUpdate("tblDisturbanceEventCriteria", this, null, DisturbanceEventCriteriaExemptions, UpdateType.ExemptRowsSimpleCopy);
            AllUpdates.Add("tblDisturbanceEventCriteria", DisturbanceEventCriteria);

            Exemption[] DisturbanceEventCriteriaLookupExemptions = new Exemption[1];
            DisturbanceEventCriteriaLookupExemptions[0] = new Exemption("CriteriaID", "-1");
            string[] DisturbanceEventCriteriaLookup_Prereqs = { "tblDisturbanceEventCriteria" };
            TableUpdate DisturbanceEventCriteriaLookup = new TableUpdate("tblDisturbanceEventCriteriaLookup", this, DisturbanceEventCriteriaLookup_Prereqs, 
                DisturbanceEventCriteriaLookupExemptions, UpdateType.ExemptRowsSimpleCopy);
            AllUpdates.Add("tblDisturbanceEventCriteriaLookup", DisturbanceEventCriteriaLookup);

            string[] DistEvents_Prereqs = { "tblDisturbanceGroupScenario", "tblDisturbanceEventCriteria", "tblTransitionRuleOptions" };
            TableUpdate DistEvents = new TableUpdate("tblDisturbanceEvents", this, DistEvents_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblDisturbanceEvents", DistEvents);

            string[] DisturbanceGroupScenario_Prereqs = { "tblDisturbanceType", "tblSPUGroup", "tblSPUGroupTRScenario" };
            TableUpdate DisturbanceGroupScenario = new TableUpdate("tblDisturbanceGroupScenario", this, DisturbanceGroupScenario_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblDisturbanceGroupScenario", DisturbanceGroupScenario);

            TableUpdate DisturbanceType = new TableUpdate("tblDisturbanceType", this, null, null, UpdateType.tblDisturbanceType);
            AllUpdates.Add("tblDisturbanceType", DisturbanceType);

            // tblDisturbanceTypeAggregate is registered with LeaveEmpty, and
            // tblDisturbanceTypeAggregateLookup below with LeaveEmpty as well.
            TableUpdate DisturbanceTypeAggregate = new TableUpdate("tblDisturbanceTypeAggregate", this, null, null, UpdateType.LeaveEmpty);
            AllUpdates.Add("tblDisturbanceTypeAggregate", DisturbanceTypeAggregate);

            string[] DisturbanceTypeAggregateLookup_Prereqs = { "tblDisturbanceTypeAggregate", "tblDisturbanceType" };
            // The lookup keeps its prerequisite list even though it is LeaveEmpty, so
            // tblDisturbanceTypeAggregate and tblDisturbanceType are still handled before it.
            TableUpdate DisturbanceTypeAggregateLookup = new TableUpdate("tblDisturbanceTypeAggregateLookup", this, DisturbanceTypeAggregateLookup_Prereqs, null, UpdateType.LeaveEmpty);
            AllUpdates.Add("tblDisturbanceTypeAggregateLookup", DisturbanceTypeAggregateLookup);

            // As in NIR2007, tblDM uses its own type and takes BackUpDMValues.
            TableUpdate DM = new TableUpdate("tblDM", this, null, null, UpdateType.tblDM);
            DM.BackUpOldValues = this.BackUpDMValues; //only this update checks the value of backUpOldValuse - could generalise later;
            AllUpdates.Add("tblDM", DM);

            string[] DMLookup_Prereqs = { "tblDM" };
            TableUpdate DMLookup = new TableUpdate("tblDMValuesLookup", this, DMLookup_Prereqs, null, UpdateType.tblDMValuesLookup);
            DMLookup.BackUpOldValues = this.BackUpDMValues;
            AllUpdates.Add(DMLookup.TableName, DMLookup);

            string[] DMAssociation_Prereqs = { "tblDM", "tblSPUGroupDMScenario", "tblDisturbanceType" };
            TableUpdate DMAssociation = new TableUpdate("tblDMAssociation", this, DMAssociation_Prereqs, null, UpdateType.tblDMAssociation);
            AllUpdates.Add(DMAssociation.TableName, DMAssociation);

            string[] DOMParameters_Prereqs = { "tblRunDOMTurnoverScenario" };
            TableUpdate DOMParameters = new TableUpdate("tblDOMParameters", this, DOMParameters_Prereqs, null, UpdateType.tblDOMParameters);
            // tblDOMParameters takes BackUpDOMValues in this run as well.
            DOMParameters.BackUpOldValues = this.BackUpDOMValues;
            AllUpdates.Add("tblDOMParameters", DOMParameters);

            TableUpdate EcoBoundary = new TableUpdate("tblEcoBoundary", this);
            AllUpdates.Add("tblEcoBoundary", EcoBoundary);

            string[] GC_Prereqs = {"tblClassifierSets"};
            Exemption[] GCExemptions = new Exemption[1];
            GCExemptions[0] = new Exemption("GCID", "-1");
            TableUpdate GC = new TableUpdate("tblGC", this, GC_Prereqs, GCExemptions, UpdateType.ExemptRowsSimpleCopy);
            AllUpdates.Add("tblGC", GC);

            TableUpdate GroupGC = new TableUpdate("tblGCGroup", this, null, null, UpdateType.tblGCGroup);
            AllUpdates.Add("tblGCGroup", GroupGC);

            string[] GCGroupLookup_Prereqs = {"tblGCGroup", "tblGC"};
            TableUpdate GCGroupLookup = new TableUpdate("tblGCGroupLookup", this, GCGroupLookup_Prereqs, null, UpdateType.tblGCGroupLookup);
            AllUpdates.Add("tblGCGroupLookup", GCGroupLookup);

            string[] GC2Factors_Prereqs = { "tblSPUGroupGrowthScenario" };
            TableUpdate GC2Factors = new TableUpdate("tblGC2Factors", this, GC2Factors_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblGC2Factors", GC2Factors);

            string[] GCAssociation_Prereqs = { "tblGC", "tblClassifierSets", "tblSPUGroupGrowthScenario" };
            TableUpdate GCAssociation = new TableUpdate("tblGCAssociation", this, GCAssociation_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblGCAssociation", GCAssociation);

            TableUpdate GCBiomassEquations = new TableUpdate("tblGCBioMassEquations", this);
            AllUpdates.Add("tblGCBioMassEquations", GCBiomassEquations);

            TableUpdate GCFilters = new TableUpdate("tblGCFilters", this);
            AllUpdates.Add("tblGCFilters", GCFilters);

            string[] GCFilterValueLookup_Prereqs = { "tblGC", "tblGCFilters" };
            TableUpdate GCFilterValueLookup = new TableUpdate("tblGCFilterValueLookup", this, GCFilterValueLookup_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblGCFilterValueLookup", GCFilterValueLookup);

            string[] GCFilterValues_Prereqs = { "tblGCFilters" };
            TableUpdate GCFilterValues = new TableUpdate("tblGCFilterValues", this, GCFilterValues_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblGCFilterValues", GCFilterValues);

            string[] GCSpecies_Prereqs = { "tblGC", "tblSpeciesType", "tblMerchantability", "tblGCBioMassEquations" };
            TableUpdate GCSpecies = new TableUpdate("tblGCSpecies", this, GCSpecies_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblGCSpecies", GCSpecies);

            string[] GrowthMultiplier_Prereqs = { "tblDisturbanceGroupScenario", "tblSpeciesType" };
            TableUpdate GrowthMultiplier = new TableUpdate("tblGrowthMultiplier", this, GrowthMultiplier_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblGrowthMultiplier", GrowthMultiplier);

            string[] Inventory_Prereqs = { "tblSPU", "tblClassifierSets" };
            TableUpdate Inventory = new TableUpdate("tblInventory", this, Inventory_Prereqs, null, UpdateType.tblInventory);
            AllUpdates.Add("tblInventory", Inventory);

            TableUpdate InventoryGroup = new TableUpdate("tblInventoryGroup", this, null, null, UpdateType.tblInventoryGroup);
            AllUpdates.Add("tblInventoryGroup", InventoryGroup);

            string[] InventoryGroupLookup_Prereqs = {"tblInventoryGroup", "tblInventory"};
            TableUpdate InventoryGroupLookup = new TableUpdate("tblInventoryGroupLookup", this, InventoryGroupLookup_Prereqs, null, UpdateType.tblInventoryGroupLookup);
            AllUpdates.Add("tblInventoryGroupLookup", InventoryGroupLookup);

            Exemption[] MapSheetExemptions = new Exemption[1];
            MapSheetExemptions[0] = new Exemption("MapSheetID", "-1");
            TableUpdate MapSheet = new TableUpdate("tblMapSheet", this, null, MapSheetExemptions, UpdateType.ExemptRowsSimpleCopy);
            AllUpdates.Add("tblMapSheet", MapSheet);

            Exemption[] MerchantabilityExemptions = new Exemption[1];
            MerchantabilityExemptions[0] = new Exemption("MerchantabilityID", "-9");
            TableUpdate Merch = new TableUpdate("tblMerchantability", this, null, MerchantabilityExemptions, UpdateType.ExemptRowsSimpleCopy);
            AllUpdates.Add("tblMerchantability", Merch);

            string[] Peat_Prereqs = { "tblRunDOMTurnoverScenario" };
            TableUpdate Peat = new TableUpdate("tblPeat", this, Peat_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblPeat", Peat);

            TableUpdate ProjectStatus = new TableUpdate("tblProjectStatus", this);
            AllUpdates.Add("tblProjectStatus", ProjectStatus);

            TableUpdate Query = new TableUpdate("tblQuery", this);
            AllUpdates.Add("tblQuery", Query);
            
            // tblRandomSeed is LeaveEmpty here, while the other two runs build it with the
            // two-argument constructor.
            TableUpdate RandomSeed = new TableUpdate("tblRandomSeed", this, null, null, UpdateType.LeaveEmpty);
            AllUpdates.Add("tblRandomSeed", RandomSeed);

            TableUpdate RunBiomassConversion = new TableUpdate("tblRunBiomassConversionScenario", this);
            AllUpdates.Add("tblRunBiomassConversionScenario", RunBiomassConversion);

            TableUpdate RunBiomassTurnover = new TableUpdate("tblRunBiomassTurnoverScenario", this);
            AllUpdates.Add("tblRunBiomassTurnoverScenario", RunBiomassTurnover);

            string[] RunBiomassTurnoverLookup_Prereqs = { "tblRunBiomassTurnoverScenario" };
            TableUpdate RunBiomassTurnoverLookup = new TableUpdate("tblRunBiomassTurnoverScenarioLookup", this, RunBiomassTurnoverLookup_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblRunBiomassTurnoverScenarioLookup", RunBiomassTurnoverLookup);

            TableUpdate RunClimate = new TableUpdate("tblRunClimateScenario", this);
            AllUpdates.Add("tblRunClimateScenario", RunClimate);

            string[] RunClimateLookup_Prereqs = { "tblRunClimateScenario", "tblSPU", "tblSPUGroupClimateScenario" };
            TableUpdate RunClimateLookup = new TableUpdate("tblRunClimateScenarioLookup", this, RunClimateLookup_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblRunClimateScenarioLookup", RunClimateLookup);

            // Added before the distribution-multiplier entry here, the reverse of the other runs.
            // Because Hashtable order ignores insertion order, this has no effect on the run.
            TableUpdate RunDist = new TableUpdate("tblRunDisturbanceScenario", this, null,null,UpdateType.tblRunDisturbanceScenario);
            AllUpdates.Add("tblRunDisturbanceScenario", RunDist);
            
            string[] RunDistLookup_Prereqs = { "tblRunDisturbanceScenario", "tblDisturbanceGroupScenario", "tblDisturbanceType" };
            TableUpdate RunDistLookup = new TableUpdate("tblRunDisturbanceScenarioLookup", this, RunDistLookup_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblRunDisturbanceScenarioLookup", RunDistLookup);

            TableUpdate RunDistMultScenario = new TableUpdate("tblRunDistMultScenario", this, null, null, UpdateType.tblRunDistMultScenario);
            AllUpdates.Add("tblRunDistMultScenario", RunDistMultScenario);

            string[] RunDistMultLookup_Prereqs = { "tblRunDistMultScenario", "tblDisturbanceGroupScenario" };
            TableUpdate RunDistMultLookup = new TableUpdate("tblRunDistMultScenarioLookup", this, RunDistMultLookup_Prereqs, null, UpdateType.tblRunDistMultScenarioLookup);
            AllUpdates.Add("tblRunDistMultScenarioLookup", RunDistMultLookup);

            TableUpdate RunDMScenario = new TableUpdate("tblRunDMScenario", this);
            AllUpdates.Add("tblRunDMScenario", RunDMScenario);

            string[] RunDMLookup_Prereqs = { "tblRunDMScenario", "tblSPUGroupDMScenario", "tblDisturbanceType", "tblSPU" };
            TableUpdate RunDMLookup = new TableUpdate("tblRunDMScenarioLookup", this, RunDMLookup_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblRunDMScenarioLookup", RunDMLookup);

            TableUpdate RunDOM = new TableUpdate("tblRunDOMTurnoverScenario", this);
            AllUpdates.Add("tblRunDOMTurnoverScenario", RunDOM);

            string[] RunDOMLookup_Prereqs = { "tblRunDOMTurnoverScenario", "tblEcoBoundary" };
            TableUpdate RunDOMLookup = new TableUpdate("tblRunDOMTurnoverScenarioLookup", this, RunDOMLookup_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblRunDOMTurnoverScenarioLookup", RunDOMLookup);

            TableUpdate RunGrowthMult = new TableUpdate("tblRunGrowthMultScenario", this, null, null, UpdateType.tblRunGrowthMultScenario);
            AllUpdates.Add("tblRunGrowthMultScenario", RunGrowthMult);

            string[] RunGrowthMultLookup_Prereqs = { "tblRunGrowthMultScenario", "tblGCGroup", "tblGC" };
            TableUpdate RunGrowthMultLookup = new TableUpdate("tblRunGrowthMultScenarioLookup", this, RunGrowthMultLookup_Prereqs, null, UpdateType.tblRunGrowthMultScenarioLookup);
            AllUpdates.Add("tblRunGrowthMultScenarioLookup", RunGrowthMultLookup);

            TableUpdate RunGrowth = new TableUpdate("tblRunGrowthScenario", this, null, null, UpdateType.tblRunGrowthScenario);
            AllUpdates.Add("tblRunGrowthScenario", RunGrowth);

            string[] RunGrowthLookup_Prereqs = { "tblRunGrowthScenario", "tblSPUGroupGrowthScenario", "tblSPU" };
            TableUpdate RunGrowthLookup = new TableUpdate("tblRunGrowthScenarioLookup", this, RunGrowthLookup_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblRunGrowthScenarioLookup", RunGrowthLookup);

            string[] RunGrowthTopStumpProp_Prereqs = { "tblRunGrowthScenario", "tblSPUGroupGrowthScenario" };
            TableUpdate RunGrowthTopStumpProp = new TableUpdate("tblRunGrowthTopStumpProportion", this, RunGrowthTopStumpProp_Prereqs, null, UpdateType.tblRunGrowthTopStumpProportion);
            AllUpdates.Add("tblRunGrowthTopStumpProportion", RunGrowthTopStumpProp);

            string[] RunTable_Prereqs = { "tblRunDisturbanceScenario", "tblRunGrowthScenario", "tblRunClimateScenario", "tblRunBiomassConversionScenario", "tblRunBiomassTurnoverScenario",
                                  "tblRunDOMTurnoverScenario", "tblRunDMScenario", "tblRunGrowthMultScenario", "tblRunDistMultScenario"};
            TableUpdate RunTable = new TableUpdate("tblRunTable", this, RunTable_Prereqs, null, UpdateType.tblRunTable);
            AllUpdates.Add("tblRunTable", RunTable);

            // No prerequisite list, so tblRunTableDetails may run before tblRunTable in this mode.
            TableUpdate RunTableDetails = new TableUpdate("tblRunTableDetails", this, null, null, UpdateType.tblRunTableDetails);
            AllUpdates.Add("tblRunTableDetails", RunTableDetails);

            string[] Simulation_Prereqs = { "tblStandInitialization", "tblRunTable" };
            TableUpdate Simulation = new TableUpdate("tblSimulation", this, Simulation_Prereqs, null, UpdateType.tblSimulation);
            AllUpdates.Add("tblSimulation", Simulation);

            TableUpdate SlowAGBG = new TableUpdate("tblSlowAGtoBGTransferRate", this, null, null, UpdateType.tblSlowAGtoBGTransferRate);
            AllUpdates.Add("tblSlowAGtoBGTransferRate", SlowAGBG);

            Exemption[] SpeciesTypeExemptions = new Exemption[2];
            SpeciesTypeExemptions[0] = new Exemption("SpeciesTypeID", "1");
            SpeciesTypeExemptions[1] = new Exemption("SpeciesTypeID", "2");
            TableUpdate SpeciesType = new TableUpdate("tblSpeciesType", this, null, SpeciesTypeExemptions, UpdateType.ExemptRowsSimpleCopy);
            AllUpdates.Add("tblSpeciesType", SpeciesType);

            string[] SPU_Prereqs = { "tblAdminBoundary", "tblEcoBoundary", "tblMapSheet" };
            // tblSPUWithRemapping is used only in this run. tblSPU is listed by
            // tblBioTotalStemWood, tblInventory, tblRunClimateScenarioLookup,
            // tblRunDMScenarioLookup, tblRunGrowthScenarioLookup, tblSPUGroupLookup and
            // tblSVLAttributes, so each of those waits for it.
            TableUpdate SPU = new TableUpdate("tblSPU", this, SPU_Prereqs, null, UpdateType.tblSPUWithRemapping);
            AllUpdates.Add("tblSPU", SPU);

            TableUpdate SPUGroup = new TableUpdate("tblSPUGroup", this);
            AllUpdates.Add("tblSPUGroup", SPUGroup);

            TableUpdate SPUGroupClimateScen = new TableUpdate("tblSPUGroupClimateScenario", this);
            AllUpdates.Add("tblSPUGroupClimateScenario", SPUGroupClimateScen);

            string[] SPUGroupDMScen_Prereqs = { "tblDisturbanceType", "tblSPUGroup" };
            TableUpdate SPUGroupDMScen = new TableUpdate("tblSPUGroupDMScenario", this, SPUGroupDMScen_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblSPUGroupDMScenario", SPUGroupDMScen);

            string[] SPUGroupGrowthScen_Prereqs = { "tblSPUGroup" };
            TableUpdate SPUGroupGrowthScen = new TableUpdate("tblSPUGroupGrowthScenario", this, SPUGroupGrowthScen_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblSPUGroupGrowthScenario", SPUGroupGrowthScen);

            string[] SPUGroupLookup_Prereqs = { "tblSPU", "tblSPUGroup" };
            TableUpdate SPUGroupLookup = new TableUpdate("tblSPUGroupLookup", this, SPUGroupLookup_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblSPUGroupLookup", SPUGroupLookup);

            string[] SPUGroupTRScen_Prereqs = { "tblSPUGroup" };
            TableUpdate SPUGroupTRScen = new TableUpdate("tblSPUGroupTRScenario", this, SPUGroupTRScen_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblSPUGroupTRScenario", SPUGroupTRScen);

            string[] SPUGroupTRScenLook_Prereqs = {"tblClassifierSets", "tblTransitionRuleOptions"};
            TableUpdate SPUGroupTRScenLook = new TableUpdate("tblSPUGroupTRScenarioLookup", this, SPUGroupTRScenLook_Prereqs, null, UpdateType.tblSPUGroupTRScenarioLookup);
            AllUpdates.Add("tblSPUGroupTRScenarioLookup", SPUGroupTRScenLook);

            TableUpdate StandInitDistScen = new TableUpdate("tblStandInitDistScenario", this, null, null, UpdateType.tblStandInitDistScenario);
            AllUpdates.Add("tblStandInitDistScenario", StandInitDistScen);

            string[] StandInitDistScenLook_Prereqs = { "tblStandInitDistScenario", "tblInventoryGroup", "tblDisturbanceType" };
            TableUpdate StandInitDistScenLook = new TableUpdate("tblStandInitDistScenarioLookup", this, StandInitDistScenLook_Prereqs, null, UpdateType.tblStandInitDistScenarioLookup);
            AllUpdates.Add("tblStandInitDistScenarioLookup", StandInitDistScenLook);

            TableUpdate StandInitHistGCScen = new TableUpdate("tblStandInitHistoricGCScenario", this, null, null, UpdateType.tblStandInitHistoricGCScenario);
            AllUpdates.Add("tblStandInitHistoricGCScenario", StandInitHistGCScen);

            string[] StandInitHistGCScenLook_Prereqs = {"tblStandInitHistoricGCScenario", "tblInventoryGroup", "tblGC"};
            // Uses the same tblStandInitHistoricGCLookup2007 type as the NIR2007 run.
            TableUpdate StandInitHistGCScenLook = new TableUpdate("tblStandInitHistoricGCLookup", this, StandInitHistGCScenLook_Prereqs, null, UpdateType.tblStandInitHistoricGCLookup2007);
            AllUpdates.Add("tblStandInitHistoricGCLookup", StandInitHistGCScenLook);

            TableUpdate StandInitNonForestScen = new TableUpdate("tblStandInitNonForestScenario", this, null, null, UpdateType.tblStandInitNonForestScenario);
            AllUpdates.Add("tblStandInitNonForestScenario", StandInitNonForestScen);

            string[] StandInitNonForestScenLook_Prereqs = { "tblStandInitNonForestScenario", "tblInventoryGroup" };
            TableUpdate StandInitNonForestScenLook = new TableUpdate("tblStandInitNonForestLookup", this, StandInitNonForestScenLook_Prereqs, null, UpdateType.tblStandInitNonForestLookup);
            AllUpdates.Add("tblStandInitNonForestLookup", StandInitNonForestScenLook);

            string[] StandInitialization_Prereqs = { "tblRunGrowthScenario", "tblRunBiomassConversionScenario", "tblRunClimateScenario", "tblRunBiomassTurnoverScenario",
                "tblRunDOMTurnoverScenario", "tblRunDMScenario", "tblRunGrowthMultScenario", "tblStandInitDistScenario", "tblStandInitHistoricGCScenario", "tblStandInitNonForestScenario"};
            TableUpdate StandInitialization = new TableUpdate("tblStandInitialization", this, StandInitialization_Prereqs, null, UpdateType.tblStandInitialization);
            AllUpdates.Add("tblStandInitialization", StandInitialization);

            string[] SVLAttributes = {"tblSPU", "tblClassifierSets"};
            TableUpdate SVLAttributes_ = new TableUpdate("tblSVLAttributes", this, SVLAttributes, null, UpdateType.tblSVLAttributes);
            AllUpdates.Add("tblSVLAttributes", SVLAttributes_);

            string[] SVLSpecies = { "tblSVLAttributes", "tblSpeciesType" };
            TableUpdate SVLSpeciesType = new TableUpdate("tblSVLBySpeciesType", this, SVLSpecies, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblSVLBySpeciesType", SVLSpeciesType);

            TableUpdate TransitionRule = new TableUpdate("tblTransitionRuleOptions", this, null, null, UpdateType.tblTransitionRuleOptions);
            AllUpdates.Add("tblTransitionRuleOptions", TransitionRule);

            string[] TransitionLook = {"tblTransitionRuleOptions", "tblClassifierSets"};
            TableUpdate TransitionRuleLook = new TableUpdate("tblTransitionRuleOptionsLookup", this, TransitionLook, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblTransitionRuleOptionsLookup", TransitionRuleLook);

            string[] TRBaseCase = {"tblSPUGroup", "tblDisturbanceType", "tblClassifierSets"};
            TableUpdate TRBaseCaseTable = new TableUpdate("tblTRBaseCase", this, TRBaseCase, null, UpdateType.tblTRBaseCase);
            AllUpdates.Add("tblTRBaseCase", TRBaseCaseTable);

            // doesn't matter about version
            TableUpdate Version = new TableUpdate("tblVersion", this, null, null, UpdateType.LeaveEmpty);
            // tblVersion is registered only in this run, and like any other entry it adds one to
            // TotalTables.
            AllUpdates.Add("tblVersion", Version);

            string[] YieldLookup_Prereqs = { "tblGCSpecies" };
            TableUpdate YieldLookup = new TableUpdate("tblYieldLookup", this, YieldLookup_Prereqs, null, UpdateType.SimpleCopy);
            AllUpdates.Add("tblYieldLookup", YieldLookup);
            #endregion
            // The count includes tblVersion and every LeaveEmpty entry.
            TotalTables = AllUpdates.Count;
            CurrentTable = 0;
            // Same walk as the other two runs: direct update for tables without a list, recursion
            // for the rest.
            foreach (TableUpdate table in AllUpdates.Values)
            {
                if (!table.IsUpdated)
                {
                    if (table._Prerequisites != null)
                        RecurseThroughPrerequisites(table, AllUpdates);
                    else
                    {
                        this.task = string.Format(StringUtilities.Global.StringUtilities.GetStringResource("PM_UpdateMessage"), table.TableName);
                        table.DoUpdate();
                        CurrentTable++;
                        Percentage_Completion = (int)((float)CurrentTable / (float)TotalTables * 100.0);
                    }
                }
            } //foreach table in tables to update
            // Left set to the last table's message if any update throws before this point.
            this.task = "";
        }
    }
}
