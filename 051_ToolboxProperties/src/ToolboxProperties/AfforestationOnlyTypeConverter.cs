/*
 * Gives a string property a drop-down of three localized forest-type labels in the property grid,
 * using the same resource keys as PropProcessor.parseAfforestationType, so any label that method
 * returns matches a listed entry.
 */
using System;
using System.ComponentModel;

namespace ToolboxProperties
{
    public  class AfforestationOnlyTypeConverter : StringConverter
    {
        #region Constructor

        public AfforestationOnlyTypeConverter()
            : base()
        {
         
        }

        #endregion

        #region Overriden methods

        public override bool GetStandardValuesSupported(ITypeDescriptorContext context)
        {
            return true;
        }

        public override StandardValuesCollection GetStandardValues(ITypeDescriptorContext context)
        {
            // The labels are looked up on every call. GetStandardValuesExclusive is not
            // overridden, so the grid still accepts typed text that is not in the list.
            String[] values = {Global.StringUtilities.GetStringResource("TBProp_ForestOnly"), 
                               Global.StringUtilities.GetStringResource("TBProp_NonForestOnly"), 
                               Global.StringUtilities.GetStringResource("TBProp_ForestAndNonForest") };

            return new StandardValuesCollection(values);
        }
        #endregion

               
    }
}
