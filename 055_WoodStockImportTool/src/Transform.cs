using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Data.OleDb;
using System.Management;
using System.Windows.Forms;
using Global;

namespace WoodStockImportTool
{
    /// <summary>
    /// Converts the source tables already loaded into sourceData into rows of the destination
    /// tables in destData, one source table at a time, as the constructor runs.
    /// </summary>
    public class Transform
    {
        /// <summary>
        /// Transform Woodstock (wsum database) inputs to the format that WoodStock 6.1.6 inputs need to be in
        /// </summary>
        /// <param name="woodie"></param>
        /// <param name="sourceData">Input database tables</param>
        /// <param name="destData">WoodStock database tables</param>
        /// <param name="numYearsInAgeClass"></param>
        /// <param name="numOfClassifiers"></param>
        /// <param name="tableNames">Woodstock tables</param>
        /// <param name="inputDataBasePath"></param>
        /// <param name="type"> </param>
        /// <param name="inputTables"> </param>
        /// <param name="SpeciesThemeIndex"> </param>

        public Transform(
            WoodStock woodie,
            DataSet sourceData,
            DataSet destData,
            int numYearsInAgeClass,
            int numOfClassifiers,
            String[] tableNames,
            String inputDataBasePath,
            WoodStock.RoundingOption type,
            ArrayList inputTables, int SpeciesThemeIndex)
        {
            this.sourceData = sourceData;
            this.destData = destData;
            this.numYearsInAgeClass = numYearsInAgeClass;
            this.numClassifiers = numOfClassifiers;
            this.tableNames = tableNames;
            this.inputDataBasePath = inputDataBasePath;
            this.type = type;
            this.woodie = woodie;
            this.SpeciesThemeIndex = SpeciesThemeIndex;

            #region
            // Tables are processed only if named in inputTables. Order matters: Actions fills
            // htDistTypesLookup and SIT_DisturbanceTypes, which Schedule and Transitions read.
            // Yields sets the generic-species flags that Themes reads.
            if (inputTables.Contains("Yields"))
            {
                // BeginInvoke is asynchronous, so the progress event may arrive after the table
                // work has started.
                woodie.getTableEvent().BeginInvoke("Yields", null, null);
                fillAgeClass();
                fillyields();
                // Each source table is disposed once converted, so no later step may read it
                // again.
                this.sourceData.Tables["Yields"].Dispose();        //Dispose of Yields table now that its used
                GC.Collect();                                      //After calling Dispose on the Data
                GC.WaitForPendingFinalizers();                     //Table, the garbage collector should be forced to get rid of it.
            }
            #endregion


            #region
                if (inputTables.Contains("Areas"))
                {
                    woodie.getTableEvent().BeginInvoke("Area", null, null);
                    fillInventory();
                    this.sourceData.Tables["Areas"].Dispose();        //Dispose of Areas table now that its used
                    GC.Collect();                                     //After calling Dispose on the Data
                    GC.WaitForPendingFinalizers();                    //Table, the garbage collector should be forced to get rid of it.
                }
            #endregion
            #region
                if (inputTables.Contains("Actions"))
                {
                    woodie.getTableEvent().BeginInvoke("Actions", null, null);
                    fillDistTypes();
                    this.sourceData.Tables["Actions"].Dispose();        //Dispose of Actions table now that its used
                    GC.Collect();                                       //After calling Dispose on the Data
                    GC.WaitForPendingFinalizers();                      //Table, the garbage collector should be forced to get rid of it.
                }
            #endregion
           
          #region
                if (inputTables.Contains("Schedule"))
                {
                    woodie.getTableEvent().BeginInvoke("Schedule", null, null);
                    fillEvents();
                    this.sourceData.Tables["Schedule"].Dispose();        //Dispose of Schedule table now that its used
                    GC.Collect();                                        //After calling Dispose on the Data
                    GC.WaitForPendingFinalizers();                       //Table, the garbage collector should be forced to get rid of it.
                }
            #endregion

            #region
                if (inputTables.Contains("Transitions"))
                {
                    woodie.getTableEvent().BeginInvoke("Transitions", null, null);
                    fillTransitions();
                    this.sourceData.Tables["Transitions"].Dispose();        //Dispose of Transitions table now that its used
                    GC.Collect();                                           //After calling Dispose on the Data
                    GC.WaitForPendingFinalizers();                          //Table, the garbage collector should be forced to get rid of it.
                }
                #endregion

            #region
                if (inputTables.Contains("Themes"))
                {
                    woodie.getTableEvent().BeginInvoke("Themes", null, null);
                    fillClassifiers();
                    this.sourceData.Tables["Themes"].Dispose();        //Dispose of Themes table now that its used
                    GC.Collect();                                      //After calling Dispose on the Data
                    GC.WaitForPendingFinalizers();                     //Table, the garbage collector should be forced to get rid of it.
                }
            #endregion
              for (int i = 0; i < destData.Tables.Count; i++)
              {
              }

        }




        #region FillAgeClasses
        /// <summary>
        /// Generate Age classes based on yields ages.
        /// </summary>
        public void fillAgeClass()
        {

            // Age class count is column count minus classifiers minus three. With 2 classifiers
            // and 15 columns, that gives 10 age classes, numbered 0 to 9.
            int yieldAges = sourceData.Tables["Yields"].Columns.Count + 1;
            yieldAges = yieldAges - numClassifiers - 4; //because first three columns also part of the count

            for (int i = 0; i < yieldAges; i++)
            {
                DataRow dr = destData.Tables[tableNames[AGE_CLASS]].NewRow();
                dr[0] = Convert.ToInt32(i);
                // Age class 0 has zero width. Every other class spans numYearsInAgeClass years.
                if (i == 0)
                {
                    dr[1] = Convert.ToInt32(0);
                }
                else
                {
                    dr[1] = Convert.ToInt32(numYearsInAgeClass);
                }
                destData.Tables[tableNames[AGE_CLASS]].Rows.Add(dr);
            }
        }

        #endregion

        #region FillYields
        /// <summary>
        ///  Fill destData "Yields" table with input data from sourceData "Yields" table (WoodStock 6.1.6 Fields)
        /// </summary>
        public void fillyields()
        {
            // Same as fillAgeClass's count minus one. With 2 classifiers and 15 columns, this
            // gives 9 yield values per row.
            int yieldAges = sourceData.Tables["Yields"].Columns.Count - (numClassifiers + 4);

            Dictionary<string, List<DataRow>> keys = new Dictionary<string, List<DataRow>>();

            // Rows are grouped by their classifier values joined with commas. For example "A,B,"
            // so that one stand's hardwood and softwood rows land together.
            foreach (DataRow dr in sourceData.Tables["Yields"].Rows)
            {
                string key = "";
                for (int i = 0; i < numClassifiers; i++)
                {
                    key = key + dr[i].ToString() + ",";
                }
                if (keys.ContainsKey(key))
                {
                    keys[key].Add(dr);
                }
                else
                {
                    List<DataRow> li = new List<DataRow>();
                    li.Add(dr);
                    keys.Add(key, li);
                }
            }

            //cycle through the HW/SW yields for a stand
            //figure out which is HW and which is SW by counting up the sum f the standing volume [it is always more in HW]
            //and then remove the word "volume" and keep the Species


            foreach (KeyValuePair<string, List<DataRow>> kvp in keys)
            {
                int count = kvp.Value.Count;
                // Groups with more than two rows are silently skipped and produce no yield rows.
                switch (count)
                {
                    case 1: //only 1 row so classifier must not use hw and sw so file as is

                        DataRow dr0 = destData.Tables[tableNames[YIELDS]].NewRow();

                        for (int i = 0; i < numClassifiers; i++)
                        {
                            dr0[i] = kvp.Value[0][i];
                        }

                        // The species column is read from the source row at SpeciesThemeIndex,
                        // which must lie within the classifier columns.
                        dr0[numClassifiers] = kvp.Value[0][SpeciesThemeIndex]; //What species?


                        dr0[numClassifiers + 1] = 0; //so not a plantation

                        // Destination column i+1 takes source column i+3. The source has three
                        // more leading columns than the destination, so yields stay aligned.
                        for (int i = numClassifiers + 1; i < numClassifiers + 1 + yieldAges; i++)
                        {
                            dr0[i + 1] = kvp.Value[0][3 + i]; //Yield value for yield classes
                        }

                        destData.Tables[tableNames[YIELDS]].Rows.Add(dr0);

                        break;

                    case 2: //must be using HW/SW themes each has it own row

                        DataRow[] drArray = new DataRow[2];

                        //determine which yield is SW and which is HW
                        double[] sumHWSW = new double[2];

                        for (int i = 0; i < 2; i++)
                        {
                            // Sums yield values starting at source column numClassifiers+4, one
                            // column later than the copy loops start.
                            for (int j = numClassifiers + 4; j < numClassifiers + 4 + yieldAges; j++)
                            {
                                sumHWSW[i] = sumHWSW[i] + Convert.ToDouble(kvp.Value[i][j]);
                            }
                        }

                        // The row with the larger total becomes drArray[0] and is written with its
                        // own species. On a tie, the second row becomes drArray[0].
                        if (sumHWSW[0] > sumHWSW[1])
                        {
                            drArray[0] = kvp.Value[0];
                            drArray[1] = kvp.Value[1];
                        }
                        else
                        {
                            drArray[1] = kvp.Value[0];
                            drArray[0] = kvp.Value[1];
                        }


                        for (int i = 0; i < 2; i++)
                        {

                            DataRow drAr = destData.Tables[tableNames[YIELDS]].NewRow();

                            for (int j = 0; j < numClassifiers; j++)
                            {
                                drAr[j] = drArray[i][j];
                            }
                            if (i == 0) //HW
                            {
                                drAr[numClassifiers] = drArray[i][SpeciesThemeIndex]; //What species?
                            }
                            else if (drArray[i][numClassifiers].ToString()=="HWVOL")
                            {
                                    drAr[numClassifiers] = "GenericHardwood"; //What species?
                                    // These flags make fillClassifiers add the matching generic
                                    // species value, so Yields must run before Themes.
                                    GenericHardwoodNeeded = true;
                            }
                            else if (drArray[i][numClassifiers].ToString() == "SWVOL")
                            {
                                drAr[numClassifiers] = "GenericSoftwood"; //What species?
                                GenericSoftwoodNeeded = true;
                            }
                            
                            else
                            {
                                throw new Exception("Unrecognized name in Woodstock Yields table: " + drArray[i][numClassifiers].ToString());
                            }


                            drAr[numClassifiers + 1] = 0; //we are assuming natural stands for this testing phase

                            for (int j = numClassifiers + 1; j < numClassifiers + 1 + yieldAges; j++)
                            {
                                drAr[j + 1] = drArray[i][3 + j]; //Yield value for yield classes
                            }

                            //Write rows to WoodStock input tables
                            destData.Tables[tableNames[YIELDS]].Rows.Add(drAr);

                        }
                        break;

                    default:
                        //if there are more than two rows in this set then this is not supported!
                        break;

                }

            }

        }

        #endregion

        #region FillInventory
        /// <summary>
        /// Fill WoodStock inventory table from inputed Woodstock Areas table
        /// </summary>

        public void fillInventory()
        {

            // Period reference 0 is used with midpoint ages. Period reference 1 is used when the
            // raw age class is written directly.
            const int period0Reference = 0;
            const int period1Reference = 1;


            foreach (DataRow dr in sourceData.Tables["Areas"].Rows)
            {

                DataRow newdr = destData.Tables[tableNames[INVENTORY]].NewRow();

                for (int i = 0; i < numClassifiers; i++)
                {
                    newdr[i] = dr[i];
                }

                // Midpoint age of the class: class 3 with 10-year classes gives 3*10-5 = 25.
                // Rounding only matters for odd widths, for example 5-year classes give 12.5,
                // which becomes 13 or 12.
                double midpoint = Convert.ToDouble(dr[numClassifiers]) * numYearsInAgeClass - numYearsInAgeClass / 2.0;


                switch (type)
                {
                    case WoodStock.RoundingOption.MidPointRoundedUp:
                        newdr[numClassifiers] = period0Reference; //Period Reference
                        newdr[numClassifiers + 1] = Convert.ToInt32(Math.Ceiling(midpoint));
                        break;

                    case WoodStock.RoundingOption.MidPointRoundedDown:
                        newdr[numClassifiers] = period0Reference; //Period Reference
                        newdr[numClassifiers + 1] = Convert.ToInt32(Math.Floor(midpoint));
                        break;

                    case WoodStock.RoundingOption.SplitByPeriodWidth:
                        newdr[numClassifiers] = period1Reference; //Period Reference
                        newdr[numClassifiers + 1] = Convert.ToInt32(dr[numClassifiers]);
                        break;

                    // Any other option falls back to round-down.
                    default:
                        newdr[numClassifiers] = period0Reference; //Period Reference
                        newdr[numClassifiers + 1] = Convert.ToInt32(Math.Floor(midpoint));
                        break;
                }
                // The area column follows the age column in the source.
                newdr[numClassifiers + 2] = dr[numClassifiers + 1];
                newdr[numClassifiers + 3] = 0; //Age adjust: 0
                newdr[numClassifiers + 4] = 0; //Yld Adjust: 0
                newdr[numClassifiers + 5] = 1; //Share: 1
                newdr[numClassifiers + 6] = 1;

                destData.Tables[tableNames[INVENTORY]].Rows.Add(newdr);
            }

        }

        #endregion


        #region fillDistTypes
        /// <summary>
        /// Fill 'SIT_DisturbanceTypes' from woodstock 'Actions'
        /// </summary>
        public void fillDistTypes()
        {
            int iDistID=1;
            // Row 1 is always the default disturbance type taken from the string resources, so
            // Actions rows are numbered from 2.
            DataRow newdr = destData.Tables[tableNames[DISTRURBANCES]].NewRow();
            newdr[0] = iDistID++;
            newdr[1] = StringUtilities.GetStringResource("tblDisturbanceTypeDefault_DistTypeID_1_DistTypeName");
            destData.Tables[tableNames[DISTRURBANCES]].Rows.Add(newdr);

            foreach (DataRow dr in sourceData.Tables["Actions"].Rows)
            {
                newdr = destData.Tables[tableNames[DISTRURBANCES]].NewRow();
                // The id is taken even for rows that are later skipped, so ids can have gaps.
                newdr[0] = iDistID++;
                newdr[1] = dr[0];
                newdr[2] = dr[2];
                // Only the exact text "Wild Fire" is excluded. Such actions get no lookup entry,
                // so a transition that uses one will fail to find it.
                if (newdr[2].ToString().CompareTo("Wild Fire") != 0)
                {
                    destData.Tables[tableNames[DISTRURBANCES]].Rows.Add(newdr);
                    // If an action name appears twice, the first id is kept.
                    if (!htDistTypesLookup.Contains(dr[0].ToString()))
                    {
                        htDistTypesLookup.Add(dr[0].ToString(), newdr[0].ToString());
                    }
                }
            }
        }

        #endregion

        #region Fill Events
        /// <summary>
        /// fill destData "Events" table with input data from sourceData "Schedule" table
        /// </summary>

        public void fillEvents()
        {

            foreach (DataRow dr in sourceData.Tables["Schedule"].Rows)
            {

                // Disturbance type IDs are matched by name against SIT_DisturbanceTypes, so
                // fillDistTypes must have run first.
                DataTable distEvents = destData.Tables[tableNames[EVENTS]];
                DataRow newdr = distEvents.NewRow();

                for (int i = 0; i < numClassifiers; i++)
                {
                    newdr[i] = dr[i];
                }

                int HWMinAge = 0;
                int HWMaxAge = 0;

                int distPeriod = Convert.ToInt32(dr[numClassifiers]);
                // Period 3 with 10-year classes gives midpoint 25. Rounding down yields ages 25 to
                // 35, and SplitByPeriodWidth yields 21 to 30.
                double midpoint = distPeriod * numYearsInAgeClass - numYearsInAgeClass / 2.0;

                switch (type)
                {
                    case WoodStock.RoundingOption.MidPointRoundedDown:
                        HWMinAge = distPeriod == 0 ? 0 : Convert.ToInt32(Math.Floor(midpoint));
                        // For period 0, the range is 0 up to just under half a class. With width
                        // 10, that is 0 to 4.
                        HWMaxAge = distPeriod == 0 ? Math.Max(0, Convert.ToInt32(Math.Floor(numYearsInAgeClass / 2.0) - 1)) : Convert.ToInt32(Math.Floor(midpoint) + numYearsInAgeClass);
                        break;

                    case WoodStock.RoundingOption.MidPointRoundedUp:
                        HWMinAge = distPeriod == 0 ? 0 : Convert.ToInt32(Math.Ceiling(midpoint));
                        HWMaxAge = distPeriod == 0 ? Convert.ToInt32(Math.Ceiling(numYearsInAgeClass / 2.0) - 1) : Convert.ToInt32(Math.Ceiling(midpoint) + numYearsInAgeClass);
                        break;

                    case WoodStock.RoundingOption.SplitByPeriodWidth:
                        HWMinAge = distPeriod == 0 ? 0 : numYearsInAgeClass * distPeriod + (1 - numYearsInAgeClass);
                        HWMaxAge = distPeriod * numYearsInAgeClass;
                        break;
                }
                newdr["usingAgeClass"] = "FALSE";

                newdr["SWMinAge"] = HWMinAge;
                newdr["SWMaxAge"] = HWMaxAge;
                newdr["HWMinAge"] = HWMinAge;
                newdr["HWMaxAge"] = HWMaxAge;

                // The 21 columns right after HWMaxAge are set to -1. This assumes the events table
                // has at least that many columns there.
                int numTargetColumns = distEvents.Columns.IndexOf("HWMaxAge") + 1;
                for (int i = numTargetColumns; i < numTargetColumns + 21; ++i)
                    newdr[i] = -1;

                newdr["Efficiency"] = 1;
                newdr["SortType"] = 3;
                newdr["TargetType"] = "A";
                // The area is divided evenly across the years of the class, because one row is
                // written per year below.
                newdr["Target"] = Convert.ToDouble(dr[numClassifiers + 1]) / numYearsInAgeClass;

                //Look up disturbance type
                string sDistType = findDistType(dr);
                if (sDistType != null)
                {
                    newdr["DistType"] = sDistType;
                }
                else
                {
                    newdr["DistType"] = "Not Found";
                }

                //Distribute by year within the age class
                for (int i = 1; i <= numYearsInAgeClass; ++i)
                {

                    newdr["DistYear"] = i + numYearsInAgeClass * (Convert.ToInt32(dr[numClassifiers + 3]) - 1);

                    // A fresh row is needed for each year, because a DataRow can be added to a
                    // table only once.
                    DataRow newRow = destData.Tables[tableNames[EVENTS]].NewRow();

                    for (int j = 0; j < newdr.ItemArray.Length; ++j)
                        newRow[j] = newdr[j];

                    destData.Tables[tableNames[EVENTS]].Rows.Add(newRow);
                }
            }
        }

        #endregion


        #region FillTransitions
        /// <summary>
        /// Fill destData transitions rows from sourceData transitions rows
        ///build classifier Max Age and Min Age from Target clasifier && SURFACE Source only 
        /// each classifier fits into "SW Max", "SW Min" and "Area" fields 
        /// </summary>
        public void fillTransitions()
        {

            // Fixed buffers limit this to at most 148 classifiers.
            String[] sourceRowClassifiers = new String[150];
            String[] targetRows = new String[150];
            // The age range is set only by a SOURCE row and carries over to later SOURCE rows that
            // don't reset it. The default is 0 to 999.
            int sourceRowMinAge = 0;
            int sourceRowMaxAge = 999;


            foreach (DataRow drSource in sourceData.Tables["Transitions"].Rows)
            {

                // A TARGET row takes its classifiers from the most recent SOURCE row, so each
                // TARGET must follow its SOURCE.
                if (drSource[0].ToString().CompareTo("SOURCE") == 0)
                {
                    for (int i = 2; i < numClassifiers + 2; i++)
                    {
                        sourceRowClassifiers[i] = drSource[i].ToString();
                    }
                    if (drSource[numClassifiers + 2].ToString() != "")
                    {
                        // Unboxing with (int) requires the column to be stored as a 32-bit
                        // integer. Any other numeric type throws here.
                        int redistPeriod = (int)drSource[numClassifiers + 2];

                        if (redistPeriod >= 0) //A redist period of -1 leaves the current age range in place
                        {
                            sourceRowMinAge = redistPeriod == 0 ? 0 : numYearsInAgeClass * redistPeriod + (1 - numYearsInAgeClass);
                            sourceRowMaxAge = redistPeriod * numYearsInAgeClass;
                        }
                    }
                }
                else if (drSource[0].ToString().CompareTo("TARGET") == 0)
                {
                    DataRow drDestin = destData.Tables[tableNames[TRANSITIONS]].NewRow();

                    int templeteRowClassifiers = 0;

                    templeteRowClassifiers = 0;
                    for (; templeteRowClassifiers < numClassifiers; templeteRowClassifiers++) //Setup source row classifiers
                    {
                        drDestin[templeteRowClassifiers] = sourceRowClassifiers[templeteRowClassifiers + 2];
                        //Build Transition Rows

                    }
                    for (int i = 2; i < numClassifiers + 4; i++)
                    {
                        targetRows[i - 2] = drSource[i].ToString();
                    }

                    drDestin[templeteRowClassifiers++] = "FALSE";
                    drDestin[templeteRowClassifiers++] = sourceRowMinAge; 
                    drDestin[templeteRowClassifiers++] = sourceRowMaxAge;
                    drDestin[templeteRowClassifiers++] = sourceRowMinAge; 
                    drDestin[templeteRowClassifiers++] = sourceRowMaxAge;
                    // Writes "Not Found" if the action has no entry in the lookup, for
                    // example a Wild Fire action or when Actions was not imported.
                    drDestin[templeteRowClassifiers++] = (htDistTypesLookup[drSource[1].ToString()] ?? "Not Found").ToString();

                    for (int i = 0; i < numClassifiers + 2; i++)
                    {
                        if (i == numClassifiers)
                        {
                            drDestin[templeteRowClassifiers++] = 0; //HW age
                            // A target age class above 0 becomes the first year of that class.
                            // Class 3 with width 10 gives age 21.
                            if (Convert.ToInt16(targetRows[i]) < 0)         //-1 Reduce to 0
                                drDestin[templeteRowClassifiers++] = -1;    //-1 for HW age
                            else if (Convert.ToInt16(targetRows[i]) == 0)   //0 leave as is
                                drDestin[templeteRowClassifiers++] = 0;    //0 for HW age
                            else                                            //positive range
                                drDestin[templeteRowClassifiers++] = (Convert.ToInt16(targetRows[i]) - 1) * numYearsInAgeClass + 1; //fixed to fill HW range
                        }
                        else if (i < numClassifiers)
                        {

                            drDestin[templeteRowClassifiers++] = targetRows[i]; //other targets have direct assignment
                        }
                        else if (i == numClassifiers + 1)
                        {
                            // The column after the target age is written as a float.
                            drDestin[templeteRowClassifiers++] = Convert.ToSingle(targetRows[i]); //other targets have direct assignment
                        }
                    }

                    destData.Tables[tableNames[TRANSITIONS]].Rows.Add(drDestin);
                }
            }
        }
        #endregion

        #region Fill Classifiers
        /// <summary>
        /// Use "Themes" table in tool to create classifiers table for WoodStock
        /// </summary>
        public void fillClassifiers()
        {

            // Theme rows must be grouped by classifier number. A change in dr[0] starts a new
            // classifier header row.
            int currentClassifier = -1; ;
            int threshCount = 0;

            DataRow lastRow = null;

            foreach (DataRow dr in sourceData.Tables["Themes"].Rows)
            {

                int iClassifier = Convert.ToInt32(dr[0]);
                DataRow drClassifiers = destData.Tables[tableNames[CLASSIFIERS]].NewRow();

                //Its a New Classifier
                if (currentClassifier != iClassifier)
                {
                    currentClassifier = iClassifier;

                    drClassifiers[0] = dr[0];
                    drClassifiers[1] = "_CLASSIFIER";
                    drClassifiers[2] = dr[3];

                    destData.Tables[tableNames[CLASSIFIERS]].Rows.Add(drClassifiers);
                    lastRow = drClassifiers;


                    //Add on hardwoods and softwoods if needed.
                    if (GenericHardwoodNeeded && (currentClassifier == SpeciesThemeIndex + 1))
                    {
                        DataRow drGHW = destData.Tables[tableNames[CLASSIFIERS]].NewRow();
                        drGHW[0] = dr[0];
                        drGHW[1] = "GenericHardwood";
                        drGHW[2] = "GenericHardwood";
                        destData.Tables[tableNames[CLASSIFIERS]].Rows.Add(drGHW);
                        GenericHardwoodNeeded = false;
                    }
                    if (GenericSoftwoodNeeded && (currentClassifier == SpeciesThemeIndex + 1))
                    {
                        DataRow drGSW = destData.Tables[tableNames[CLASSIFIERS]].NewRow();
                        drGSW[0] = dr[0];
                        drGSW[1] = "GenericSoftwood";
                        drGSW[2] = "GenericSoftwood";
                        destData.Tables[tableNames[CLASSIFIERS]].Rows.Add(drGSW);
                        GenericSoftwoodNeeded = false;
                    }


                }
                else if (dr[1].ToString().CompareTo(lastRow[1].ToString()) == 0 || dr[1].ToString().CompareTo("") != 0)
                {

                    // A new non-empty value starts a new row, which is added to the table at once.
                    // A following row with the same value replaces it with an extended copy.
                    if (dr[1].ToString().CompareTo("") != 0 && dr[1].ToString().CompareTo(lastRow[1].ToString()) != 0)
                    {
                        drClassifiers[0] = Convert.ToDouble(dr[0]);
                        drClassifiers[1] = dr[1];
                        drClassifiers[2] = dr[3];
                        destData.Tables[tableNames[CLASSIFIERS]].Rows.Add(drClassifiers);
                        lastRow = drClassifiers;
                        threshCount = 0;
                    }
                    else
                    {
                        for (int i = 0; i < lastRow.ItemArray.Length; i++)
                        {
                            drClassifiers[i] = lastRow[i];
                        }

                        // At most 150 values are kept per row. Extra values are dropped.
                        if (threshCount < 150) //WoodStock restrition of thrash values to 150
                        {
                            drClassifiers[threshCount++ + 3] = dr[2];
                        }
                        // The previous row is replaced: it is deleted and then re-added as a copy
                        // with one more value.
                        lastRow.Delete();
                        destData.Tables[tableNames[CLASSIFIERS]].Rows.Add(drClassifiers);
                        lastRow = drClassifiers;
                    }


                }
                else //last classifier was Blank
                {
                    drClassifiers[0] = dr[0];
                    drClassifiers[1] = dr[2];
                    drClassifiers[2] = dr[3];

                    destData.Tables[tableNames[CLASSIFIERS]].Rows.Add(drClassifiers);
                    lastRow = drClassifiers;
                }


            }


        }
        #endregion

        /// <summary>
        /// generic function used in Testing - not implemented in main tool. Used to confirm DataSet are match
        /// </summary>
        /// <param name="newTable"></param>
        public void printTable(DataTable newTable)
        {
            int columnCount = newTable.Columns.Count;
            foreach (DataRow dr in newTable.Rows)
            {
                for (int i = 0; i < columnCount; i++)
                {
                    Console.WriteLine("Table contains: " + dr[i]);
                }
            }
        }
        /// <summary>
        /// Returns the id of the first disturbance type whose name matches the schedule row's
        /// action, or null if none matches.
        /// </summary>
        public string findDistType(DataRow sourceEventsRow)
        {
            string sourceSITType = sourceEventsRow[numClassifiers + 2].ToString();

            foreach (DataRow dr in destData.Tables["SIT_DisturbanceTypes"].Rows)
            {
                if (sourceSITType.CompareTo(dr[1].ToString()) == 0)
                {
                    return dr[0].ToString();
                }
            }
            return null;
        }


        #region variables
        private bool GenericHardwoodNeeded = false;
        private bool GenericSoftwoodNeeded = false;

        int SpeciesThemeIndex;
        private DataSet sourceData;
        private DataSet destData;
        private int numYearsInAgeClass; //num of year per age class
        private int numClassifiers; //num of classifiers
        private WoodStock.RoundingOption type = 0;
        private string inputDataBasePath;
        private String[] tableNames;
        private WoodStock woodie;
        Hashtable htDistTypesLookup = new Hashtable();
        const int AGE_CLASS = 0; //age class index
        const int TRANSITIONS = 1; //transition index
        const int YIELDS = 2; //yields index
        const int INVENTORY = 3; //inventory index
        const int EVENTS = 4; //events index
        const int DISTRURBANCES = 5; //distrubances index
        const int CLASSIFIERS = 6; //classifiers index
        #endregion

    }
}
