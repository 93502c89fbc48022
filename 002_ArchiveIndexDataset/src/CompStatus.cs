/*
 * Pairs an integer key with an integer status; its Editable enum gives three of the Utilities
 * schedule statuses new names, so Completed is 0, Referenced 1 and Partial 4.
 */
using System.Xml.Schema;
using System.Xml.XPath;

namespace ArchiveIndexDataset
{
	/// <summary>
	/// Summary description for CompStatus.
	/// </summary>
    public class CompStatus
    {
        public int KeyId;
        public int Status;

        public enum Editable
        {
            Completed = Utilities.ScheduleStatus.Done,
            Referenced = Utilities.ScheduleStatus.InProgress,
            Partial = Utilities.ScheduleStatus.CompletedWithWarnings
        }

        public CompStatus(int keyId, int status)
        {
            this.KeyId = keyId;
            this.Status = status;
        }
    }
}
