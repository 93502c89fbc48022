using System.Xml.Schema;
using System.Xml.XPath;

namespace ArchiveIndexDataset
{
	/// <summary>
	/// Summary description for CompStatus.
	/// </summary>
    public class CompStatus
    {
        /// <summary>
        /// Public fields pair a record key with a status code; the two are not checked against each
        /// other.
        /// </summary>
        public int KeyId;
        public int Status;

        public CompStatus(int keyId, int status)
        {
            this.KeyId = keyId;
            this.Status = status;
        }
    }
}
