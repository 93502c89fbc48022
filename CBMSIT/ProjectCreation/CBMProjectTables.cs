// The project input database tables the import tool's dataset holds.
namespace CBMSIT.ProjectCreation
{
    public enum CBMProjectTables
    {
        Run,
        RunAssumption,
        Classifier,
        SVOMergingAttributeAssumption,
        SVOMergingToleranceAssumption,
        SVOMergingAttributeLookup,
        SVOMergingToleranceLookup,
        SVOMergingCategories,
        SVOMergingSubCategories,
        SVOMergingFields
    }
}
