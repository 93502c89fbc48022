// Lookups shared by project creation steps.
namespace CBMSIT.ProjectCreation
{
    public static class ProjectCreationLookups
    {
        /// <summary>Growth-curve classifier sets: the more specific set (fewer "?" values) first.</summary>
        public static int GCClassifierSetComparison(string x, string y)
        {
            int byWildcards = Wildcards(x).CompareTo(Wildcards(y));
            return byWildcards != 0 ? byWildcards : string.CompareOrdinal(x, y);
        }

        private static int Wildcards(string delimitedValues)
        {
            int count = 0;
            foreach (string v in delimitedValues.Split(','))
            {
                if (v == "?") count++;
            }
            return count;
        }
    }
}
