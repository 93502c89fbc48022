// Stand-in (placeholder while the Jet stand-in is written): see README.
namespace System.Data.OleDb
{
    public class OleDbConnection { }
}
