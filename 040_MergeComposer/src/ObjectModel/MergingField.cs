/*
 * A field ID and its display name; classifier entries use IDs offset by 100.
 */
using System;

namespace MergeComposer.ObjectModel
{
    public class MergingField
    {
        public String Name;
        public Int32 FieldID;
        public override string ToString()
        {
            return Name;
        }
    }
}
