// Rules of GeneratedDataset.Utilities that the jobs rest on: next keys and input-DB transactions.
using System;
using System.Data;
using System.Data.OleDb;
using NUnit.Framework;

namespace GeneratedDataset.Tests
{
	/// <summary>
	/// Checks two Utilities behaviours in isolation: next-key selection on a small primary-keyed
	/// table built in memory, and the input DB transaction helpers, seen by counting rows in
	/// tblAdminBoundary after one insert is committed or rolled back.
	/// </summary>
	[TestFixture]
	public class UtilitiesTests : InputDbFixture
	{
		/// <summary>
		/// Builds a one-column int table with that column as primary key, holding the given keys in
		/// order.
		/// </summary>
		private static DataTable Keys(params int[] keys)
		{
			DataTable table = new DataTable();
			table.Columns.Add("ID", typeof(int));
			table.PrimaryKey = new DataColumn[] { table.Columns[0] };
			foreach (int key in keys) table.Rows.Add(key);
			return table;
		}

		[Test]
		public void NextIndexSkipsNegativePlaceholderKeys()
		{
			// Negative keys are skipped: from 3, 7 and -1 the next key is 7 + 1 = 8; with only -1
			// it is 1; and GetFirstIndex gives 3, passing over -1.
			Assert.AreEqual(8, Utilities.GetNextIndex(Keys(3, 7, -1)));
			Assert.AreEqual(1, Utilities.GetNextIndex(Keys(-1)));
			Assert.AreEqual(3, Utilities.GetFirstIndex(Keys(3, 7, -1)));
		}

		private static int CountAdminBoundaries()
		{
			// The command is given the open input DB transaction, because an OleDb command on a
			// connection with a pending transaction must carry that transaction.
			OleDbCommand count = new OleDbCommand("SELECT COUNT(*) FROM tblAdminBoundary", Utilities.InputDbConnection, Utilities.InputDbTransaction);
			Utilities.EnsureConnectionIsOpen();
			return Convert.ToInt32(count.ExecuteScalar());
		}

		private static void InsertAdminBoundary()
		{
			// OleDb binds the "?" placeholders by position, so the parameters must be added in
			// column order.
			OleDbCommand insert = new OleDbCommand("INSERT INTO tblAdminBoundary (AdminBoundaryID, AdminBoundaryName) VALUES (?, ?)", Utilities.InputDbConnection, Utilities.InputDbTransaction);
			insert.Parameters.Add(new OleDbParameter("AdminBoundaryID", (short)5));
			insert.Parameters.Add(new OleDbParameter("AdminBoundaryName", "five"));
			insert.ExecuteNonQuery();
		}

		[Test]
		public void FailingDelegateIsRolledBackAndRethrown()
		{
			Assert.Throws<InvalidOperationException>(delegate
			{
				// The insert is rolled back before the exception leaves WrapDelegateInTransaction,
				// so no row remains and the caller still sees the exception.
				Utilities.WrapDelegateInTransaction(delegate { InsertAdminBoundary(); throw new InvalidOperationException(); }, true);
			});
			Assert.AreEqual(0, CountAdminBoundaries());
		}

		[Test]
		public void CommittedDelegateIsKept()
		{
			// A delegate that returns normally is committed, and the call returns true.
			Assert.IsTrue(Utilities.WrapDelegateInTransaction(InsertAdminBoundary, true));
			Assert.AreEqual(1, CountAdminBoundaries());
		}

		[Test]
		public void RollbackDropsWhatTheOpenTransactionWrote()
		{
			Utilities.BeginInputDbTransaction();
			InsertAdminBoundary();
			Utilities.RollbackTransaction();
			Assert.AreEqual(0, CountAdminBoundaries());
		}
	}
}
