/*
 * Abstract NUnit base fixture whose teardown closes the archive index connection once each derived
 * fixture finishes.
 */
using NUnit.Framework;
using Global;
using ArchiveIndexDataset;

[TestFixture]
public abstract class ConnectionFixture
{
    [TestFixtureSetUp]
    public void OpenConnection()
    {
    }

    [TestFixtureTearDown]
    public void CloseConnection()
    {
        ArchiveIndexDataset.Utilities.EnsureConnectionIsClosed();
    }
}
