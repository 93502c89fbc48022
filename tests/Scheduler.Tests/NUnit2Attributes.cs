// The NUnit 2 fixture attributes the 048 tests use, on NUnit 3's one-time set-up and tear-down.
namespace NUnit.Framework
{
	public class TestFixtureSetUpAttribute : OneTimeSetUpAttribute { }
	public class TestFixtureTearDownAttribute : OneTimeTearDownAttribute { }
}
