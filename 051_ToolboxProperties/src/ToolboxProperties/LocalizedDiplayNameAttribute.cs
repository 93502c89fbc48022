/*
 * Display-name attribute that replaces the shown property name with resource text found by key.
 * The thread's UI culture is set before the lookup, and the text is fixed when the attribute is
 * built.
 */
using System.ComponentModel;
using System.Threading;

namespace ToolboxProperties
{
    //***********************************************************************************

    public class LocalizedDiplayNameAttribute : DisplayNameAttribute
    {
        private string LocalizedTerm;
        public LocalizedDiplayNameAttribute(string StringTableKey)
        {
            Thread.CurrentThread.CurrentUICulture = Global.StringUtilities.ci;
                        
            LocalizedTerm = Global.StringUtilities.GetStringResource(StringTableKey);
        }

        /// <summary>
        /// The override ignores any base value, so the grid always shows the resource text.
        /// </summary>
        public override string DisplayName
        {
            get { return LocalizedTerm; }
        }
    }

}
