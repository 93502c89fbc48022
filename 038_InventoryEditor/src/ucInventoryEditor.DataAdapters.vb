Option Strict Off
Option Explicit On

Partial Public Class ucInventoryEditor
    Inherits System.Windows.Forms.UserControl


#Region " Windows Form Designer generated code "

#Region "Component initialization"

    ''' <summary>
    ''' Prepares the connection, every command and every data adapter this control uses. It sets
    ''' cn.ConnectionString without creating cn, so cn must already exist and must be closed:
    ''' setting ConnectionString on an open OleDbConnection throws InvalidOperationException.
    ''' Calling it again replaces all commands and adapters with new ones.
    ''' </summary>
    Private Sub initVariables()

        ' Any exception ends setup at the failing statement and is only logged, so the caller gets
        ' no exception. Members assigned after that point keep their earlier values, which is
        ' Nothing on a first call.
        Try
            ' Both indices return to 0 on every call, whatever was selected before.
            intSelectedIndexCboAdmin = 0
            intSelectedIndexCboEco = 0

            'get the file from options.
            Dim sOptions As Global.Options = Global.Options.getInstance("", True)
            strDataSource = sOptions.InputDbPath + sOptions.InputDbFileName

            ' Path.Combine adds the separator when InputDbPath lacks a trailing one, so "data" and
            ' "inv.mdb" give "data\inv.mdb". If the file name is itself rooted, the result is the
            ' file name alone. A null part throws ArgumentNullException, which ends up in the
            ' Catch below.
            strDataSource = IO.Path.Combine(Global.Options.getInstance("", True).InputDbPath, _
                                            Global.Options.getInstance("", True).InputDbFileName)

            ' The Jet 4.0 OLE DB provider can be loaded only by a 32-bit process, so this
            ' connection cannot open in a 64-bit process.
            cn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Password=" + Chr(34) + Chr(34) + ";User ID=Admin;Data Source=" + strDataSource

            '
            'OleDbSelectCommand1
            '
            Me.OleDbSelectCommand1 = New System.Data.OleDb.OleDbCommand
            ' Every command and adapter must be constructed before the blocks below set
            ' CommandText, Connection or Parameters on it. Otherwise those statements throw
            ' NullReferenceException, and the Catch stops setup.
            Me.OleDbInsertCommand1 = New System.Data.OleDb.OleDbCommand
            ' Each update command built here belongs with the select, insert and delete of the
            ' same number. The blocks below set all four against one table and hand them to the
            ' adapter with that number, so a renumbering must change all five members together.
            Me.OleDbUpdateCommand1 = New System.Data.OleDb.OleDbCommand
            Me.OleDbDeleteCommand1 = New System.Data.OleDb.OleDbCommand

            ' Group 2 is set up further down against tblClassifiers and given to
            ' OleDbDataAdapter2. Its update and delete both use the two-placeholder null test on
            ' the nullable columns.
            Me.OleDbSelectCommand2 = New System.Data.OleDb.OleDbCommand
            Me.OleDbInsertCommand2 = New System.Data.OleDb.OleDbCommand
            Me.OleDbUpdateCommand2 = New System.Data.OleDb.OleDbCommand
            Me.OleDbDeleteCommand2 = New System.Data.OleDb.OleDbCommand

            ' Group 3 is configured below for tblClassifierSets and assigned to OleDbDataAdapter3.
            Me.OleDbSelectCommand3 = New System.Data.OleDb.OleDbCommand
            Me.OleDbInsertCommand3 = New System.Data.OleDb.OleDbCommand
            Me.OleDbUpdateCommand3 = New System.Data.OleDb.OleDbCommand
            Me.OleDbDeleteCommand3 = New System.Data.OleDb.OleDbCommand

            ' Group 4 is configured below for tblClassifierSetValues, a table whose rows are
            ' identified by three ID columns together.
            Me.OleDbSelectCommand4 = New System.Data.OleDb.OleDbCommand
            Me.OleDbInsertCommand4 = New System.Data.OleDb.OleDbCommand
            Me.OleDbUpdateCommand4 = New System.Data.OleDb.OleDbCommand
            Me.OleDbDeleteCommand4 = New System.Data.OleDb.OleDbCommand

            ' Group 5 is configured below for tblClassifierValues and assigned to
            ' OleDbDataAdapter5.
            Me.OleDbSelectCommand5 = New System.Data.OleDb.OleDbCommand
            Me.OleDbInsertCommand5 = New System.Data.OleDb.OleDbCommand
            Me.OleDbUpdateCommand5 = New System.Data.OleDb.OleDbCommand
            Me.OleDbDeleteCommand5 = New System.Data.OleDb.OleDbCommand

            ' Group 6 is configured below for tblInventory and assigned to OleDbDataAdapter6.
            Me.OleDbSelectCommand6 = New System.Data.OleDb.OleDbCommand
            Me.OleDbInsertCommand6 = New System.Data.OleDb.OleDbCommand
            Me.OleDbUpdateCommand6 = New System.Data.OleDb.OleDbCommand
            Me.OleDbDeleteCommand6 = New System.Data.OleDb.OleDbCommand

            ' Group 7 is configured below for tblSPU and assigned to OleDbDataAdapter7.
            Me.OleDbSelectCommand7 = New System.Data.OleDb.OleDbCommand
            Me.OleDbInsertCommand7 = New System.Data.OleDb.OleDbCommand
            Me.OleDbUpdateCommand7 = New System.Data.OleDb.OleDbCommand
            Me.OleDbDeleteCommand7 = New System.Data.OleDb.OleDbCommand

            '
            ' OleDbInsertCommand8
            '
            Me.OleDbInsertCommand8 = New System.Data.OleDb.OleDbCommand
            ' Commands 10 and 11 are select-only and get no insert, update or delete counterpart.
            Me.OleDbSelectCommand10 = New System.Data.OleDb.OleDbCommand
            ' OleDbSelectCommand11 later reads tblEcoBoundary for OleDbDataAdapter11, just as
            ' OleDbSelectCommand10 reads tblAdminBoundary for OleDbDataAdapter10.
            Me.OleDbSelectCommand11 = New System.Data.OleDb.OleDbCommand

            ' Adapters 10 and 11 only read the boundary tables. Calling Update on them with
            ' changed rows throws InvalidOperationException because they have no modifying
            ' commands.
            Me.OleDbDataAdapter1 = New System.Data.OleDb.OleDbDataAdapter
            ' Each adapter from 1 to 7 later receives the four commands with its own number. A
            ' newly constructed adapter has no SelectCommand, so calling Fill on it before those
            ' assignments run throws InvalidOperationException.
            Me.OleDbDataAdapter2 = New System.Data.OleDb.OleDbDataAdapter
            Me.OleDbDataAdapter3 = New System.Data.OleDb.OleDbDataAdapter
            Me.OleDbDataAdapter4 = New System.Data.OleDb.OleDbDataAdapter
            Me.OleDbDataAdapter5 = New System.Data.OleDb.OleDbDataAdapter
            Me.OleDbDataAdapter6 = New System.Data.OleDb.OleDbDataAdapter
            Me.OleDbDataAdapter7 = New System.Data.OleDb.OleDbDataAdapter
            Me.OleDbDataAdapter10 = New System.Data.OleDb.OleDbDataAdapter
            Me.OleDbDataAdapter11 = New System.Data.OleDb.OleDbDataAdapter
            '
            'OleDbSelectCommand1
            '
            Me.OleDbSelectCommand1.CommandText = "SELECT AgeClassID, AgeClassNo, AgeClassSize, Description FROM tblAgeClass"
            ' Every command shares the single connection cn. Fill and Update open cn when it is
            ' closed and close it again afterwards, but they leave an already open connection
            ' open.
            Me.OleDbSelectCommand1.Connection = Me.cn
            '
            'OleDbInsertCommand1
            '
            Me.OleDbInsertCommand1.CommandText = "INSERT INTO tblAgeClass(AgeClassID, AgeClassNo, AgeClassSize, Description) VALUES" & _
            " (?, ?, ?, ?)"
            ' Insert1 sends every column from the row's Current version, the key AgeClassID
            ' included. If the database rejects a value, the resulting OleDbException comes out of
            ' DataAdapter.Update.
            Me.OleDbInsertCommand1.Connection = Me.cn
            ' OLE DB binds parameters by position, not by name: each "?" takes the next parameter
            ' added. The order of Parameters.Add calls must therefore match the order of the
            ' placeholders exactly. The precision argument is the largest digit count of the type.
            ' SmallInt gets 5 because its maximum, 32767, has 5 digits.
            Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("AgeClassID", System.Data.OleDb.OleDbType.SmallInt, 0, System.Data.ParameterDirection.Input, False, CType(5, Byte), CType(0, Byte), "AgeClassID", System.Data.DataRowVersion.Current, Nothing))
            ' AgeClassNo is added second because it fills the second "?" of the VALUES list.
            ' Swapping two Add calls of the same type would raise no error and would store each
            ' value in the other column.
            Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("AgeClassNo", System.Data.OleDb.OleDbType.SmallInt, 0, System.Data.ParameterDirection.Input, False, CType(5, Byte), CType(0, Byte), "AgeClassNo", System.Data.DataRowVersion.Current, Nothing))
            ' Single gets precision 7, the number of significant decimal digits a single-precision
            ' float holds.
            Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("AgeClassSize", System.Data.OleDb.OleDbType.[Single], 0, System.Data.ParameterDirection.Input, False, CType(7, Byte), CType(0, Byte), "AgeClassSize", System.Data.DataRowVersion.Current, Nothing))
            ' Description is sent as a Unicode string capped at 50 characters by the parameter
            ' size. Its value comes from the Current version of the row's Description column.
            Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Description", System.Data.OleDb.OleDbType.VarWChar, 50, "Description"))
            '
            'OleDbUpdateCommand1
            '
            Me.OleDbUpdateCommand1.CommandText = "UPDATE tblAgeClass SET AgeClassID = ?, AgeClassNo = ?, AgeClassSize = ?, Description = ? " & _
            "WHERE (AgeClassID = ?) AND (AgeClassNo = ?) AND (AgeClassSize = ?) AND (Description = ?)"
            ' Update1 has 8 placeholders: four in SET, read from the Current row, and four in
            ' WHERE, read from the Original row. Its WHERE has no IS NULL branch, so a column that
            ' was null when loaded never satisfies "= ?". The update then affects zero rows, and
            ' DataAdapter.Update reports that as DBConcurrencyException.
            Me.OleDbUpdateCommand1.Connection = Me.cn
            ' The first four parameters fill the SET list in the order it is written. AgeClassID
            ' is among them, so a changed key is written while WHERE still finds the row by its
            ' Original AgeClassID.
            Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("AgeClassID", System.Data.OleDb.OleDbType.SmallInt, 0, System.Data.ParameterDirection.Input, False, CType(5, Byte), CType(0, Byte), "AgeClassID", System.Data.DataRowVersion.Current, Nothing))
            Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("AgeClassNo", System.Data.OleDb.OleDbType.SmallInt, 0, System.Data.ParameterDirection.Input, False, CType(5, Byte), CType(0, Byte), "AgeClassNo", System.Data.DataRowVersion.Current, Nothing))
            Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("AgeClassSize", System.Data.OleDb.OleDbType.[Single], 0, System.Data.ParameterDirection.Input, False, CType(7, Byte), CType(0, Byte), "AgeClassSize", System.Data.DataRowVersion.Current, Nothing))
            Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Description", System.Data.OleDb.OleDbType.VarWChar, 50, "Description"))
            ' From here on the parameters read DataRowVersion.Original. Example: a row loaded with
            ' AgeClassNo 3 and edited to 4 sends 4 for SET and 3 for WHERE, so it is found only
            ' while the table still holds 3.
            Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_AgeClassID", System.Data.OleDb.OleDbType.SmallInt, 0, System.Data.ParameterDirection.Input, False, CType(5, Byte), CType(0, Byte), "AgeClassID", System.Data.DataRowVersion.Original, Nothing))
            Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_AgeClassNo", System.Data.OleDb.OleDbType.SmallInt, 0, System.Data.ParameterDirection.Input, False, CType(5, Byte), CType(0, Byte), "AgeClassNo", System.Data.DataRowVersion.Original, Nothing))
            ' Original_AgeClassSize has the same type and precision as the SET parameter for
            ' AgeClassSize. Both values are therefore sent as Single.
            Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_AgeClassSize", System.Data.OleDb.OleDbType.[Single], 0, System.Data.ParameterDirection.Input, False, CType(7, Byte), CType(0, Byte), "AgeClassSize", System.Data.DataRowVersion.Original, Nothing))
            ' This overload also takes precision and scale. For a VarWChar parameter both are 0,
            ' and only the size 50 and SourceVersion Original affect what is sent.
            Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_Description", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "Description", System.Data.DataRowVersion.Original, Nothing))
            '
            'OleDbDeleteCommand1
            '
            Me.OleDbDeleteCommand1.CommandText = "DELETE FROM tblAgeClass WHERE (AgeClassID = ?) AND (AgeClassNo = ?) AND (AgeClassSize = ?" & _
            ") AND (Description = ?)"
            ' Delete1 binds only Original values. A Deleted DataRow has no Current version, and
            ' reading Current from such a row throws, so these parameters must stay on Original.
            Me.OleDbDeleteCommand1.Connection = Me.cn
            ' The four parameters fill the WHERE placeholders in the order written: AgeClassID,
            ' AgeClassNo, AgeClassSize, Description.
            Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_AgeClassID", System.Data.OleDb.OleDbType.SmallInt, 0, System.Data.ParameterDirection.Input, False, CType(5, Byte), CType(0, Byte), "AgeClassID", System.Data.DataRowVersion.Original, Nothing))
            Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_AgeClassNo", System.Data.OleDb.OleDbType.SmallInt, 0, System.Data.ParameterDirection.Input, False, CType(5, Byte), CType(0, Byte), "AgeClassNo", System.Data.DataRowVersion.Original, Nothing))
            Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_AgeClassSize", System.Data.OleDb.OleDbType.[Single], 0, System.Data.ParameterDirection.Input, False, CType(7, Byte), CType(0, Byte), "AgeClassSize", System.Data.DataRowVersion.Original, Nothing))
            Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_Description", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "Description", System.Data.DataRowVersion.Original, Nothing))
            '
            'OleDbSelectCommand2
            '
            Me.OleDbSelectCommand2.CommandText = "SELECT ClassifierID, Name, RepdOrderDist, RepdOrderInd, RepdOrderSVOs FROM tblCla" & _
            "ssifiers"
            ' The select names its five columns explicitly, so Fill creates exactly these columns,
            ' in this order, in the DataTable that adapter 2 maps to tblClassifiers.
            Me.OleDbSelectCommand2.Connection = Me.cn
            '
            'OleDbInsertCommand2
            '
            Me.OleDbInsertCommand2.CommandText = "INSERT INTO tblClassifiers(ClassifierID, Name, RepdOrderDist, RepdOrderInd, RepdO" & _
            "rderSVOs) VALUES (?, ?, ?, ?, ?)"
            ' Insert2 has 5 placeholders, one for each listed column, and the five Add calls below
            ' follow the column list exactly.
            Me.OleDbInsertCommand2.Connection = Me.cn
            ' The row must carry its own ClassifierID. The insert sends the key value and reads
            ' nothing back from the database.
            Me.OleDbInsertCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("ClassifierID", System.Data.OleDb.OleDbType.SmallInt, 0, System.Data.ParameterDirection.Input, False, CType(5, Byte), CType(0, Byte), "ClassifierID", System.Data.DataRowVersion.Current, Nothing))
            ' Name is the second placeholder. A Name longer than 50 characters is cut to the
            ' parameter size before it is sent.
            Me.OleDbInsertCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("Name", System.Data.OleDb.OleDbType.VarWChar, 50, "Name"))
            ' UnsignedTinyInt gets precision 3 because its range is 0 to 255.
            Me.OleDbInsertCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("RepdOrderDist", System.Data.OleDb.OleDbType.UnsignedTinyInt, 0, System.Data.ParameterDirection.Input, False, CType(3, Byte), CType(0, Byte), "RepdOrderDist", System.Data.DataRowVersion.Current, Nothing))
            ' RepdOrderInd and RepdOrderSVOs take the fourth and fifth placeholders, matching
            ' their places in the INSERT column list.
            Me.OleDbInsertCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("RepdOrderInd", System.Data.OleDb.OleDbType.UnsignedTinyInt, 0, System.Data.ParameterDirection.Input, False, CType(3, Byte), CType(0, Byte), "RepdOrderInd", System.Data.DataRowVersion.Current, Nothing))
            Me.OleDbInsertCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("RepdOrderSVOs", System.Data.OleDb.OleDbType.UnsignedTinyInt, 0, System.Data.ParameterDirection.Input, False, CType(3, Byte), CType(0, Byte), "RepdOrderSVOs", System.Data.DataRowVersion.Current, Nothing))
            '
            'OleDbUpdateCommand2
            '
            Me.OleDbUpdateCommand2.CommandText = "UPDATE tblClassifiers SET ClassifierID = ?, Name = ?, RepdOrderDist = ?, RepdOrder" & _
            "Ind = ?, RepdOrderSVOs = ? WHERE (ClassifierID = ?) AND (Name = ? OR ? IS NULL AN" & _
            "D Name IS NULL) AND (RepdOrderDist = ? OR ? IS NULL AND RepdOrderDist IS NULL) A" & _
            "ND (RepdOrderInd = ? OR ? IS NULL AND RepdOrderInd IS NULL) AND (RepdOrderSVOs =" & _
            " ? OR ? IS NULL AND RepdOrderSVOs IS NULL)"
            ' There are 14 placeholders in all: 5 in SET and 9 in WHERE. The WHERE part has one
            ' for ClassifierID and two for each of the four nullable columns. Parameters 151 to
            ' 164 follow that same order.
            Me.OleDbUpdateCommand2.Connection = Me.cn
            ' The SET placeholders take ClassifierID, Name and the three RepdOrder columns from
            ' the Current row, in the order the SET list names them.
            Me.OleDbUpdateCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("ClassifierID", System.Data.OleDb.OleDbType.SmallInt, 0, System.Data.ParameterDirection.Input, False, CType(5, Byte), CType(0, Byte), "ClassifierID", System.Data.DataRowVersion.Current, Nothing))
            ' Name uses the short constructor, which defaults Direction to Input and SourceVersion
            ' to Current. It therefore behaves like the longer-form SET parameters around it.
            Me.OleDbUpdateCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("Name", System.Data.OleDb.OleDbType.VarWChar, 50, "Name"))
            Me.OleDbUpdateCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("RepdOrderDist", System.Data.OleDb.OleDbType.UnsignedTinyInt, 0, System.Data.ParameterDirection.Input, False, CType(3, Byte), CType(0, Byte), "RepdOrderDist", System.Data.DataRowVersion.Current, Nothing))
            Me.OleDbUpdateCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("RepdOrderInd", System.Data.OleDb.OleDbType.UnsignedTinyInt, 0, System.Data.ParameterDirection.Input, False, CType(3, Byte), CType(0, Byte), "RepdOrderInd", System.Data.DataRowVersion.Current, Nothing))
            ' This is the fifth and last SET parameter. Every parameter after it fills the WHERE
            ' clause.
            Me.OleDbUpdateCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("RepdOrderSVOs", System.Data.OleDb.OleDbType.UnsignedTinyInt, 0, System.Data.ParameterDirection.Input, False, CType(3, Byte), CType(0, Byte), "RepdOrderSVOs", System.Data.DataRowVersion.Current, Nothing))
            ' SET parameters read the Current version of the row and WHERE parameters read the
            ' Original version. The update therefore changes a row only if it still holds the
            ' values first loaded. If another writer changed it meanwhile, zero rows are affected
            ' and DataAdapter.Update raises DBConcurrencyException.
            Me.OleDbUpdateCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ClassifierID", System.Data.OleDb.OleDbType.SmallInt, 0, System.Data.ParameterDirection.Input, False, CType(5, Byte), CType(0, Byte), "ClassifierID", System.Data.DataRowVersion.Original, Nothing))
            ' Example: if Name was null when loaded, Original_Name and Original_Name1 both send
            ' null. "Name = null" is not true, but "null IS NULL AND Name IS NULL" is, so the row
            ' still matches. If Name was loaded as 'Pine', only the first branch can match, and
            ' only while the table still holds 'Pine'.
            Me.OleDbUpdateCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_Name", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "Name", System.Data.DataRowVersion.Original, Nothing))
            ' In SQL, NULL = NULL is not true, so a nullable column needs "X = ? OR ? IS NULL AND
            ' X IS NULL". AND binds tighter than OR, so this reads as (X = ?) OR (? IS NULL AND X
            ' IS NULL). Both placeholders need the same original value, which is why Name is bound
            ' twice, as Original_Name and Original_Name1. The same holds for each "...1" parameter
            ' below.
            Me.OleDbUpdateCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_Name1", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "Name", System.Data.DataRowVersion.Original, Nothing))
            ' RepdOrderDist is bound as a pair in the same way: the first parameter fills
            ' "RepdOrderDist = ?" and the second fills "? IS NULL". Dropping either one would move
            ' every later value onto the wrong placeholder.
            Me.OleDbUpdateCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RepdOrderDist", System.Data.OleDb.OleDbType.UnsignedTinyInt, 0, System.Data.ParameterDirection.Input, False, CType(3, Byte), CType(0, Byte), "RepdOrderDist", System.Data.DataRowVersion.Original, Nothing))
            Me.OleDbUpdateCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RepdOrderDist1", System.Data.OleDb.OleDbType.UnsignedTinyInt, 0, System.Data.ParameterDirection.Input, False, CType(3, Byte), CType(0, Byte), "RepdOrderDist", System.Data.DataRowVersion.Original, Nothing))
            ' The RepdOrderInd pair fills the third null-aware group of the WHERE text.
            Me.OleDbUpdateCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RepdOrderInd", System.Data.OleDb.OleDbType.UnsignedTinyInt, 0, System.Data.ParameterDirection.Input, False, CType(3, Byte), CType(0, Byte), "RepdOrderInd", System.Data.DataRowVersion.Original, Nothing))
            Me.OleDbUpdateCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RepdOrderInd1", System.Data.OleDb.OleDbType.UnsignedTinyInt, 0, System.Data.ParameterDirection.Input, False, CType(3, Byte), CType(0, Byte), "RepdOrderInd", System.Data.DataRowVersion.Original, Nothing))
            ' The RepdOrderSVOs pair is the thirteenth and fourteenth parameter, matching the last
            ' two placeholders of the WHERE text.
            Me.OleDbUpdateCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RepdOrderSVOs", System.Data.OleDb.OleDbType.UnsignedTinyInt, 0, System.Data.ParameterDirection.Input, False, CType(3, Byte), CType(0, Byte), "RepdOrderSVOs", System.Data.DataRowVersion.Original, Nothing))
            Me.OleDbUpdateCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RepdOrderSVOs1", System.Data.OleDb.OleDbType.UnsignedTinyInt, 0, System.Data.ParameterDirection.Input, False, CType(3, Byte), CType(0, Byte), "RepdOrderSVOs", System.Data.DataRowVersion.Original, Nothing))
            '
            'OleDbDeleteCommand2
            '
            Me.OleDbDeleteCommand2.CommandText = "DELETE FROM tblClassifiers WHERE (ClassifierID = ?) AND (Name = ? OR ? IS NULL AN" & _
            "D Name IS NULL) AND (RepdOrderDist = ? OR ? IS NULL AND RepdOrderDist IS NULL) A" & _
            "ND (RepdOrderInd = ? OR ? IS NULL AND RepdOrderInd IS NULL) AND (RepdOrderSVOs =" & _
            " ? OR ? IS NULL AND RepdOrderSVOs IS NULL)"
            ' The delete has the same 9-placeholder WHERE as the update, and parameters 173 to 181
            ' follow the same order. A row deleted or changed by someone else matches nothing and
            ' raises DBConcurrencyException.
            Me.OleDbDeleteCommand2.Connection = Me.cn
            ' The first WHERE placeholder of the delete takes the row's Original ClassifierID. A
            ' row whose key was edited and then deleted is still targeted under the key it was
            ' loaded with.
            Me.OleDbDeleteCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ClassifierID", System.Data.OleDb.OleDbType.SmallInt, 0, System.Data.ParameterDirection.Input, False, CType(5, Byte), CType(0, Byte), "ClassifierID", System.Data.DataRowVersion.Original, Nothing))
            ' Name is again bound twice, once for "Name = ?" and once for "? IS NULL". The same
            ' pairing repeats for each of the three RepdOrder columns below.
            Me.OleDbDeleteCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_Name", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "Name", System.Data.DataRowVersion.Original, Nothing))
            Me.OleDbDeleteCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_Name1", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "Name", System.Data.DataRowVersion.Original, Nothing))
            Me.OleDbDeleteCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RepdOrderDist", System.Data.OleDb.OleDbType.UnsignedTinyInt, 0, System.Data.ParameterDirection.Input, False, CType(3, Byte), CType(0, Byte), "RepdOrderDist", System.Data.DataRowVersion.Original, Nothing))
            Me.OleDbDeleteCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RepdOrderDist1", System.Data.OleDb.OleDbType.UnsignedTinyInt, 0, System.Data.ParameterDirection.Input, False, CType(3, Byte), CType(0, Byte), "RepdOrderDist", System.Data.DataRowVersion.Original, Nothing))
            Me.OleDbDeleteCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RepdOrderInd", System.Data.OleDb.OleDbType.UnsignedTinyInt, 0, System.Data.ParameterDirection.Input, False, CType(3, Byte), CType(0, Byte), "RepdOrderInd", System.Data.DataRowVersion.Original, Nothing))
            Me.OleDbDeleteCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RepdOrderInd1", System.Data.OleDb.OleDbType.UnsignedTinyInt, 0, System.Data.ParameterDirection.Input, False, CType(3, Byte), CType(0, Byte), "RepdOrderInd", System.Data.DataRowVersion.Original, Nothing))
            Me.OleDbDeleteCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RepdOrderSVOs", System.Data.OleDb.OleDbType.UnsignedTinyInt, 0, System.Data.ParameterDirection.Input, False, CType(3, Byte), CType(0, Byte), "RepdOrderSVOs", System.Data.DataRowVersion.Original, Nothing))
            Me.OleDbDeleteCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RepdOrderSVOs1", System.Data.OleDb.OleDbType.UnsignedTinyInt, 0, System.Data.ParameterDirection.Input, False, CType(3, Byte), CType(0, Byte), "RepdOrderSVOs", System.Data.DataRowVersion.Original, Nothing))
            '
            'OleDbSelectCommand3
            '
            Me.OleDbSelectCommand3.CommandText = "SELECT ClassifierSetID, Name, HasGrowthCurve FROM tblClassifierSets"
            ' Fill reads three columns from tblClassifierSets into the DataTable named by adapter
            ' 3's mapping.
            Me.OleDbSelectCommand3.Connection = Me.cn
            '
            'OleDbInsertCommand3
            '
            Me.OleDbInsertCommand3.CommandText = "INSERT INTO tblClassifierSets(ClassifierSetID, Name, HasGrowthCurve) VALUES (?, ?" & _
            ", ?)"
            ' Insert3 has 3 placeholders, bound in the column-list order ClassifierSetID, Name,
            ' HasGrowthCurve.
            Me.OleDbInsertCommand3.Connection = Me.cn
            ' Integer gets precision 10 because its maximum, 2147483647, has 10 digits.
            Me.OleDbInsertCommand3.Parameters.Add(New System.Data.OleDb.OleDbParameter("ClassifierSetID", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "ClassifierSetID", System.Data.DataRowVersion.Current, Nothing))
            ' Size 0 sets no fixed length for Name here, so the size is inferred from the value
            ' sent.
            Me.OleDbInsertCommand3.Parameters.Add(New System.Data.OleDb.OleDbParameter("Name", System.Data.OleDb.OleDbType.VarWChar, 0, "Name"))
            ' HasGrowthCurve is a Boolean parameter with size 2, read from the column of the same
            ' name.
            Me.OleDbInsertCommand3.Parameters.Add(New System.Data.OleDb.OleDbParameter("HasGrowthCurve", System.Data.OleDb.OleDbType.Boolean, 2, "HasGrowthCurve"))
            '
            'OleDbUpdateCommand3
            '
            Me.OleDbUpdateCommand3.CommandText = "UPDATE tblClassifierSets SET ClassifierSetID = ?, Name = ?, HasGrowthCurve = ? WH" & _
            "ERE (ClassifierSetID = ?) AND (Name = ? OR ? IS NULL AND Name IS NULL) AND (HasG" & _
            "rowthCurve = ?)"
            ' There are 7 placeholders: 3 in SET, then ClassifierSetID, two for Name and one for
            ' HasGrowthCurve. HasGrowthCurve has no IS NULL branch, so a row whose HasGrowthCurve
            ' is null never matches this update.
            Me.OleDbUpdateCommand3.Connection = Me.cn
            ' The SET list uses the Current ClassifierSetID, so the key can change while the WHERE
            ' clause still finds the row by its Original value.
            Me.OleDbUpdateCommand3.Parameters.Add(New System.Data.OleDb.OleDbParameter("ClassifierSetID", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "ClassifierSetID", System.Data.DataRowVersion.Current, Nothing))
            ' Name keeps size 0 here, as in the insert, so the parameter sets no length limit on
            ' it.
            Me.OleDbUpdateCommand3.Parameters.Add(New System.Data.OleDb.OleDbParameter("Name", System.Data.OleDb.OleDbType.VarWChar, 0, "Name"))
            ' HasGrowthCurve is the last SET placeholder and the third parameter. The four
            ' Original parameters that follow fill the WHERE clause.
            Me.OleDbUpdateCommand3.Parameters.Add(New System.Data.OleDb.OleDbParameter("HasGrowthCurve", System.Data.OleDb.OleDbType.Boolean, 2, "HasGrowthCurve"))
            ' Original_ClassifierSetID fills "(ClassifierSetID = ?)", the first WHERE placeholder.
            Me.OleDbUpdateCommand3.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ClassifierSetID", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "ClassifierSetID", System.Data.DataRowVersion.Original, Nothing))
            ' Original_Name and Original_Name1 fill the two Name placeholders. A set loaded with a
            ' null Name matches through "? IS NULL AND Name IS NULL". A set loaded with a name
            ' matches only while that name is unchanged in the table.
            Me.OleDbUpdateCommand3.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_Name", System.Data.OleDb.OleDbType.VarWChar, 0, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "Name", System.Data.DataRowVersion.Original, Nothing))
            Me.OleDbUpdateCommand3.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_Name1", System.Data.OleDb.OleDbType.VarWChar, 0, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "Name", System.Data.DataRowVersion.Original, Nothing))
            ' Original_HasGrowthCurve is compared with a plain "=". A change to this flag by
            ' another writer therefore also makes the update affect zero rows.
            Me.OleDbUpdateCommand3.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_HasGrowthCurve", System.Data.OleDb.OleDbType.Boolean, 2, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "HasGrowthCurve", System.Data.DataRowVersion.Original, Nothing))
            '
            'OleDbDeleteCommand3
            '
            Me.OleDbDeleteCommand3.CommandText = "DELETE FROM tblClassifierSets WHERE (ClassifierSetID = ?) AND (Name = ? OR ? IS N" & _
            "ULL AND Name IS NULL) AND (HasGrowthCurve = ?)"
            ' There are 4 placeholders, in the same order as the WHERE part of the update.
            Me.OleDbDeleteCommand3.Connection = Me.cn
            ' Delete3's four parameters mirror the last four of Update3: the key, two for Name and
            ' one for HasGrowthCurve, all taken from the Original version.
            Me.OleDbDeleteCommand3.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ClassifierSetID", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "ClassifierSetID", System.Data.DataRowVersion.Original, Nothing))
            Me.OleDbDeleteCommand3.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_Name", System.Data.OleDb.OleDbType.VarWChar, 0, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "Name", System.Data.DataRowVersion.Original, Nothing))
            Me.OleDbDeleteCommand3.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_Name1", System.Data.OleDb.OleDbType.VarWChar, 0, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "Name", System.Data.DataRowVersion.Original, Nothing))
            Me.OleDbDeleteCommand3.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_HasGrowthCurve", System.Data.OleDb.OleDbType.Boolean, 2, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "HasGrowthCurve", System.Data.DataRowVersion.Original, Nothing))
            '
            'OleDbSelectCommand4
            '
            Me.OleDbSelectCommand4.CommandText = "SELECT ClassifierID, ClassifierSetID, ClassifierValueID FROM tblClassifierSetValu" & _
            "es"
            ' The select, insert, update and delete for tblClassifierSetValues all name the same
            ' three ID columns and no others.
            Me.OleDbSelectCommand4.Connection = Me.cn
            '
            'OleDbInsertCommand4
            '
            Me.OleDbInsertCommand4.CommandText = "INSERT INTO tblClassifierSetValues(ClassifierID, ClassifierSetID, ClassifierValue" & _
            "ID) VALUES (?, ?, ?)"
            ' Insert4 has 3 placeholders and no text column, so every value is sent as SmallInt or
            ' Integer.
            Me.OleDbInsertCommand4.Connection = Me.cn
            ' The insert order ClassifierID, ClassifierSetID, ClassifierValueID follows the INSERT
            ' column list. It differs from the order in the table mapping, which does not matter
            ' because the mapping is matched by name.
            Me.OleDbInsertCommand4.Parameters.Add(New System.Data.OleDb.OleDbParameter("ClassifierID", System.Data.OleDb.OleDbType.SmallInt, 0, System.Data.ParameterDirection.Input, False, CType(5, Byte), CType(0, Byte), "ClassifierID", System.Data.DataRowVersion.Current, Nothing))
            ' ClassifierSetID is sent as Integer with precision 10, while the two IDs around it
            ' are SmallInt. Because binding is by position, each type has to stay next to its own
            ' placeholder.
            Me.OleDbInsertCommand4.Parameters.Add(New System.Data.OleDb.OleDbParameter("ClassifierSetID", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "ClassifierSetID", System.Data.DataRowVersion.Current, Nothing))
            Me.OleDbInsertCommand4.Parameters.Add(New System.Data.OleDb.OleDbParameter("ClassifierValueID", System.Data.OleDb.OleDbType.SmallInt, 0, System.Data.ParameterDirection.Input, False, CType(5, Byte), CType(0, Byte), "ClassifierValueID", System.Data.DataRowVersion.Current, Nothing))
            '
            'OleDbUpdateCommand4
            '
            Me.OleDbUpdateCommand4.CommandText = "UPDATE tblClassifierSetValues SET ClassifierID = ?, ClassifierSetID = ?, Classifi" & _
            "erValueID = ? WHERE (ClassifierID = ?) AND (ClassifierSetID = ?) AND (Classifier" & _
            "ValueID = ?)"
            ' All three columns appear in WHERE, so the row is located by the full combination of
            ' the three IDs. Changing any one of them is matched against the Original values.
            Me.OleDbUpdateCommand4.Connection = Me.cn
            ' The three SET parameters read Current values in the SET order ClassifierID,
            ' ClassifierSetID, ClassifierValueID.
            Me.OleDbUpdateCommand4.Parameters.Add(New System.Data.OleDb.OleDbParameter("ClassifierID", System.Data.OleDb.OleDbType.SmallInt, 0, System.Data.ParameterDirection.Input, False, CType(5, Byte), CType(0, Byte), "ClassifierID", System.Data.DataRowVersion.Current, Nothing))
            Me.OleDbUpdateCommand4.Parameters.Add(New System.Data.OleDb.OleDbParameter("ClassifierSetID", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "ClassifierSetID", System.Data.DataRowVersion.Current, Nothing))
            Me.OleDbUpdateCommand4.Parameters.Add(New System.Data.OleDb.OleDbParameter("ClassifierValueID", System.Data.OleDb.OleDbType.SmallInt, 0, System.Data.ParameterDirection.Input, False, CType(5, Byte), CType(0, Byte), "ClassifierValueID", System.Data.DataRowVersion.Current, Nothing))
            ' The three WHERE parameters repeat that order with Original values. Example: changing
            ' ClassifierValueID from 2 to 5 sends 5 in SET and 2 in WHERE, so the row updated is
            ' the one still holding 2.
            Me.OleDbUpdateCommand4.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ClassifierID", System.Data.OleDb.OleDbType.SmallInt, 0, System.Data.ParameterDirection.Input, False, CType(5, Byte), CType(0, Byte), "ClassifierID", System.Data.DataRowVersion.Original, Nothing))
            Me.OleDbUpdateCommand4.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ClassifierSetID", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "ClassifierSetID", System.Data.DataRowVersion.Original, Nothing))
            Me.OleDbUpdateCommand4.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ClassifierValueID", System.Data.OleDb.OleDbType.SmallInt, 0, System.Data.ParameterDirection.Input, False, CType(5, Byte), CType(0, Byte), "ClassifierValueID", System.Data.DataRowVersion.Original, Nothing))
            '
            'OleDbDeleteCommand4
            '
            Me.OleDbDeleteCommand4.CommandText = "DELETE FROM tblClassifierSetValues WHERE (ClassifierID = ?) AND (ClassifierSetID " & _
            "= ?) AND (ClassifierValueID = ?)"
            ' Delete4 removes only the row whose three IDs equal the Original values. None of
            ' these columns has an IS NULL branch, so a row with a null ID is never matched.
            Me.OleDbDeleteCommand4.Connection = Me.cn
            Me.OleDbDeleteCommand4.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ClassifierID", System.Data.OleDb.OleDbType.SmallInt, 0, System.Data.ParameterDirection.Input, False, CType(5, Byte), CType(0, Byte), "ClassifierID", System.Data.DataRowVersion.Original, Nothing))
            Me.OleDbDeleteCommand4.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ClassifierSetID", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "ClassifierSetID", System.Data.DataRowVersion.Original, Nothing))
            Me.OleDbDeleteCommand4.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ClassifierValueID", System.Data.OleDb.OleDbType.SmallInt, 0, System.Data.ParameterDirection.Input, False, CType(5, Byte), CType(0, Byte), "ClassifierValueID", System.Data.DataRowVersion.Original, Nothing))
            '
            'OleDbSelectCommand5
            '
            Me.OleDbSelectCommand5.CommandText = "SELECT ClassifierID, ClassifierValueID, Description, Name FROM tblClassifierValue" & _
            "s"
            ' The select lists ClassifierID, ClassifierValueID, Description, Name, and adapter 5's
            ' mapping lists the same columns by name. Either order can change without breaking the
            ' other.
            Me.OleDbSelectCommand5.Connection = Me.cn
            '
            'OleDbInsertCommand5
            '
            Me.OleDbInsertCommand5.CommandText = "INSERT INTO tblClassifierValues(ClassifierID, ClassifierValueID, Description, Nam" & _
            "e) VALUES (?, ?, ?, ?)"
            ' Insert5 has 4 placeholders, matching the four listed columns.
            Me.OleDbInsertCommand5.Connection = Me.cn
            ' Values are sent in the INSERT column order: ClassifierID, ClassifierValueID,
            ' Description, Name.
            Me.OleDbInsertCommand5.Parameters.Add(New System.Data.OleDb.OleDbParameter("ClassifierID", System.Data.OleDb.OleDbType.SmallInt, 0, System.Data.ParameterDirection.Input, False, CType(5, Byte), CType(0, Byte), "ClassifierID", System.Data.DataRowVersion.Current, Nothing))
            ' ClassifierValueID is taken from the row like ClassifierID. Both IDs of a new row
            ' therefore come from the row's own values, not from the database.
            Me.OleDbInsertCommand5.Parameters.Add(New System.Data.OleDb.OleDbParameter("ClassifierValueID", System.Data.OleDb.OleDbType.SmallInt, 0, System.Data.ParameterDirection.Input, False, CType(5, Byte), CType(0, Byte), "ClassifierValueID", System.Data.DataRowVersion.Current, Nothing))
            Me.OleDbInsertCommand5.Parameters.Add(New System.Data.OleDb.OleDbParameter("Description", System.Data.OleDb.OleDbType.VarWChar, 50, "Description"))
            ' Name allows up to 255 characters here, while Description allows 50. Both are set by
            ' the parameter sizes.
            Me.OleDbInsertCommand5.Parameters.Add(New System.Data.OleDb.OleDbParameter("Name", System.Data.OleDb.OleDbType.VarWChar, 255, "Name"))
            '
            'OleDbUpdateCommand5
            '
            Me.OleDbUpdateCommand5.CommandText = "UPDATE tblClassifierValues SET ClassifierID = ?, ClassifierValueID = ?, Descripti" & _
            "on = ?, Name = ? WHERE (ClassifierID = ?) AND (ClassifierValueID = ?) AND (Descr" & _
            "iption = ? OR ? IS NULL AND Description IS NULL) AND (Name = ? OR ? IS NULL AND " & _
            "Name IS NULL)"
            ' There are 10 placeholders: 4 in SET, then both IDs, then two each for the nullable
            ' Description and Name. Parameters 281 to 290 follow that order.
            Me.OleDbUpdateCommand5.Connection = Me.cn
            ' The SET part takes the four Current values in SET order. The Description and Name
            ' sizes, 50 and 255, match those of the insert.
            Me.OleDbUpdateCommand5.Parameters.Add(New System.Data.OleDb.OleDbParameter("ClassifierID", System.Data.OleDb.OleDbType.SmallInt, 0, System.Data.ParameterDirection.Input, False, CType(5, Byte), CType(0, Byte), "ClassifierID", System.Data.DataRowVersion.Current, Nothing))
            Me.OleDbUpdateCommand5.Parameters.Add(New System.Data.OleDb.OleDbParameter("ClassifierValueID", System.Data.OleDb.OleDbType.SmallInt, 0, System.Data.ParameterDirection.Input, False, CType(5, Byte), CType(0, Byte), "ClassifierValueID", System.Data.DataRowVersion.Current, Nothing))
            Me.OleDbUpdateCommand5.Parameters.Add(New System.Data.OleDb.OleDbParameter("Description", System.Data.OleDb.OleDbType.VarWChar, 50, "Description"))
            Me.OleDbUpdateCommand5.Parameters.Add(New System.Data.OleDb.OleDbParameter("Name", System.Data.OleDb.OleDbType.VarWChar, 255, "Name"))
            ' WHERE starts with the two IDs from the Original version. Together they locate the
            ' row, and the remaining four parameters check Description and Name.
            Me.OleDbUpdateCommand5.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ClassifierID", System.Data.OleDb.OleDbType.SmallInt, 0, System.Data.ParameterDirection.Input, False, CType(5, Byte), CType(0, Byte), "ClassifierID", System.Data.DataRowVersion.Original, Nothing))
            Me.OleDbUpdateCommand5.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ClassifierValueID", System.Data.OleDb.OleDbType.SmallInt, 0, System.Data.ParameterDirection.Input, False, CType(5, Byte), CType(0, Byte), "ClassifierValueID", System.Data.DataRowVersion.Original, Nothing))
            ' Example: with Description loaded as null and Name loaded as 'Spruce', the
            ' Description pair matches through the IS NULL branch. The Name pair matches only
            ' while the table still holds 'Spruce'.
            Me.OleDbUpdateCommand5.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_Description", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "Description", System.Data.DataRowVersion.Original, Nothing))
            Me.OleDbUpdateCommand5.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_Description1", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "Description", System.Data.DataRowVersion.Original, Nothing))
            ' Name's Original parameters keep size 255, like the Current Name parameter, so a long
            ' loaded name is sent uncut in WHERE as well and can still equal the stored value.
            Me.OleDbUpdateCommand5.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_Name", System.Data.OleDb.OleDbType.VarWChar, 255, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "Name", System.Data.DataRowVersion.Original, Nothing))
            Me.OleDbUpdateCommand5.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_Name1", System.Data.OleDb.OleDbType.VarWChar, 255, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "Name", System.Data.DataRowVersion.Original, Nothing))
            '
            'OleDbDeleteCommand5
            '
            Me.OleDbDeleteCommand5.CommandText = "DELETE FROM tblClassifierValues WHERE (ClassifierID = ?) AND (ClassifierValueID" & _
            " = ?) AND (Description = ? OR ? IS NULL AND Description IS NULL) AND (Name = ? O" & _
            "R ? IS NULL AND Name IS NULL)"
            ' There are 6 placeholders, and parameters 298 to 303 bind them in the same order as
            ' the WHERE text.
            Me.OleDbDeleteCommand5.Connection = Me.cn
            ' Delete5's six parameters are the WHERE half of Update5: the two IDs, then the
            ' Description pair and the Name pair, all from the Original row.
            Me.OleDbDeleteCommand5.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ClassifierID", System.Data.OleDb.OleDbType.SmallInt, 0, System.Data.ParameterDirection.Input, False, CType(5, Byte), CType(0, Byte), "ClassifierID", System.Data.DataRowVersion.Original, Nothing))
            Me.OleDbDeleteCommand5.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ClassifierValueID", System.Data.OleDb.OleDbType.SmallInt, 0, System.Data.ParameterDirection.Input, False, CType(5, Byte), CType(0, Byte), "ClassifierValueID", System.Data.DataRowVersion.Original, Nothing))
            Me.OleDbDeleteCommand5.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_Description", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "Description", System.Data.DataRowVersion.Original, Nothing))
            Me.OleDbDeleteCommand5.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_Description1", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "Description", System.Data.DataRowVersion.Original, Nothing))
            Me.OleDbDeleteCommand5.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_Name", System.Data.OleDb.OleDbType.VarWChar, 255, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "Name", System.Data.DataRowVersion.Original, Nothing))
            Me.OleDbDeleteCommand5.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_Name1", System.Data.OleDb.OleDbType.VarWChar, 255, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "Name", System.Data.DataRowVersion.Original, Nothing))
            '
            'OleDbSelectCommand6
            '
            Me.OleDbSelectCommand6.CommandText = "SELECT Age, Area, ClassifierSetID, InventoryID, PolygonID, SPUID FROM tblInventor" & _
            "y"
            ' Fill reads six columns from tblInventory, including InventoryID, which adapter 6's
            ' mapping does not list.
            Me.OleDbSelectCommand6.Connection = Me.cn
            '
            'OleDbInsertCommand6
            '
            Me.OleDbInsertCommand6.CommandText = "INSERT INTO tblInventory(Age, Area, ClassifierSetID, InventoryID, PolygonID, SPUI" & _
            "D) VALUES (?, ?, ?, ?, ?, ?)"
            ' Insert6 has 6 placeholders, each bound to one column.
            Me.OleDbInsertCommand6.Connection = Me.cn
            ' Values are sent in the INSERT column order: Age, Area, ClassifierSetID, InventoryID,
            ' PolygonID, SPUID.
            Me.OleDbInsertCommand6.Parameters.Add(New System.Data.OleDb.OleDbParameter("Age", System.Data.OleDb.OleDbType.SmallInt, 0, System.Data.ParameterDirection.Input, False, CType(5, Byte), CType(0, Byte), "Age", System.Data.DataRowVersion.Current, Nothing))
            ' Area is sent as Single with precision 7, the same way AgeClassSize is sent for
            ' tblAgeClass.
            Me.OleDbInsertCommand6.Parameters.Add(New System.Data.OleDb.OleDbParameter("Area", System.Data.OleDb.OleDbType.[Single], 0, System.Data.ParameterDirection.Input, False, CType(7, Byte), CType(0, Byte), "Area", System.Data.DataRowVersion.Current, Nothing))
            Me.OleDbInsertCommand6.Parameters.Add(New System.Data.OleDb.OleDbParameter("ClassifierSetID", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "ClassifierSetID", System.Data.DataRowVersion.Current, Nothing))
            ' InventoryID is supplied by the row, not generated by this command.
            Me.OleDbInsertCommand6.Parameters.Add(New System.Data.OleDb.OleDbParameter("InventoryID", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "InventoryID", System.Data.DataRowVersion.Current, Nothing))
            ' PolygonID and SPUID close the VALUES list as Integer parameters.
            Me.OleDbInsertCommand6.Parameters.Add(New System.Data.OleDb.OleDbParameter("PolygonID", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "PolygonID", System.Data.DataRowVersion.Current, Nothing))
            Me.OleDbInsertCommand6.Parameters.Add(New System.Data.OleDb.OleDbParameter("SPUID", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "SPUID", System.Data.DataRowVersion.Current, Nothing))
            '
            'OleDbUpdateCommand6
            '
            Me.OleDbUpdateCommand6.CommandText = "UPDATE tblInventory SET Age = ?, Area = ?, ClassifierSetID = ?, InventoryID = ?, " & _
            "PolygonID = ?, SPUID = ? WHERE (InventoryID = ?) AND (Age = ?) AND (Area = ?)"
            ' There are 9 placeholders: 6 in SET and 3 in WHERE (InventoryID, Age, Area).
            ' InventoryID is also in SET, so the key itself can change, while WHERE still finds
            ' the row by its Original InventoryID.
            Me.OleDbUpdateCommand6.Connection = Me.cn
            ' The six SET parameters come from the Current row in SET order, ending with SPUID.
            Me.OleDbUpdateCommand6.Parameters.Add(New System.Data.OleDb.OleDbParameter("Age", System.Data.OleDb.OleDbType.SmallInt, 0, System.Data.ParameterDirection.Input, False, CType(5, Byte), CType(0, Byte), "Age", System.Data.DataRowVersion.Current, Nothing))
            Me.OleDbUpdateCommand6.Parameters.Add(New System.Data.OleDb.OleDbParameter("Area", System.Data.OleDb.OleDbType.[Single], 0, System.Data.ParameterDirection.Input, False, CType(7, Byte), CType(0, Byte), "Area", System.Data.DataRowVersion.Current, Nothing))
            Me.OleDbUpdateCommand6.Parameters.Add(New System.Data.OleDb.OleDbParameter("ClassifierSetID", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "ClassifierSetID", System.Data.DataRowVersion.Current, Nothing))
            ' InventoryID is fourth in SET, so its Current value is written even when only Age or
            ' Area changed. In that case it equals the Original value and the key stays the same.
            Me.OleDbUpdateCommand6.Parameters.Add(New System.Data.OleDb.OleDbParameter("InventoryID", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "InventoryID", System.Data.DataRowVersion.Current, Nothing))
            Me.OleDbUpdateCommand6.Parameters.Add(New System.Data.OleDb.OleDbParameter("PolygonID", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "PolygonID", System.Data.DataRowVersion.Current, Nothing))
            Me.OleDbUpdateCommand6.Parameters.Add(New System.Data.OleDb.OleDbParameter("SPUID", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "SPUID", System.Data.DataRowVersion.Current, Nothing))
            ' The WHERE parameters begin here. ClassifierSetID, PolygonID and SPUID are not
            ' checked, so a change to them by another writer does not stop this update.
            Me.OleDbUpdateCommand6.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_InventoryID", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "InventoryID", System.Data.DataRowVersion.Original, Nothing))
            ' This parameter reads the Original version of column Age. Binding is by position and
            ' source column, so its name has no effect on which placeholder it fills.
            Me.OleDbUpdateCommand6.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_AgeClassID", System.Data.OleDb.OleDbType.SmallInt, 0, System.Data.ParameterDirection.Input, False, CType(5, Byte), CType(0, Byte), "Age", System.Data.DataRowVersion.Original, Nothing))
            ' Area is the last WHERE placeholder. Example: a row loaded with Age 40 and Area 12.5
            ' is updated only while the table still holds its InventoryID together with 40 and
            ' 12.5.
            Me.OleDbUpdateCommand6.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_Area", System.Data.OleDb.OleDbType.[Single], 0, System.Data.ParameterDirection.Input, False, CType(7, Byte), CType(0, Byte), "Area", System.Data.DataRowVersion.Original, Nothing))
            '
            'OleDbDeleteCommand6
            '
            Me.OleDbDeleteCommand6.CommandText = "DELETE FROM tblInventory WHERE (InventoryID = ?) AND (Age = ?) AND (Area = ?)"
            ' The delete matches InventoryID, Age and Area against their Original values. It
            ' affects no row if any of them changed since loading.
            Me.OleDbDeleteCommand6.Connection = Me.cn
            ' These three Original parameters fill InventoryID, Age and Area in the order of the
            ' delete's WHERE.
            Me.OleDbDeleteCommand6.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_InventoryID", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "InventoryID", System.Data.DataRowVersion.Original, Nothing))
            ' As in the update, this parameter's name differs from its source column Age. The
            ' source column and the position decide what is sent.
            Me.OleDbDeleteCommand6.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_AgeClassID", System.Data.OleDb.OleDbType.SmallInt, 0, System.Data.ParameterDirection.Input, False, CType(5, Byte), CType(0, Byte), "Age", System.Data.DataRowVersion.Original, Nothing))
            Me.OleDbDeleteCommand6.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_Area", System.Data.OleDb.OleDbType.[Single], 0, System.Data.ParameterDirection.Input, False, CType(7, Byte), CType(0, Byte), "Area", System.Data.DataRowVersion.Original, Nothing))
            '
            'OleDbSelectCommand7
            '
            Me.OleDbSelectCommand7.CommandText = "SELECT AdminBoundaryID, EcoBoundaryID, MapsheetID, SPUID, SPUOnOffSwitch, Default" & _
            "SPUID FROM tblSPU"
            ' Fill reads six columns from tblSPU, and adapter 7's mapping lists all six by name.
            Me.OleDbSelectCommand7.Connection = Me.cn
            '
            'OleDbInsertCommand7
            '
            Me.OleDbInsertCommand7.CommandText = "INSERT INTO tblSPU(AdminBoundaryID, EcoBoundaryID, MapsheetID, SPUID, SPUOnOffSwi" & _
            "tch, DefaultSPUID) VALUES (?, ?, ?, ?, ?, ?)"
            ' Insert7 has 6 placeholders, in the column order of its INSERT list.
            Me.OleDbInsertCommand7.Connection = Me.cn
            ' Values are sent in the INSERT column order: AdminBoundaryID, EcoBoundaryID,
            ' MapsheetID, SPUID, SPUOnOffSwitch, DefaultSPUID.
            Me.OleDbInsertCommand7.Parameters.Add(New System.Data.OleDb.OleDbParameter("AdminBoundaryID", System.Data.OleDb.OleDbType.SmallInt, 0, System.Data.ParameterDirection.Input, False, CType(5, Byte), CType(0, Byte), "AdminBoundaryID", System.Data.DataRowVersion.Current, Nothing))
            ' EcoBoundaryID is SmallInt like AdminBoundaryID, while MapsheetID, SPUID and
            ' DefaultSPUID are sent as Integer.
            Me.OleDbInsertCommand7.Parameters.Add(New System.Data.OleDb.OleDbParameter("EcoBoundaryID", System.Data.OleDb.OleDbType.SmallInt, 0, System.Data.ParameterDirection.Input, False, CType(5, Byte), CType(0, Byte), "EcoBoundaryID", System.Data.DataRowVersion.Current, Nothing))
            Me.OleDbInsertCommand7.Parameters.Add(New System.Data.OleDb.OleDbParameter("MapsheetID", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "MapsheetID", System.Data.DataRowVersion.Current, Nothing))
            Me.OleDbInsertCommand7.Parameters.Add(New System.Data.OleDb.OleDbParameter("SPUID", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "SPUID", System.Data.DataRowVersion.Current, Nothing))
            ' SPUOnOffSwitch is a Boolean parameter with size 2, taken from the Current version of
            ' the row.
            Me.OleDbInsertCommand7.Parameters.Add(New System.Data.OleDb.OleDbParameter("SPUOnOffSwitch", System.Data.OleDb.OleDbType.Boolean, 2, "SPUOnOffSwitch"))
            ' DefaultSPUID fills the last VALUES placeholder.
            Me.OleDbInsertCommand7.Parameters.Add(New System.Data.OleDb.OleDbParameter("DefaultSPUID", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "DefaultSPUID", System.Data.DataRowVersion.Current, Nothing))
            '
            'OleDbUpdateCommand7
            '
            Me.OleDbUpdateCommand7.CommandText = "UPDATE tblSPU SET AdminBoundaryID = ?, EcoBoundaryID = ?, MapsheetID = ?, SPUID =" & _
            " ?, SPUOnOffSwitch = ?, DefaultSPUID = ? WHERE (SPUID = ?) AND (AdminBoundaryID " & _
            "= ? OR ? IS NULL AND AdminBoundaryID IS NULL) AND (EcoBoundaryID = ? OR ? IS NUL" & _
            "L AND EcoBoundaryID IS NULL) AND (SPUOnOffSwitch = ?) AND (DefaultSPUID = ? OR ?" & _
            " IS NULL AND DefaultSPUID IS NULL)"
            ' Update7 has 14 placeholders: 6 in SET and 8 in WHERE. The WHERE ones are SPUID, two
            ' each for AdminBoundaryID, EcoBoundaryID and DefaultSPUID, and one for
            ' SPUOnOffSwitch. MapsheetID is written but not checked.
            Me.OleDbUpdateCommand7.Connection = Me.cn
            ' The SET parameters read the Current row in SET order, starting with AdminBoundaryID.
            Me.OleDbUpdateCommand7.Parameters.Add(New System.Data.OleDb.OleDbParameter("AdminBoundaryID", System.Data.OleDb.OleDbType.SmallInt, 0, System.Data.ParameterDirection.Input, False, CType(5, Byte), CType(0, Byte), "AdminBoundaryID", System.Data.DataRowVersion.Current, Nothing))
            Me.OleDbUpdateCommand7.Parameters.Add(New System.Data.OleDb.OleDbParameter("EcoBoundaryID", System.Data.OleDb.OleDbType.SmallInt, 0, System.Data.ParameterDirection.Input, False, CType(5, Byte), CType(0, Byte), "EcoBoundaryID", System.Data.DataRowVersion.Current, Nothing))
            Me.OleDbUpdateCommand7.Parameters.Add(New System.Data.OleDb.OleDbParameter("MapsheetID", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "MapsheetID", System.Data.DataRowVersion.Current, Nothing))
            Me.OleDbUpdateCommand7.Parameters.Add(New System.Data.OleDb.OleDbParameter("SPUID", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "SPUID", System.Data.DataRowVersion.Current, Nothing))
            ' SPUOnOffSwitch uses the short constructor, so it reads the Current version like the
            ' longer-form parameters around it.
            Me.OleDbUpdateCommand7.Parameters.Add(New System.Data.OleDb.OleDbParameter("SPUOnOffSwitch", System.Data.OleDb.OleDbType.Boolean, 2, "SPUOnOffSwitch"))
            Me.OleDbUpdateCommand7.Parameters.Add(New System.Data.OleDb.OleDbParameter("DefaultSPUID", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "DefaultSPUID", System.Data.DataRowVersion.Current, Nothing))
            ' WHERE begins with the Original SPUID. A changed SPUID is written by SET while the
            ' row is still found by its loaded key.
            Me.OleDbUpdateCommand7.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SPUID", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "SPUID", System.Data.DataRowVersion.Original, Nothing))
            ' Example: AdminBoundaryID loaded as 3 sends 3 twice. "= 3" matches while the table
            ' holds 3, and "3 IS NULL" is false. If it was loaded as null, the second branch
            ' matches while the column is still null.
            Me.OleDbUpdateCommand7.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_AdminBoundaryID", System.Data.OleDb.OleDbType.SmallInt, 0, System.Data.ParameterDirection.Input, False, CType(5, Byte), CType(0, Byte), "AdminBoundaryID", System.Data.DataRowVersion.Original, Nothing))
            Me.OleDbUpdateCommand7.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_AdminBoundaryID1", System.Data.OleDb.OleDbType.SmallInt, 0, System.Data.ParameterDirection.Input, False, CType(5, Byte), CType(0, Byte), "AdminBoundaryID", System.Data.DataRowVersion.Original, Nothing))
            Me.OleDbUpdateCommand7.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_EcoBoundaryID", System.Data.OleDb.OleDbType.SmallInt, 0, System.Data.ParameterDirection.Input, False, CType(5, Byte), CType(0, Byte), "EcoBoundaryID", System.Data.DataRowVersion.Original, Nothing))
            Me.OleDbUpdateCommand7.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_EcoBoundaryID1", System.Data.OleDb.OleDbType.SmallInt, 0, System.Data.ParameterDirection.Input, False, CType(5, Byte), CType(0, Byte), "EcoBoundaryID", System.Data.DataRowVersion.Original, Nothing))
            ' SPUOnOffSwitch has a single placeholder with a plain "=". A null loaded value never
            ' matches, and the update then affects zero rows.
            Me.OleDbUpdateCommand7.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SPUOnOffSwitch", System.Data.OleDb.OleDbType.Boolean, 2, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SPUOnOffSwitch", System.Data.DataRowVersion.Original, Nothing))
            ' The DefaultSPUID pair comes last, matching the final "= ? OR ? IS NULL" group of the
            ' WHERE text.
            Me.OleDbUpdateCommand7.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_DefaultSPUID", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "DefaultSPUID", System.Data.DataRowVersion.Original, Nothing))
            Me.OleDbUpdateCommand7.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_DefaultSPUID1", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "DefaultSPUID", System.Data.DataRowVersion.Original, Nothing))
            '
            'OleDbDeleteCommand7
            '
            Me.OleDbDeleteCommand7.CommandText = "DELETE FROM tblSPU WHERE (SPUID = ?) AND (AdminBoundaryID = ? OR ? IS NULL AND Ad" & _
            "minBoundaryID IS NULL) AND (EcoBoundaryID = ? OR ? IS NULL AND EcoBoundaryID IS " & _
            "NULL) AND (SPUOnOffSwitch = ?)"
            ' There are 6 placeholders: SPUID, two for AdminBoundaryID, two for EcoBoundaryID and
            ' one for SPUOnOffSwitch. Parameters 391 to 396 follow that order. A null
            ' SPUOnOffSwitch never matches because it has no IS NULL branch.
            Me.OleDbDeleteCommand7.Connection = Me.cn
            ' Delete7 checks SPUID, both boundary IDs and SPUOnOffSwitch. MapsheetID and
            ' DefaultSPUID are not in its WHERE, so changes to them by another writer do not block
            ' the delete.
            Me.OleDbDeleteCommand7.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SPUID", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "SPUID", System.Data.DataRowVersion.Original, Nothing))
            Me.OleDbDeleteCommand7.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_AdminBoundaryID", System.Data.OleDb.OleDbType.SmallInt, 0, System.Data.ParameterDirection.Input, False, CType(5, Byte), CType(0, Byte), "AdminBoundaryID", System.Data.DataRowVersion.Original, Nothing))
            Me.OleDbDeleteCommand7.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_AdminBoundaryID1", System.Data.OleDb.OleDbType.SmallInt, 0, System.Data.ParameterDirection.Input, False, CType(5, Byte), CType(0, Byte), "AdminBoundaryID", System.Data.DataRowVersion.Original, Nothing))
            Me.OleDbDeleteCommand7.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_EcoBoundaryID", System.Data.OleDb.OleDbType.SmallInt, 0, System.Data.ParameterDirection.Input, False, CType(5, Byte), CType(0, Byte), "EcoBoundaryID", System.Data.DataRowVersion.Original, Nothing))
            Me.OleDbDeleteCommand7.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_EcoBoundaryID1", System.Data.OleDb.OleDbType.SmallInt, 0, System.Data.ParameterDirection.Input, False, CType(5, Byte), CType(0, Byte), "EcoBoundaryID", System.Data.DataRowVersion.Original, Nothing))
            Me.OleDbDeleteCommand7.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SPUOnOffSwitch", System.Data.OleDb.OleDbType.Boolean, 2, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SPUOnOffSwitch", System.Data.DataRowVersion.Original, Nothing))

            '
            'OleDbSelectCommand10
            '
            Me.OleDbSelectCommand10.CommandText = "SELECT * FROM tblAdminBoundary"
            ' SELECT * returns columns in the table's own definition order. Code that reads these
            ' tables by column index depends on that order.
            Me.OleDbSelectCommand10.Connection = Me.cn
            '
            'OleDbSelectCommand11
            '
            Me.OleDbSelectCommand11.CommandText = "SELECT * FROM tblEcoBoundary"
            ' tblEcoBoundary is read the same way as tblAdminBoundary, through the shared
            ' connection cn and with no modifying commands.
            Me.OleDbSelectCommand11.Connection = Me.cn

            ' DataAdapter.Update picks a command by row state: Added rows use InsertCommand,
            ' Modified rows use UpdateCommand and Deleted rows use DeleteCommand. Unchanged rows
            ' send nothing.
            Me.OleDbDataAdapter1.DeleteCommand = Me.OleDbDeleteCommand1
            ' Adapter 1 receives the four commands of group 1. Each one runs only for rows in its
            ' matching state, so a DataTable holding only new rows never runs the update or delete
            ' command.
            Me.OleDbDataAdapter1.InsertCommand = Me.OleDbInsertCommand1
            Me.OleDbDataAdapter1.SelectCommand = Me.OleDbSelectCommand1
            ' The mapping stores Fill's "Table" result as tblAgeClass. AgeClassID is not among the
            ' listed columns, so under the default Passthrough action it keeps its own name in the
            ' DataTable.
            Me.OleDbDataAdapter1.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "tblAgeClass", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("Age", "Age"), New System.Data.Common.DataColumnMapping("AgeClassNo", "AgeClassNo"), New System.Data.Common.DataColumnMapping("AgeClassSize", "AgeClassSize"), New System.Data.Common.DataColumnMapping("Description", "Description")})})
            ' After a successful Update each row is accepted by default. Its Original values then
            ' become the values just saved, and the next edit is checked against them.
            Me.OleDbDataAdapter1.UpdateCommand = Me.OleDbUpdateCommand1
            '
            'OleDbDataAdapter2
            '
            Me.OleDbDataAdapter2.DeleteCommand = Me.OleDbDeleteCommand2
            Me.OleDbDataAdapter2.InsertCommand = Me.OleDbInsertCommand2
            ' Fill runs Select2. When Update is given a whole DataSet, it uses this adapter's
            ' mapping to find the DataTable named tblClassifiers.
            Me.OleDbDataAdapter2.SelectCommand = Me.OleDbSelectCommand2
            ' Fill names its result "Table" by default. This mapping stores it in a DataTable
            ' named tblClassifiers instead, and column mappings are matched by name, so their
            ' order does not matter.
            Me.OleDbDataAdapter2.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "tblClassifiers", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("ClassifierID", "ClassifierID"), New System.Data.Common.DataColumnMapping("Name", "Name"), New System.Data.Common.DataColumnMapping("RepdOrderSVOs", "RepdOrderSVOs"), New System.Data.Common.DataColumnMapping("RepdOrderDist", "RepdOrderDist"), New System.Data.Common.DataColumnMapping("RepdOrderInd", "RepdOrderInd")})})
            ' Modified tblClassifiers rows go through Update2, whose null-aware WHERE still
            ' matches rows that hold nulls in Name or the RepdOrder columns.
            Me.OleDbDataAdapter2.UpdateCommand = Me.OleDbUpdateCommand2
            '
            'OleDbDataAdapter3
            '
            Me.OleDbDataAdapter3.DeleteCommand = Me.OleDbDeleteCommand3
            Me.OleDbDataAdapter3.InsertCommand = Me.OleDbInsertCommand3
            Me.OleDbDataAdapter3.SelectCommand = Me.OleDbSelectCommand3
            ' Adapter 3 maps "Table" to tblClassifierSets and lists all three selected columns, so
            ' none of them passes through unmapped.
            Me.OleDbDataAdapter3.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "tblClassifierSets", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("ClassifierSetID", "ClassifierSetID"), New System.Data.Common.DataColumnMapping("Name", "Name"), New System.Data.Common.DataColumnMapping("HasGrowthCurve", "HasGrowthCurve")})})
            Me.OleDbDataAdapter3.UpdateCommand = Me.OleDbUpdateCommand3
            '
            'OleDbDataAdapter4
            '
            Me.OleDbDataAdapter4.DeleteCommand = Me.OleDbDeleteCommand4
            Me.OleDbDataAdapter4.InsertCommand = Me.OleDbInsertCommand4
            Me.OleDbDataAdapter4.SelectCommand = Me.OleDbSelectCommand4
            Me.OleDbDataAdapter4.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "tblClassifierSetValues", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("ClassifierSetID", "ClassifierSetID"), New System.Data.Common.DataColumnMapping("ClassifierID", "ClassifierID"), New System.Data.Common.DataColumnMapping("ClassifierValueID", "ClassifierValueID")})})
            ' Adapter 4's update and delete find rows only by the combination of the three IDs, so
            ' every modified or deleted row must still hold its loaded IDs in the table.
            Me.OleDbDataAdapter4.UpdateCommand = Me.OleDbUpdateCommand4
            '
            'OleDbDataAdapter5
            '
            Me.OleDbDataAdapter5.DeleteCommand = Me.OleDbDeleteCommand5
            Me.OleDbDataAdapter5.InsertCommand = Me.OleDbInsertCommand5
            Me.OleDbDataAdapter5.SelectCommand = Me.OleDbSelectCommand5
            ' Adapter 5 maps all four selected columns to tblClassifierValues under the same
            ' names.
            Me.OleDbDataAdapter5.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "tblClassifierValues", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("ClassifierID", "ClassifierID"), New System.Data.Common.DataColumnMapping("ClassifierValueID", "ClassifierValueID"), New System.Data.Common.DataColumnMapping("Name", "Name"), New System.Data.Common.DataColumnMapping("Description", "Description")})})
            Me.OleDbDataAdapter5.UpdateCommand = Me.OleDbUpdateCommand5
            '
            'OleDbDataAdapter6
            '
            Me.OleDbDataAdapter6.DeleteCommand = Me.OleDbDeleteCommand6
            ' Deleted inventory rows are sent through Delete6, which requires InventoryID, Age and
            ' Area to be unchanged in the table.
            Me.OleDbDataAdapter6.InsertCommand = Me.OleDbInsertCommand6
            Me.OleDbDataAdapter6.SelectCommand = Me.OleDbSelectCommand6
            ' InventoryID is not listed in this mapping. With the default MissingMappingAction of
            ' Passthrough, it still appears in the DataTable under its own name.
            Me.OleDbDataAdapter6.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "tblInventory", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("SPUID", "SPUID"), New System.Data.Common.DataColumnMapping("ClassifierSetID", "ClassifierSetID"), New System.Data.Common.DataColumnMapping("Age", "Age"), New System.Data.Common.DataColumnMapping("Area", "Area"), New System.Data.Common.DataColumnMapping("PolygonID", "PolygonID")})})
            ' Modified inventory rows go through Update6. Only InventoryID, Age and Area are in
            ' its WHERE, so the other columns are overwritten without being compared.
            Me.OleDbDataAdapter6.UpdateCommand = Me.OleDbUpdateCommand6
            '
            'OleDbDataAdapter7
            '
            Me.OleDbDataAdapter7.DeleteCommand = Me.OleDbDeleteCommand7
            Me.OleDbDataAdapter7.InsertCommand = Me.OleDbInsertCommand7
            Me.OleDbDataAdapter7.SelectCommand = Me.OleDbSelectCommand7
            Me.OleDbDataAdapter7.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "tblSPU", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("SPUID", "SPUID"), New System.Data.Common.DataColumnMapping("AdminBoundaryID", "AdminBoundaryID"), New System.Data.Common.DataColumnMapping("EcoBoundaryID", "EcoBoundaryID"), New System.Data.Common.DataColumnMapping("MapsheetID", "MapsheetID"), New System.Data.Common.DataColumnMapping("SPUOnOffSwitch", "SPUOnOffSwitch"), New System.Data.Common.DataColumnMapping("DefaultSPUID", "DefaultSPUID")})})
            ' With its insert, update and delete commands set, adapter 7 can write rows in each of
            ' the Added, Modified and Deleted states back to tblSPU.
            Me.OleDbDataAdapter7.UpdateCommand = Me.OleDbUpdateCommand7

            '
            'OleDbDataAdapter10
            '
            Me.OleDbDataAdapter10.SelectCommand = Me.OleDbSelectCommand10
            '
            'OleDbDataAdapter11
            '
            Me.OleDbDataAdapter11.SelectCommand = Me.OleDbSelectCommand11

        Catch ex As Exception
            ' The exception is written to the log and not rethrown, so the control can be left
            ' with part of its commands and adapters unset.
            Logger.Log.WriteLine(ex.ToString(), Logger.EnumModule.LogIcons.Information)

        End Try
    End Sub
#End Region

#End Region

End Class
