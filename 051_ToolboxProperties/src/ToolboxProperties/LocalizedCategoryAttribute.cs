/*
 * Category attribute that looks up its key in the string resources once, when it is built, after
 * setting the thread's UI culture. Properties given the same key fall into one grid group under
 * the translated name.
 */
using System.ComponentModel;
using System.Threading;
using Global;


namespace ToolboxProperties
{
    public class LocalizedCategoryAttribute : CategoryAttribute
    {
        private string LocalizedTerm;
        public LocalizedCategoryAttribute(string Key)
        {
            Thread.CurrentThread.CurrentUICulture = Global.StringUtilities.ci;
            
            LocalizedTerm = Global.StringUtilities.GetStringResource(Key);
        }

        /// <summary>
        /// Returns the resource text whatever value is passed in, so the base category name is
        /// never shown.
        /// </summary>
        protected override string GetLocalizedString(string value)
        {
            return LocalizedTerm;
        }

        public override string ToString()
        {
            return LocalizedTerm;
        }
    }
}
