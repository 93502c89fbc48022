// The 048 NUnit tests (UnitTests/, built in tests/Scheduler.Tests) use the loader's internal members.
[assembly: System.Runtime.CompilerServices.InternalsVisibleTo("Scheduler.Tests")]
