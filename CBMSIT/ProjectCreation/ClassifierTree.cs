// Comma-joined classifier value combinations, matched against a pattern in which "?" stands for any value.
using System.Collections.Generic;

namespace CBMSIT.ProjectCreation
{
    /// <summary>
    /// A tree with one level per comma-separated value. A node's value holds the full string that
    /// was added ending at that node, and stays null elsewhere.
    /// </summary>
    public class ClassifierTree
    {
        private readonly Dictionary<string, ClassifierTree> children = new Dictionary<string, ClassifierTree>();
        private string value;

        public void Add(string delimitedValues)
        {
            ClassifierTree node = this;
            foreach (string v in delimitedValues.Split(','))
            {
                ClassifierTree child;
                if (!node.children.TryGetValue(v, out child))
                {
                    child = new ClassifierTree();
                    node.children.Add(v, child);
                }
                node = child;
            }
            // Adding the same string twice only stores it again, so matches hold no duplicates.
            // For example, Add("A,B") and Add("A,C") share the "A" node.
            node.value = delimitedValues;
        }

        public IEnumerable<string> GetMatches(string delimitedPattern)
        {
            List<string> matches = new List<string>();
            Collect(delimitedPattern.Split(','), 0, matches);
            return matches;
        }

        /// <summary>
        /// A "?" descends into every child, and any other part follows only the child with that
        /// exact key. With the sets above, "A,?" matches both; a pattern with fewer parts matches
        /// only sets of that length.
        /// </summary>
        private void Collect(string[] pattern, int level, List<string> matches)
        {
            if (level == pattern.Length)
            {
                if (value != null) matches.Add(value);
                return;
            }
            if (pattern[level] == "?")
            {
                foreach (ClassifierTree child in children.Values) child.Collect(pattern, level + 1, matches);
            }
            else
            {
                ClassifierTree child;
                if (children.TryGetValue(pattern[level], out child)) child.Collect(pattern, level + 1, matches);
            }
        }
    }
}
