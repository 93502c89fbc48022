/*
 * Description attribute that reads its text from the string resources by key, so property-grid
 * help follows the configured UI culture. The text is looked up once, in the constructor, and
 * Description and ToString both return it unchanged.
 */
using System.ComponentModel;
using System.Threading;

namespace ToolboxProperties
{
    //***********************************************************************************

    public class LocalizedDecriptionAttribute : DescriptionAttribute
    {
        private string LocalizedTerm;
        public LocalizedDecriptionAttribute(string StringTableKey)
        {
            // Changes the calling thread's UI culture before the lookup. The change stays on that
            // thread after the constructor returns.
            Thread.CurrentThread.CurrentUICulture = Global.StringUtilities.ci;

            LocalizedTerm = Global.StringUtilities.GetStringResource(StringTableKey);
        }



        public override string Description
        {
            get
            {
                return LocalizedTerm;
            }
        }

        public override string ToString()
        {
            return LocalizedTerm;
        }
    }
}
