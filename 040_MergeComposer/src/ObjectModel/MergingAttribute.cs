/*
 * One attribute criterion made of a category, subcategory and field. RowOrigin is its lookup row,
 * or null if unsaved, and IsDeleted removes it when saving and writing output.
 */
using System;
using System.Data;

namespace MergeComposer.ObjectModel
{
    public class MergingAttribute
    {
        public Int32 MergingAttributeAssumptionID;
        public Int32 MergingAttributeLookupID;
        public MergingCategory Category;
        public MergingSubCategory SubCategory;
        public MergingField Field;
        public DataRow RowOrigin;
        
        public Boolean IsDeleted;
        public override string ToString()
        {
            return Category.Name + ", " + SubCategory.Name + ", " + Field.Name;
        }
    }
}
