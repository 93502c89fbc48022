/*
 * Adds nothing of its own, so NUnit runs every inherited ScheduleItemFixture test and setup again
 * here.
 */
using NUnit.Framework;
using ArchiveIndexDataset;
using Scheduler;
using Logger;
using Global;
using System.Data.OleDb;

namespace Scheduler.UnitTests
{
    [TestFixture]
    public class UpdateResultsFixture : ScheduleItemFixture
    {
        public UpdateResultsFixture()
        {
        }
    }
}
