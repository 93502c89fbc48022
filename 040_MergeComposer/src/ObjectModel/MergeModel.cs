/*
 * Reads run and merge-criteria tables from a project dataset and turns them into MergeSuitcase
 * objects. It also writes edited suitcases back and renders a suitcase as a commented text
 * listing. The constructor opens the dataset and caches table references. Fill then rebuilds the
 * lookup dictionaries and builds one suitcase per run-assumption row, adding defaults and new
 * assumption rows where a run has none. SaveSuitCase copies a suitcase's settings and criteria
 * into rows, commits them and re-caches the tables, but leaves the dictionaries and SuitCases
 * unchanged until Fill runs again.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.Windows.Forms;
using System.IO;

using System.Data;
using CBMSIT.ProjectCreation;

namespace MergeComposer.ObjectModel
{
    public class MergeModel
    {
        /// <summary>
        /// The Dataset that holds all of our data
        /// </summary>
        private CBMProjectDataSet dataset;
        /// <summary>
        /// All of our different kinds of data tables
        /// </summary>
        private DataTable RunTableDetails, RunTable;
        /// <summary>
        /// Assumption tables hold one ID and Name row per named group, while lookup tables hold one
        /// row per criterion, keyed by assumption ID and lookup ID.
        /// </summary>
        private DataTable SVOMergingAttributeAssumption, SVOMergingAttributeLookup;
        private DataTable SVOMergingToleranceAssumption, SVOMergingToleranceLookup;
        private DataTable SVOMergingCategories, SVOMergingSubCategories, SVOMergingFields;
        /// <summary>
        /// Classifier rows become extra MergingField entries whose IDs are offset by 100, so they
        /// can share HashedMergingFields with the plain fields.
        /// </summary>
        private DataTable Classifiers;

        /// <summary>
        /// Hashed lookup tables
        /// </summary>
        private Dictionary<Int32, List<MergingAttribute>> HashedMergingAttributes;
        /// <summary>
        /// Keyed by tolerance assumption ID, with each list kept in table row order; HashLookups
        /// replaces these dictionaries with new instances on every call.
        /// </summary>
        private Dictionary<Int32, List<MergingTolerance>> HashedMergingTolerances;
        public Dictionary<Int32, MergingCategory> HashedMergingCategories;
        public Dictionary<Int32, MergingSubCategory> HashedMergingSubCategories;
        public Dictionary<Int32, MergingField> HashedMergingFields;

        /// <summary>
        /// Maps a category ID to the field IDs listed under it. HashLookups clears and refills this
        /// same instance, and it writes to keys 0, 1, 2 and 3, so those categories must exist in
        /// the categories table or indexing throws KeyNotFoundException.
        /// </summary>
        public Dictionary<Int32, List<int>> CategoryToFieldFilter = new Dictionary<int, List<int>>();
        /// <summary>
        /// Only key 1 ever receives entries, namely every subcategory except IDs 0 and 3.
        /// </summary>
        public Dictionary<Int32, List<int>> CategoryToSubCategoryFilter = new Dictionary<int, List<int>>();
        /// <summary>
        /// This is the list of available "scenarios" to view, when set by the constructor
        /// </summary>
        public List< MergeSuitcase > SuitCases = new List< MergeSuitcase >();

        /// <summary>
        /// Only opens the dataset and caches table references; SuitCases stays empty until Fill is
        /// called.
        /// </summary>
        public MergeModel(String DBPath)
        {
            dataset = new CBMProjectDataSet(DBPath, new ProjectCreationStatus(new CBMSIT.Log()));
            
            ReadDatabase();
        }
        /// <summary>
        /// Caches references from the dataset indexer and nothing else, so the dictionaries and
        /// suitcases are not touched here.
        /// </summary>
        private void ReadDatabase()
        {
            SVOMergingAttributeAssumption = dataset[CBMProjectTables.SVOMergingAttributeAssumption];
            SVOMergingToleranceAssumption = dataset[CBMProjectTables.SVOMergingToleranceAssumption];
            RunTable = dataset[CBMProjectTables.Run];
            RunTableDetails = dataset[CBMProjectTables.RunAssumption];
            SVOMergingAttributeLookup = dataset[CBMProjectTables.SVOMergingAttributeLookup];
            SVOMergingCategories = dataset[CBMProjectTables.SVOMergingCategories];
            SVOMergingSubCategories = dataset[CBMProjectTables.SVOMergingSubCategories];
            SVOMergingFields = dataset[CBMProjectTables.SVOMergingFields];
            SVOMergingToleranceLookup = dataset[CBMProjectTables.SVOMergingToleranceLookup];
            Classifiers = dataset[CBMProjectTables.Classifier];
        }
        /// <summary>
        /// The order of the loops matters: categories, subcategories, fields and classifiers must
        /// be hashed before the lookup rows, which resolve their IDs through dictionary indexers
        /// that throw KeyNotFoundException on an unknown ID. A duplicate ID in any source table
        /// throws ArgumentException from Add.
        /// </summary>
        private void HashLookups()
        {
            HashedMergingAttributes = new Dictionary<Int32, List<MergingAttribute>>();
            HashedMergingTolerances = new Dictionary<Int32, List<MergingTolerance>>();
            HashedMergingCategories = new Dictionary<int, MergingCategory>();
            HashedMergingSubCategories = new Dictionary<int, MergingSubCategory>();
            HashedMergingFields = new Dictionary<int, MergingField>();

            // The filter dictionaries are reused rather than replaced, so they must be cleared
            // here, or the Add calls below would throw on a second Fill.
            CategoryToFieldFilter.Clear();
            CategoryToSubCategoryFilter.Clear();

            foreach (DataRow r in SVOMergingCategories.Rows)
            {
                Int32 CategoryID = Convert.ToInt32(r["CategoryID"]);
                String CategoryName = Convert.ToString(r["Name"]);

                // Only the exact, case-sensitive string "unknown" is replaced; the "-" then
                // appears in the UI and in GetSuitCaseFile output.
                if (CategoryName == "unknown")
                {
                    CategoryName = "-";
                }
                HashedMergingCategories.Add(CategoryID, 
                    new MergingCategory { CategoryID = CategoryID, Name = CategoryName } );

                // Every category gets empty lists, so the filter code below can index any existing
                // category ID directly.
                CategoryToFieldFilter.Add(CategoryID, new List<int>());
                CategoryToSubCategoryFilter.Add(CategoryID, new List<int>());
            }
            foreach (DataRow r in SVOMergingSubCategories.Rows)
            {
                Int32 SubCategoryID = Convert.ToInt32(r["SubCategoryID"]);
                String SubCategoryName = Convert.ToString(r["Name"]);
                if (SubCategoryName == "unknown")
                {
                    SubCategoryName = "-";
                }
                HashedMergingSubCategories.Add(SubCategoryID, 
                    new MergingSubCategory { SubCategoryID = SubCategoryID, Name = SubCategoryName } );
                // Subcategories 0 and 3 are left out of every filter; any other ID is filed under
                // category 1.
                switch (SubCategoryID)
                {
                    case 0: break;
                    case 3: break;
                    default:
                        CategoryToSubCategoryFilter[1].Add(SubCategoryID);
                        break;
                }
            }
            foreach (DataRow r in SVOMergingFields.Rows)
            {
                Int32 FieldID = Convert.ToInt32(r["FieldID"]);
                String FieldName = Convert.ToString(r["Name"]);
                if (FieldName == "unknown")
                {
                    FieldName = "-";
                }
                HashedMergingFields.Add(FieldID, 
                    new MergingField { FieldID = FieldID, Name = FieldName });
                // Field 0 goes into no filter. IDs below 20 go to category 1 (for example 5, or
                // any negative ID), IDs 40 to 50 inclusive go to category 0 (for example 45), and
                // everything else goes to category 2 (for example 25 or 51).
                if (FieldID != 0)
                {
                    if (FieldID < 20)
                    {
                        CategoryToFieldFilter[1].Add(FieldID);
                    }
                    else if (FieldID >= 40 && FieldID <= 50)
                    {
                        CategoryToFieldFilter[0].Add(FieldID);
                    }
                    else
                    {
                        CategoryToFieldFilter[2].Add(FieldID);
                    }
                }
            }
            foreach (DataRow r in Classifiers.Rows)
            {
                Int32 ClassifierID = Convert.ToInt32(r["ClassifierID"]);
                String ClassifierName = Convert.ToString(r["Name"]);

                // For example, classifier 4 becomes field 104 and is listed under category 3;
                // GetSuitCaseFile subtracts the 100 again. A plain field whose ID equals a
                // classifier ID plus 100 would make this Add throw.
                HashedMergingFields.Add(ClassifierID + 100, 
                    new MergingField { FieldID = (ClassifierID + 100), Name = ClassifierName });
                CategoryToFieldFilter[3].Add(ClassifierID + 100);
            }
            foreach (DataRow r in SVOMergingAttributeLookup.Rows)
            {
                Int32 AssumptionID = Convert.ToInt32(r["MergingAttributeAssumptionID"]);
                Int32 LookupID = Convert.ToInt32(r["MergingAttributeLookupID"]);
                Int32 CategoryID = Convert.ToInt32( r["CategoryID"] );
                Int32 SubCategoryID = Convert.ToInt32(r["SubCategoryID"]);
                Int32 FieldID = Convert.ToInt32(r["FieldID"]);

                // RowOrigin keeps the source row so that SaveSuitCase can update or delete it in
                // place instead of inserting a duplicate.
                MergingAttribute mergingAttribute = 
                    new MergingAttribute
                        { 
                            MergingAttributeAssumptionID = AssumptionID,
                            MergingAttributeLookupID = LookupID,
                            Category = HashedMergingCategories[CategoryID],
                            Field = HashedMergingFields[FieldID],
                            SubCategory = HashedMergingSubCategories[SubCategoryID],
                            RowOrigin = r
                        };
                // Groups criteria by assumption ID in table row order; the tolerance loop below
                // does the same.
                if (HashedMergingAttributes.ContainsKey(AssumptionID))
                {
                    HashedMergingAttributes[AssumptionID].Add(mergingAttribute);
                }
                else
                {
                    HashedMergingAttributes.Add(AssumptionID, new List<MergingAttribute>() { mergingAttribute });
                }
            }
            foreach (DataRow r in SVOMergingToleranceLookup.Rows)
            {
                Int32 AssumptionID = Convert.ToInt32(r["MergingToleranceAssumptionID"]);
                Int32 LookupID = Convert.ToInt32(r["MergingToleranceLookupID"]);
                Int32 CategoryID = Convert.ToInt32(r["CategoryID"]);
                Int32 SubCategoryID = Convert.ToInt32(r["SubCategoryID"]);
                Int32 FieldID = Convert.ToInt32(r["FieldID"]);
                Single lower = Convert.ToSingle(r["MinimumTolerance"]);
                Single upper = Convert.ToSingle(r["MaximumTolerance"]);

                MergingTolerance mergingTolerance =
                    new MergingTolerance
                    {
                        MergingToleranceAssumptionID = AssumptionID,
                        MergingToleranceLookupID = LookupID,
                        Category = HashedMergingCategories[CategoryID],
                        Field = HashedMergingFields[FieldID],
                        SubCategory = HashedMergingSubCategories[SubCategoryID],
                        LowerBound = Convert.ToSingle(r["MinimumTolerance"]),
                        UpperBound = Convert.ToSingle(r["MaximumTolerance"]),
                        RowOrigin = r
                    };
                if (HashedMergingTolerances.ContainsKey(AssumptionID))
                {
                    HashedMergingTolerances[AssumptionID].Add(mergingTolerance);
                }
                else
                {
                    HashedMergingTolerances.Add(AssumptionID, new List<MergingTolerance>() { mergingTolerance });
                }
            }
        }
        /// <summary>
        /// Writes one suitcase back. The run settings go to its RunAssumption row, its criteria are
        /// inserted, updated or deleted in the lookup tables, and then everything is committed.
        /// Lookup IDs on new criteria must already be set by the caller, because this method
        /// assigns none.
        /// </summary>
        public void SaveSuitCase(MergeSuitcase Suitcase)
        {
            // The filter is built by string concatenation, and [0] throws IndexOutOfRangeException
            // if no row has this RunID.
            DataRow run = RunTableDetails.Select("RunID = " + Suitcase.RunID)[0];
            run["SVOMerging"] = Suitcase.MergingOn;
            run["BiasedSVOMerging"] = Suitcase.BiasedMerging;
            // Written as true whatever PreInsertion holds; Fill likewise always sets PreInsertion
            // to true.
            run["PreDistInsertion"] = true;
            run["NegativeDiffMerging"] = Suitcase.NegativeDiffMerging;
            run["MaxNumMergeCandidates"] = Suitcase.MaxNumberOfMergeCandidates;
            run["DeleteZeroAreaSVOs"] = Suitcase.DeleteZeroAreas;
            run["SmallAreaSVOCriteria"] = Suitcase.SmallSVOCriteria;
            // The enum is stored as its underlying integer; Fill casts it back.
            run["ZeroAreaSVOOption"] = Convert.ToInt32(Suitcase.SmallSVOOption);

            DataRow newRow;
            // Only the IDs of category, subcategory and field are stored, because names come from
            // their own tables when Fill runs again.
            foreach (MergingAttribute ma in Suitcase.AttributeAssumption.Attributes)
            {
                // A criterion with a row already in the dataset is either marked deleted or
                // updated in place; one with no row is added as a new row unless it is marked deleted.
                if (ma.RowOrigin != null)
                {
                    if (ma.IsDeleted)
                    {
                        // DataRow.Delete marks a loaded row as deleted, while a row added since
                        // the last AcceptChanges is removed from the table at once.
                        ma.RowOrigin.Delete();
                    }
                    else
                    {
                        ma.RowOrigin["CategoryID"] = ma.Category.CategoryID;
                        ma.RowOrigin["SubCategoryID"] = ma.SubCategory.SubCategoryID;
                        ma.RowOrigin["FieldID"] = ma.Field.FieldID;
                    }
                }
                else if (!ma.IsDeleted)
                {
                    // The new row is not stored back into ma.RowOrigin, so the criterion gets
                    // linked to a row only after Fill rebuilds criteria from the tables.
                    newRow = SVOMergingAttributeLookup.NewRow();
                    newRow["MergingAttributeAssumptionID"] = ma.MergingAttributeAssumptionID;
                    newRow["MergingAttributeLookupID"] = ma.MergingAttributeLookupID;
                    newRow["CategoryID"] = ma.Category.CategoryID;
                    newRow["SubCategoryID"] = ma.SubCategory.SubCategoryID;
                    newRow["FieldID"] = ma.Field.FieldID;
                    SVOMergingAttributeLookup.Rows.Add(newRow);
                    
                }
            }
            // Mirrors the attribute loop, but also writes the two bounds.
            foreach (MergingTolerance mat in Suitcase.ToleranceAssumption.Tolerances)
            {
                if (mat.RowOrigin != null)
                {
                    if (mat.IsDeleted)
                    {
                        mat.RowOrigin.Delete();
                    }
                    else
                    {
                        mat.RowOrigin["CategoryID"] = mat.Category.CategoryID;
                        mat.RowOrigin["SubCategoryID"] = mat.SubCategory.SubCategoryID;
                        mat.RowOrigin["FieldID"] = mat.Field.FieldID;
                        // The bounds are held as double and narrowed to Single for these columns.
                        mat.RowOrigin["MinimumTolerance"] = Convert.ToSingle(mat.LowerBound);
                        mat.RowOrigin["MaximumTolerance"] = Convert.ToSingle(mat.UpperBound);                        
                    }
                }
                else if (!mat.IsDeleted)
                {
                    newRow = SVOMergingToleranceLookup.NewRow();
                    newRow["MergingToleranceAssumptionID"] = mat.MergingToleranceAssumptionID;
                    newRow["MergingToleranceLookupID"] = mat.MergingToleranceLookupID;
                    newRow["CategoryID"] = mat.Category.CategoryID;
                    newRow["SubCategoryID"] = mat.SubCategory.SubCategoryID;
                    newRow["FieldID"] = mat.Field.FieldID;
                    newRow["MinimumTolerance"] = Convert.ToSingle(mat.LowerBound);
                    newRow["MaximumTolerance"] = Convert.ToSingle(mat.UpperBound);

                    SVOMergingToleranceLookup.Rows.Add(newRow);

                }
            }
            // After committing, only the table references are refreshed, so HashedMerging
            // dictionaries and SuitCases still hold the pre-save objects until Fill is called.
            dataset.UpdateAllChanges();
            ReadDatabase();
        }
        /// <summary>
        /// Rebuilds SuitCases from scratch, one per RunAssumption row. Defaults and new assumption
        /// rows created here change only the in-memory dataset; nothing in Fill commits them.
        /// </summary>
        public void Fill()
        {
            SuitCases.Clear();

            HashLookups();

            foreach (DataRow r in RunTableDetails.Rows)
            {
                // The run name comes from the Run table, and the [0] index throws if the run has
                // no row there.
                Int32 id = Convert.ToInt32( r["RunID"] );
                
                //we need the name from the run table
                String runName = RunTable.Select("RunID = " + id)[0]["Name"].ToString();

                Boolean svoMerging = Convert.ToBoolean(r["SVOMerging"]);
                Boolean BiasedSVOMerging = Convert.ToBoolean(r["BiasedSVOMerging"]);
                Boolean NegativeDiffMerging = Convert.ToBoolean(r["NegativeDiffMerging"]);
                int MaxNumMergeCandidates = Convert.ToInt32(r["MaxNumMergeCandidates"]);
                Boolean DeleteZeroAreaSVOs = Convert.ToBoolean(r["DeleteZeroAreaSVOs"]);
                
                Single SmallAreaSVOCriteria = Convert.ToSingle(r["SmallAreaSVOCriteria"]);
                // The cast accepts any integer, including one that matches no SmallSVOOption
                // member.
                SmallSVOOption SVOOption = (SmallSVOOption)Convert.ToInt32(r["ZeroAreaSVOOption"]);

                MergeSuitcase mergeSuitCase = new MergeSuitcase
                {
                    RunID = id,
                    RunAssumptionName = runName,
                    BiasedMerging = BiasedSVOMerging,
                    MergingOn = svoMerging,
                    PreInsertion = true,
                    NegativeDiffMerging = NegativeDiffMerging,
                    MaxNumberOfMergeCandidates = MaxNumMergeCandidates,
                    DeleteZeroAreas = DeleteZeroAreaSVOs,
                    SmallSVOCriteria = SmallAreaSVOCriteria,
                    SmallSVOOption = SVOOption
                };
                // An attribute assumption ID of 0 means the run has no merge setup yet. The
                // suitcase gets defaults, the defaults are written back to the run row, and a new
                // attribute assumption row is created and linked to it.
                Int32 SVOMergingAttributeAssumptionID = Convert.ToInt32(r["SVOMergingAttributeAssumptionID"]);
                if (SVOMergingAttributeAssumptionID == 0)
                {
                    mergeSuitCase.MergingOn = true;
                    mergeSuitCase.BiasedMerging = true;
                    mergeSuitCase.NegativeDiffMerging = false;
                    mergeSuitCase.MaxNumberOfMergeCandidates = 1000;
                    mergeSuitCase.DeleteZeroAreas = true;
                    mergeSuitCase.SmallSVOOption = SmallSVOOption.SmallAreasRemain;
                    mergeSuitCase.SmallSVOCriteria = 0.00001F;

                    r["SVOMerging"] = mergeSuitCase.MergingOn;
                    r["BiasedSVOMerging"] = mergeSuitCase.BiasedMerging;
                    r["NegativeDiffMerging"] = mergeSuitCase.NegativeDiffMerging;
                    r["MaxNumMergeCandidates"] = mergeSuitCase.MaxNumberOfMergeCandidates;
                    r["DeleteZeroAreaSVOs"] = mergeSuitCase.DeleteZeroAreas;
                    r["SmallAreaSVOCriteria"] = mergeSuitCase.SmallSVOCriteria;
                    r["ZeroAreaSVOOption"] = (int)mergeSuitCase.SmallSVOOption;

                    // The new ID is one above GetMaxValue's result; for example, a result of 7
                    // gives 8.
                    SVOMergingAttributeAssumptionID = 
                        dataset.GetMaxValue("SVOMergingAttributeAssumptionID", CBMProjectTables.SVOMergingAttributeAssumption) + 1;
                    r["SVOMergingAttributeAssumptionID"] = SVOMergingAttributeAssumptionID;

                    DataRow row = dataset[CBMProjectTables.SVOMergingAttributeAssumption].NewRow();
                    row["SVOMergingAttributeAssumptionID"] = SVOMergingAttributeAssumptionID;
                    // The new assumption is named with the current date and time.
                    row["Name"] = DateTime.Now;
                    dataset[CBMProjectTables.SVOMergingAttributeAssumption].Rows.Add(row);
                }
                // [0] throws IndexOutOfRangeException if no assumption row has this ID.
                DataRow row1 = SVOMergingAttributeAssumption.Select("SVOMergingAttributeAssumptionID = " + SVOMergingAttributeAssumptionID)[0];
                String AttributeAssumptionName = row1["Name"].ToString();

                Int32 SVOMergingToleranceAssumptionID = Convert.ToInt32(r["SVOMergingToleranceAssumptionID"]);
                {
                    // Unlike the attribute case, a zero tolerance ID only gets a new assumption
                    // row; the run settings are left as they were.
                    if (SVOMergingToleranceAssumptionID == 0)
                    {
                        SVOMergingToleranceAssumptionID =
                            dataset.GetMaxValue("SVOMergingToleranceAssumptionID", CBMProjectTables.SVOMergingToleranceAssumption) + 1;
                        r["SVOMergingToleranceAssumptionID"] = SVOMergingToleranceAssumptionID;

                        DataRow row = dataset[CBMProjectTables.SVOMergingToleranceAssumption].NewRow();
                        row["SVOMergingToleranceAssumptionID"] = SVOMergingToleranceAssumptionID;
                        row["Name"] = DateTime.Now;
                        dataset[CBMProjectTables.SVOMergingToleranceAssumption].Rows.Add(row);

                    }
                    //this is the assumption we are going to read
                    DataRow row2 = SVOMergingToleranceAssumption.Select("SVOMergingToleranceAssumptionID = " + SVOMergingToleranceAssumptionID)[0];
                    String ToleranceAssumptionName = row2["Name"].ToString();

                    MergingAttributeAssumption AttributeAssumption = 
                        new MergingAttributeAssumption() { Name = AttributeAssumptionName, MergingAttributeAssumptionID = SVOMergingAttributeAssumptionID };
                    
                    MergingToleranceAssumption ToleranceAssumption =
                        new MergingToleranceAssumption() { Name = ToleranceAssumptionName, MergingToleranceAssumptionID = SVOMergingToleranceAssumptionID };

                    // The lists hold the same criterion objects as HashedMergingAttributes, so
                    // editing one through a suitcase changes the hashed entry, and runs sharing an
                    // assumption ID share the same objects.
                    if (HashedMergingAttributes.ContainsKey(SVOMergingAttributeAssumptionID))
                    {
                        foreach (MergingAttribute ma in (HashedMergingAttributes[SVOMergingAttributeAssumptionID]))
                        {
                            AttributeAssumption.Attributes.Add(ma);
                        }
                    }
                    if (HashedMergingTolerances.ContainsKey(SVOMergingToleranceAssumptionID))
                    {
                        foreach (MergingTolerance ma in (HashedMergingTolerances[SVOMergingToleranceAssumptionID]))
                        {
                            ToleranceAssumption.Tolerances.Add(ma);
                        }
                    }
                    mergeSuitCase.AttributeAssumption = AttributeAssumption;
                    mergeSuitCase.ToleranceAssumption = ToleranceAssumption;
                }
                SuitCases.Add(mergeSuitCase);
            }
        }
        /// <summary>
        /// Each setting follows a "#" comment line, with booleans written as 1 or 0. Criteria
        /// marked deleted are left out of both the counts and the lists.
        /// </summary>
        public String GetSuitCaseFile(MergeSuitcase suitcase)
        {
            StringBuilder returnString = new StringBuilder();

            returnString.AppendLine("# File:  suitcase.lst");
            returnString.AppendLine("# Do you want SVO merging? 0 = No, anything else is Yes");
            if (suitcase.MergingOn)
            {
                returnString.AppendLine("1");
            }
            else
            {
                returnString.AppendLine("0");
            }
            returnString.AppendLine("# Do you want biased SVO merging? 0 = No - all SVO's are merge candidates, anything else is Yes");
            if (suitcase.BiasedMerging)
            {
                returnString.AppendLine("1");
            }
            else
            {
                returnString.AppendLine("0");
            }
            returnString.AppendLine("# Do you want pre- or post-disturbance insertion of orginal SVO's? 0 = post-disturbance, anything else is pre-disturbance (the way the Basic Model did it)");
            if (suitcase.PreInsertion)
            {
                returnString.AppendLine("1");
            }
            else
            {
                returnString.AppendLine("0");
            }
            returnString.AppendLine("# Do you want reject merging SVO's with negative differences? 0 = ignore merging SVO's with negative differences (the way the Basic version did it, anything else means allow merging of negative differences");
            if (suitcase.NegativeDiffMerging)
            {
                returnString.AppendLine("1");
            }
            else
            {
                returnString.AppendLine("0");
            }
            returnString.AppendLine("# Max number of merge candidates to search? A negative value is equivalent to infinity.");
            // The value is written as stored, so a negative number passes through unchanged.
            returnString.AppendLine(suitcase.MaxNumberOfMergeCandidates.ToString());
            returnString.AppendLine("# Delete zero area SVO's? 0 means that 0 area records will NOT be removed. Any other value means they will be.");
            if (suitcase.DeleteZeroAreas)
            {
                returnString.AppendLine("1");
            }
            else
            {
                returnString.AppendLine("0");
            }
            returnString.AppendLine("# How do you want to handle small area SVO's?");
            returnString.AppendLine("# A 0 means that small SVO's remain in the database");
            returnString.AppendLine("# A 1 suggests that small SVO's should be force merged with existing SVO's");
            returnString.AppendLine("# A 2 dictates that small SVO's should be removed from the database and incorporated into a summary SVO.  In the latter case, area and carbon may not be conserved.");
            returnString.AppendLine(Convert.ToInt32(suitcase.SmallSVOOption).ToString());
            returnString.AppendLine("# How do you want to define and handle small area SVO's? The next line indicates the lower area limit of an SVO");
            // Single.ToString formats with the current culture.
            returnString.AppendLine(suitcase.SmallSVOCriteria.ToString());
            returnString.AppendLine("# How many SVO attributes must match to be considered for merging?");
            // Counts only non-deleted attributes; this value also caps the hierarchy levels below.
            int activeAttributes = suitcase.AttributeAssumption.Attributes.FindAll(delegate(MergingAttribute a) { return !a.IsDeleted; }).Count;
            returnString.AppendLine(activeAttributes.ToString());
            returnString.AppendLine("# What are the SVO attributes that must match to be considered for merging? ");
            foreach (MergingAttribute ma in suitcase.AttributeAssumption.Attributes)
            {
                if (ma.IsDeleted)
                {
                    continue;
                }

                // Category 3 holds the classifiers, so the line shows the classifier ID instead of
                // a name; for example, field 104 is written as 4.
                if (ma.Category.CategoryID == 3)
                {
                    returnString.AppendLine(ma.Category.Name + "     " +
                        ma.SubCategory.Name + " " + (ma.Field.FieldID - 100));
                }
                else
                {
                    returnString.AppendLine(ma.Category.Name + "     " +
                        ma.SubCategory.Name + " " + ma.Field.Name);
                }
            }
            returnString.AppendLine("# How many tolerance checks must candidate SVO's pass before being considered for merging? ");
            returnString.AppendLine(suitcase.ToleranceAssumption.Tolerances.FindAll(delegate(MergingTolerance t) { return !t.IsDeleted; }).Count.ToString());
            returnString.AppendLine("# The list of tolerences:");
            foreach (MergingTolerance mt in suitcase.ToleranceAssumption.Tolerances)
            {
                if (mt.IsDeleted)
                {
                    continue;
                }
                // The bounds are doubles written with default formatting, separated by single
                // spaces.
                returnString.AppendLine(mt.Category.Name + "     " +
                        mt.SubCategory.Name + " " + mt.Field.Name + " " + mt.LowerBound + " " + mt.UpperBound);
            }
            {
                int hierarchyLevels = 3;
                returnString.AppendLine("# How many levels (n) in the merge parameter hierarchy? ");
                // The level count is capped at 3: five active attributes give 3, two give 2, and
                // none give 0.
                returnString.AppendLine(Math.Min(hierarchyLevels, activeAttributes).ToString());
                returnString.AppendLine("# What criteria should be used to judge tolerance in the binary tree? ");
                // This line is fixed text and does not depend on the suitcase.
                returnString.AppendLine("species     softwood growthCurve             0.0    0.0");
            }

            return returnString.ToString();
        }
    }
}
