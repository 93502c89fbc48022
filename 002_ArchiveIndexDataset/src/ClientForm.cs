// Data form of tblClient, the form of the Client controller.

namespace ArchiveIndexDataset
{
	public class ClientForm : ArchiveDataForm<ClientData>
	{
		public ClientForm() : base(true) { }

		public ClientData objClientData
		{
			get { return DataSet; }
		}
	}
}
