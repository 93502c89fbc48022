// Orders comma-joined classifier sets by the comparison method it is given.
using System.Collections.Generic;

namespace CBMSIT.ProjectCreation
{
    public class ClassifierSetComparer : IComparer<string>
    {
        public delegate int ClassifierSetComparerMethod(string x, string y);

        private readonly ClassifierSetComparerMethod method;

        public ClassifierSetComparer(ClassifierSetComparerMethod method)
        {
            this.method = method;
        }

        public int Compare(string x, string y)
        {
            return method(x, y);
        }
    }
}
