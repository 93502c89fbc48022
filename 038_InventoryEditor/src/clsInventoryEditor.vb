' Windows form that lists the inventory records of one SPU and lets the user edit their classifier
' values and area in a grid. FillInv loads each record and its classifier set values into tblInv:
' one string column per classifier other than LandCover and Species, followed by Area and hidden
' helper columns. A combo box laid over the current cell offers the values of that cell's
' classifier and writes the chosen text back into the cell. Saving builds a classifier set name
' prefixed with NonForest and Not Applicable, gets a set ID from FTIdentify, and then inserts or
' updates tblInventory; deleting removes the selected records. Finished save, delete and cancel
' paths rebuild the grid through FillInv.
Imports System.Data
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports System.Windows.Forms.DataGrid
Imports System.ComponentModel
Imports System.Text

Imports Retrievers
Imports Logger
Imports [Global].StringUtilities

Imports System.Threading

Public Class clsInventoryEditor
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Grid that shows tblInv; its CurrentCellChanged and Paint events drive the placement and
    ''' width of the combo box.
    ''' </summary>
    Friend WithEvents _ucIE As New dgUtil.DataGridWithDeletingRowOption()
    ''' <summary>
    ''' Each table is read back from _br.ds by the name given to getTable, so names such as
    ''' tblCVals, tblClass and tInv connect the methods that load a table with the methods that read
    ''' it.
    ''' </summary>
    Dim _br As New BaseRetriever("")
    Dim _tr As New TreRetriev("")

    ''' <summary>
    ''' Column layout: 0 to nClass-1 hold classifier values, nClass is Area, nClass+1 is InvID,
    ''' nClass+2 is Comma and nClass+3 is CSetName. The save and delete code addresses these columns
    ''' by index.
    ''' </summary>
    Dim tblInv As New DataTable("tblInv")
    ''' <summary>
    ''' Form-level row variable that several methods reuse as their For Each variable. A loop that
    ''' uses it must not call another method that also loops with it.
    ''' </summary>
    Dim row As DataRow
    ''' <summary>
    ''' Number of grid classifier columns: the row count of tblClassifiers minus two, for LandCover
    ''' and Species.
    ''' </summary>
    Dim nClass As Integer
    Dim i As Integer
    Dim j As Integer
    ''' <summary>
    ''' Stays 1 if getSPUID fails; otherwise it is replaced by the first column of the first tblSPU
    ''' row.
    ''' </summary>
    Dim intSPUID As Integer = 1
    ''' <summary>
    ''' Set by CheckExisting to the area of the matching record, then compared by btnSave_Click with
    ''' the grid's area.
    ''' </summary>
    Dim sArea As Single = 0
    ''' <summary>
    ''' Prefix for the LandCover and Species values, which the grid never shows. For example,
    ''' CSetName "Red,Pine" gives the set name "NonForest,Not Applicable,Red,Pine".
    ''' </summary>
    Dim _strDefs As String = "NonForest,Not Applicable,"
    ''' <summary>
    ''' Maps each grid classifier name to its ClassifierID (tblClassifiers column 0).
    ''' </summary>
    Dim _htClassifiers As New Hashtable
    Friend WithEvents MyCombo As New ComboBox
    ''' <summary>
    ''' Maps "ClassifierID_trimmed value name" to ClassifierValueID. FTIdentify uses it to turn a
    ''' set name back into value IDs.
    ''' </summary>
    Dim _htCValIDs As New Hashtable
    Dim _qryCValues As String = "Select * from tblClassifierValues"
    Dim spuHasNoInventory As Boolean = False

    ''' <summary>
    ''' Order matters here. The SPU ID and the value hashtable come first, tblCVals must be loaded
    ''' for the combo, and Inst must create the columns before FillInv adds rows. Any failure is
    ''' logged and leaves the form partly built.
    ''' </summary>
    Public Sub New()
        Thread.CurrentThread.CurrentUICulture = ci

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Try
            Me.pnlIE.Controls.Add(_ucIE)
            _ucIE.Dock = DockStyle.Fill
            getSPUID()
            mkHash()

            Dim strQuery As String = "Select * from tblClassifierValues"
            _br.getTable("tblCVals", strQuery)

            Inst()
            FillInv(intSPUID)

            AddHandler MyCombo.TextChanged, AddressOf Me.Ctrls_TextChanged
            MyCombo.Name = "myCombo"
            MyCombo.Visible = False
            ' Makes each row as tall as the combo, so the combo covers the cell it sits on.
            Me._ucIE.PreferredRowHeight = MyCombo.Height

            ' As a child of the grid, the combo uses grid coordinates, which match the values
            ' returned by GetCurrentCellBounds.
            Me._ucIE.Controls.Add(MyCombo)


            Me._ucIE.AllowSorting = False
            ' Starts read-only; ControlButtons turns editing on only after Edit is clicked.
            Me._ucIE.ReadOnly = True

        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' If tblSPU is empty, the Rows(0) access throws, the exception is logged, and intSPUID keeps
    ''' its previous value.
    ''' </summary>
    Private Sub getSPUID()
        Try
            Dim strQuery As String = "Select * from tblSPU"
            _br.getTable("tblSPU", strQuery)
            intSPUID = _br.ds.Tables("tblSPU").Rows(0).Item(0)

        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the tblInv schema from tblClassifiers and binds tblInv to the grid. It must run
    ''' before FillInv, which writes into these columns.
    ''' </summary>
    Private Sub Inst()
        Try
            Dim strQuery As String
            strQuery = "Select * from tblClassifiers"
            Dim sbComma As New StringBuilder
            _br.getTable("tblClass", strQuery)
            nClass = _br.ds.Tables("tblClass").Rows.Count - 2
            For Each row In _br.ds.Tables("tblClass").Rows
                ' LandCover and Species are left out of the grid; btnSave_Click and GetCSetID
                ' supply their values separately.
                If row.Item(1) <> "LandCover" And row.Item(1) <> "Species" Then
                    tblInv.Columns.Add(row.Item(1), Type.GetType("System.String"))
                    tblInv.Columns(row.Item(1)).DefaultValue = "All"
                    _htClassifiers.Add(row.Item(1), row.Item(0))
                End If
            Next
            tblInv.Columns.Add("Area", Type.GetType("System.String"))
            tblInv.Columns.Add("InvID", Type.GetType("System.Int32"))
            tblInv.Columns.Add("Comma", Type.GetType("System.String"))
            tblInv.Columns("Area").DefaultValue = "0"
            tblInv.Columns("Comma").DefaultValue = ","

            For Each row In _br.ds.Tables("tblClass").Rows
                If row.Item(1) <> "LandCover" And row.Item(1) <> "Species" Then
                    sbComma.Append(row.Item(1))
                    sbComma.Append(" + Comma + ")
                End If
            Next
            ' Strips the trailing " + Comma + " (11 characters). For classifiers A and B, "A +
            ' Comma + B + Comma + " becomes "A + Comma + B".
            Dim strComma As String = Mid(sbComma.ToString, 1, Len(sbComma.ToString) - 11)
            ' Expression column that joins the row's classifier values with the Comma column's
            ' ",", for example "Red,Pine". Save and the duplicate checks use it as the set name
            ' after adding the prefix.
            tblInv.Columns.Add("CSetName", Type.GetType("System.String"), strComma)

            ' Rows added by the user keep -1 here, which btnSave_Click reads as "not yet in
            ' tblInventory".
            tblInv.Columns("InvID").DefaultValue = "-1"
            tblInv.Columns("Comma").ColumnMapping = MappingType.Hidden
            tblInv.Columns("InvID").ColumnMapping = MappingType.Hidden
            tblInv.Columns("CSetName").ColumnMapping = MappingType.Hidden
            _ucIE.DataSource = tblInv

        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Adds one grid row per inventory record of the SPU. Classifier cells come from a second query
    ''' on the record's ClassifierSetID; Area and InventoryID come from the inventory row. An
    ''' exception stops the loop, so later records are not added.
    ''' </summary>
    Private Sub FillInv(ByRef intSPUID As Integer)
        Dim strQuery As String
        Try
            strQuery = "SELECT tblInventory.InventoryID, tblInventory.SPUID, tblInventory.ClassifierSetID, tblInventory.Age, tblInventory.Area, tblInventory.PolygonID, tblClassifierSets.Name "
            strQuery = strQuery & " FROM tblClassifierSets INNER JOIN tblInventory ON tblClassifierSets.ClassifierSetID = tblInventory.ClassifierSetID WHERE(((tblInventory.SPUID) = " & intSPUID & "))"
            _br.getTable("_tblInv", strQuery)

            ' With no inventory rows, the grid stays empty and the flag is set before returning.
            If _br.ds.Tables("_tblInv").Rows.Count > 0 Then
            Else
                spuHasNoInventory = True
                Exit Sub
            End If

            For Each row In _br.ds.Tables("_tblInv").Rows
                Dim rowTblInv As DataRow
                rowTblInv = tblInv.NewRow
                Dim goOn As Boolean = True

                Dim strCSetCol() As String = (_br.ds.Tables("_tblInv").Columns.Count - 1).ToString.Split(",")
                Dim strq1 As String = "SELECT tblClassifierSetValues.ClassifierSetID, tblClassifierValues.ClassifierID, tblClassifierValues.ClassifierValueID, tblClassifiers.Name, tblClassifierValues.Name " & _
                " FROM tblClassifiers INNER JOIN (tblClassifierSetValues INNER JOIN tblClassifierValues ON (tblClassifierSetValues.ClassifierValueID = tblClassifierValues.ClassifierValueID) AND " & _
                "(tblClassifierSetValues.ClassifierID = tblClassifierValues.ClassifierID)) ON tblClassifiers.ClassifierID = tblClassifierSetValues.ClassifierID " & _
                " WHERE(((tblClassifierSetValues.ClassifierSetID) = " & row.Item(2) & "))" & _
                " ORDER BY tblClassifierSetValues.ClassifierSetID, tblClassifierValues.ClassifierID, tblClassifierValues.ClassifierValueID"

                _br.getTable("tblInvCVals", strq1)
                If goOn = False Then
                    For i = 0 To nClass - 1
                        rowTblInv.Item(i) = "?"
                    Next
                Else
                    ' Each set value goes into the column named after its classifier. Classifiers
                    ' that have no value in the set keep the column default, "All".
                    For Each rowM As DataRow In _br.ds.Tables("tblInvCVals").Rows
                        If rowM(3) <> "LandCover" And rowM(3) <> "Species" Then
                            rowTblInv.Item(rowM(3)) = rowM(4)
                        End If

                    Next
                End If
                ' Query column 4 is tblInventory.Area and column 0 is InventoryID; they go into
                ' the Area and InvID columns.
                rowTblInv.Item(nClass) = row.Item(4)
                rowTblInv.Item(nClass + 1) = row.Item(0)

                tblInv.Rows.Add(rowTblInv)
            Next

        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Moves the combo onto the new current cell and fills it with the values of that cell's
    ''' classifier. The handler does nothing while the grid is empty and read-only.
    ''' </summary>
    Private Sub _ucIE_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _ucIE.CurrentCellChanged
        Try
            If Me.CheckExistingRecords = False And _ucIE.ReadOnly Then
                Exit Sub
            End If
            ' Key lookup by column name. Area and the hidden columns are not keys, so for them the
            ' result is Nothing.
            Dim cClassifierValueID As Object = _htClassifiers(CType(_ucIE.DataSource, DataTable).Columns(_ucIE.CurrentCell.ColumnNumber).ColumnName)
            ' Columns after Area hide the combo. For the Area column itself (index nClass), the
            ' combo stays visible but Paint never widens it, so it keeps zero width.
            If _ucIE.CurrentCell.ColumnNumber > nClass Then
                MyCombo.Visible = False
                MyCombo.Width = 0
                Exit Sub
            End If
            MyCombo.Visible = True
            ' Width stays zero here; _ucIE_Paint sets it to the cell width on the next repaint.
            MyCombo.Width = 0
            MyCombo.Left = _ucIE.GetCurrentCellBounds.Left
            MyCombo.Top = _ucIE.GetCurrentCellBounds.Top
            MyCombo.Text = _ucIE.Item(_ucIE.CurrentCell) & ""

            MyCombo.Items.Clear()
            ' tblCVals column 0 is ClassifierID and column 2 is the value name, so only values of
            ' this cell's classifier are listed.
            For Each row In _br.ds.Tables("tblCVals").Rows
                If row.Item(0) = cClassifierValueID Then
                    MyCombo.Items.Add(row.Item(2))
                End If
            Next
            MyCombo.Visible = True
            ' Setting the index fires TextChanged, so only the cell's own value is selected, and
            ' only when it is listed. An unlisted value is left as it is.
            Dim cellValueIndex As Integer = MyCombo.Items.IndexOf(_ucIE.Item(_ucIE.CurrentCell) & "")
            If cellValueIndex >= 0 Then MyCombo.SelectedIndex = cellValueIndex

            MyCombo.AllowDrop = True
            MyCombo.BringToFront()

        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the combo text into the current cell, but only for classifier columns (below nClass),
    ''' so Area is never overwritten.
    ''' </summary>
    Sub Ctrls_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If _ucIE.CurrentCell.ColumnNumber < nClass Then
                _ucIE.Item(_ucIE.CurrentCell) = MyCombo.Text
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Opening the list selects the first value, which triggers TextChanged and writes that value
    ''' into the cell. With an empty list, the index assignment throws and the exception is logged.
    ''' </summary>
    Private Sub MyCombo_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyCombo.MouseDown
        Try
            MyCombo.DroppedDown = True
            MyCombo.SelectedIndex = 0
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the combo as wide as the current classifier cell.
    ''' </summary>
    Private Sub _ucIE_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles _ucIE.Paint
        Try
            If Me.CheckExistingRecords = False And _ucIE.ReadOnly Then
                Exit Sub
            End If
            If _ucIE.CurrentCell.ColumnNumber < nClass Then
                MyCombo.Width = _ucIE.GetCurrentCellBounds.Width
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub

    Private Sub clsInventoryEditor_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Me._ucIE.EndInit()
    End Sub

    ''' <summary>
    ''' Writes every grid row to tblInventory. Rows with InvID -1 are inserted, and the rest update
    ''' their existing record. Each row is committed on its own, so rows handled before a duplicate
    ''' stops the loop stay saved.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim myQry As String
        Dim rowN As DataRow
        Dim strC As String
        Try
            myQry = "Select * from tblInventory"
            _br.getTable("tInv", myQry)

            For Each row In _ucIE.DataSource.Rows
                Dim strIE As String
                If row(nClass + 1) = -1 Then
                    ' Full set name, for example "NonForest,Not Applicable,Red,Pine".
                    strIE = _strDefs & row(nClass + 3)
                    If CheckExisting(strIE) Then
                        MessageBox.Show(GetStringResource("clasIEinventoryRecordAlreadyCreated"))
                        ' Exit Sub also skips the grid rebuild and the button reset below.
                        Exit Sub
                    End If

                    rowN = _br.ds.Tables("tInv").NewRow
                    ' New ID is the current maximum InventoryID plus one. Columns 2 to 5 are
                    ' ClassifierSetID, Age 0, Area as typed, and PolygonID -1.
                    rowN(0) = GetmaxInvID()
                    rowN(1) = intSPUID
                    rowN(2) = FTIdentify(_strDefs & row(nClass + 3))
                    rowN(3) = 0
                    rowN(4) = row(nClass)
                    rowN(5) = -1

                    _br.ds.Tables("tInv").Rows.Add(rowN)
                    _br.commitTbl(myQry, "tInv")
                Else

                    strC = "SELECT tblInventory.InventoryID, tblInventory.SPUID, tblInventory.ClassifierSetID, tblInventory.Age, tblInventory.Area, tblInventory.PolygonID " & _
                    " FROM(tblInventory) WHERE(((tblInventory.InventoryID) = " & row(nClass + 1) & ") And ((tblInventory.SPUID) = " & intSPUID & "))"

                    ' Loads just this record, for this SPU, so its ClassifierSetID and Area can be
                    ' changed.
                    _br.getTable("tblInvUp", strC)

                    ' Looks for another record of this SPU with the same set name. This record's
                    ' own InventoryID is excluded, so an unchanged row is not counted as a
                    ' duplicate.
                    Dim bDup As Boolean = CheckDuplicateClassifiers(_strDefs & row(nClass + 3), row(nClass + 1))
                    If bDup Then
                        MessageBox.Show(GetStringResource("clasIEinventoryRecordAlreadyCreated"))
                        ' Exit For stops processing rows but still runs the rebuild below.
                        Exit For
                    End If
                    ' The set name already exists, which includes this record's own unchanged
                    ' name, so only the area is written, and only when it differs from sArea. For
                    ' example, sArea 12.5 and a cell holding "12.5" leave the record untouched.
                    If CheckExisting(_strDefs & row(nClass + 3)) Then
                        If sArea <> row(nClass) Then
                            _br.ds.Tables("tblInvUp").Rows(0).Item(4) = row(nClass)
                        End If
                    Else
                        ' The classifier combination changed, so the record gets the set ID that
                        ' FTIdentify returns for the new name.
                        _br.ds.Tables("tblInvUp").Rows(0).Item(2) = FTIdentify(_strDefs & row(nClass + 3))
                        _br.ds.Tables("tblInvUp").Rows(0).Item(4) = row(nClass)
                    End If
                    _br.commitTbl(strC, "tblInvUp")
                End If
            Next
            tblInv.Clear()
            FillInv(intSPUID)
            ControlButtons(True, True, False)
            MyCombo.Visible = False

            ' Each counting loop spins for 100,000,000 iterations under the wait cursor; the grid
            ' is then rebuilt through btnCancel_Click.
            Me.Cursor = Cursors.WaitCursor
            Dim l As Integer = 1
            For l = 1 To 100000000
            Next l
            btnCancel_Click(Nothing, Nothing)
            For l = 1 To 100000000
            Next l
            btnCancel_Click(Nothing, Nothing)
            Me.Cursor = Cursors.Arrow
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the ID of the classifier set named after the row. If no such set exists, it creates
    ''' one with the next ID: a LandCover value of NonForest, a Species value of Not Applicable, and
    ''' one value per grid column, matched by name in tblCVals. A missing value name makes foundRows
    ''' empty, so indexing it throws; the exception is logged and the function returns Nothing.
    ''' </summary>
    Private Function GetCSetID(ByRef drow As DataRow)
        Dim filter As String

        Try
            Dim sName As String = _strDefs & drow(nClass + 3)
            Dim strCSet As String = "SELECT tblClassifierSets.ClassifierSetID, tblClassifierSets.Name FROM(tblClassifierSets) WHERE ((tblClassifierSets.Name= '" & Replace(sName, "'", "''") & "'))"
            Dim intCSetID As Integer
            Dim strName As String = ""

            Dim strCSetO As String = "Select * from tblClassifierSets"
            Dim strCValO As String = "Select * from tblClassifierSetValues"
            _br.getTable("tblCSetAdd", strCSetO)
            _br.getTable("tblCValSetAdd", strCValO)
            _br.getTable("tblCSetE", strCSet)
            ' An existing set with the same name is reused, and nothing is written.
            If _br.ds.Tables("tblCSetE").Rows.Count > 0 Then
                intCSetID = _br.ds.Tables("tblCSetE").Rows(0).Item(0)
                Return intCSetID
            End If
            intCSetID = GetmaxCSet()
            Dim rowsCSetAdd As DataRow = _br.ds.Tables("tblCSetAdd").NewRow()
            rowsCSetAdd(0) = intCSetID
            rowsCSetAdd(1) = sName
            _br.ds.Tables("tblCSetAdd").Rows.Add(rowsCSetAdd)

            Dim rowsCValSetAdd As DataRow = _br.ds.Tables("tblCValSetAdd").NewRow()
            filter = "Name='" & "NonForest" & "' AND ClassifierID=" & GetLandCover()
            Dim foundRows() As DataRow
            foundRows = _br.ds.Tables("tblCVals").Select(filter)
            rowsCValSetAdd(0) = intCSetID
            rowsCValSetAdd(1) = GetLandCover()
            rowsCValSetAdd(2) = foundRows(0).Item(1)
            _br.ds.Tables("tblCValSetAdd").Rows.Add(rowsCValSetAdd)


            Dim rowsCValSetAdd2 As DataRow = _br.ds.Tables("tblCValSetAdd").NewRow()
            filter = "Name='" & "Not Applicable" & "' AND ClassifierID=" & GetSpecies()
            Dim foundRows2() As DataRow
            foundRows2 = _br.ds.Tables("tblCVals").Select(filter)
            rowsCValSetAdd2(0) = intCSetID
            rowsCValSetAdd2(1) = GetSpecies()
            rowsCValSetAdd2(2) = foundRows2(0).Item(1)
            _br.ds.Tables("tblCValSetAdd").Rows.Add(rowsCValSetAdd2)

            For j = 1 To nClass
                filter = "Name='" & drow.Item(j - 1) & "' AND ClassifierID=" & _htClassifiers(tblInv.Columns(j - 1).ColumnName)
                Dim foundRows3() As DataRow
                foundRows3 = _br.ds.Tables("tblCVals").Select(filter)

                Dim rowsCValSetAdd3 As DataRow = _br.ds.Tables("tblCValSetAdd").NewRow()
                rowsCValSetAdd3(0) = intCSetID
                ' foundRows3 rows come from tblClassifierValues, so column 0 is ClassifierID and
                ' column 1 is ClassifierValueID.
                rowsCValSetAdd3(1) = foundRows3(0)(0)
                rowsCValSetAdd3(2) = foundRows3(0)(1)
                _br.ds.Tables("tblCValSetAdd").Rows.Add(rowsCValSetAdd3)
            Next j

            ' The set rows are committed before their values.
            _br.commitTbl(strCSetO, "tblCSetAdd")
            _br.commitTbl(strCValO, "tblCValSetAdd")
            Return intCSetID

        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Maximum ClassifierSetID plus one. A negative maximum is treated as 0, so the result is at
    ''' least 1.
    ''' </summary>
    Private Function GetmaxCSet() As Integer
        Try
            Dim myCSetID As Integer = _br.getSingleValue("SELECT Max(tblClassifierSets.ClassifierSetID) AS MaxOfClassifierSetID FROM tblClassifierSets")
            If myCSetID < 0 Then
                myCSetID = 0
            End If
            Return myCSetID + 1
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Function
    ''' <summary>
    ''' Maximum InventoryID plus one; this becomes the ID of a newly inserted inventory row.
    ''' </summary>
    Private Function GetmaxInvID() As Integer
        Try
            Dim myInvID As Integer = _br.getSingleValue("SELECT Max(tblInventory.InventoryID) AS MaxOfInventoryID FROM tblInventory")
            If myInvID = 0 Then
                myInvID = 0
            End If
            Return myInvID + 1
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Queries the ClassifierID of the classifier named LandCover each time it is called. If there
    ''' is no such row, the error is logged and Nothing is returned.
    ''' </summary>
    Private Function GetLandCover() As Integer
        Try
            _br.getTable("tblLC", "SELECT tblClassifiers.ClassifierID, tblClassifiers.Name FROM(tblClassifiers) WHERE (((tblClassifiers.Name)='LandCover'))")
            Return _br.ds.Tables("tblLC").Rows(0).Item(0)
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Function
    Private Function GetSpecies() As Integer
        Try
            _br.getTable("tblSp", "SELECT tblClassifiers.ClassifierID, tblClassifiers.Name FROM(tblClassifiers) WHERE (((tblClassifiers.Name)='Species'))")
            Return _br.ds.Tables("tblSp").Rows(0).Item(0)
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Deletes the tblInventory records whose InventoryIDs belong to the selected grid rows, after
    ''' the user confirms, and then rebuilds the grid.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Try
            Dim cm As CurrencyManager = DirectCast(Me.BindingContext.Item(Me._ucIE.DataSource, Me._ucIE.DataMember), CurrencyManager)
            Dim dv As DataView = CType(cm.List, DataView)

            Dim intRow As Integer
            Dim i As Integer
            Dim intCount As Integer = 0
            Dim invIDs As New ArrayList
            If MessageBox.Show(GetStringResource("clasIEdeleteInventoryRecordsCheck"), GetStringResource("clasIEinventoryEditor"), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
            Dim strQ As String = "Select * from tblInventory"
            _br.getTable("tInv", strQ)

            For intRow = 0 To dv.Count - 1
                ' Sorting is turned off in the constructor, so intRow is used directly as the row
                ' index into the bound table.
                If Me._ucIE.IsSelected(intRow) = True Then
                    invIDs.Add(Me._ucIE.DataSource.rows(intRow).item(nClass + 1))
                    intCount += 1
                End If
            Next
            For Each row In _br.ds.Tables("tInv").Rows
                For i = 0 To intCount - 1
                    ' tInv holds every inventory row, and only rows whose InventoryID (column 0)
                    ' is in invIDs are marked for deletion.
                    If invIDs(i) = row(0) Then
                        row.Delete()
                        Exit For
                    End If
                Next
            Next

            _br.commitTbl(strQ, "tInv")

            Me._ucIE.CurrentRowIndex = 0
            tblInv.Clear()
            FillInv(intSPUID)
            btnCancel_Click(Nothing, Nothing)
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Discards edits by reloading tblInv from the database, hides the combo and makes the grid
    ''' read-only again.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        tblInv.Clear()
        FillInv(intSPUID)
        MyCombo.Visible = False
        ControlButtons(True, True, False)
    End Sub

    ''' <summary>
    ''' Returns True when this SPU has an inventory record whose set name matches. As a side effect,
    ''' it sets sArea to that record's area, or to 0 when there is no match. Because the query
    ''' already filters on intSPUID, the SPUID &gt; 0 test fails only when intSPUID is 0 or less.
    ''' </summary>
    Private Function CheckExisting(ByRef strCSetName As String) As Boolean
        Try
            Dim bReturn As Boolean = False
            sArea = 0
            Dim strQ As String = "SELECT tblInventory.SPUID, tblClassifierSets.Name, tblInventory.Area FROM tblClassifierSets INNER JOIN tblInventory ON tblClassifierSets.ClassifierSetID = tblInventory.ClassifierSetID " & _
            " WHERE(((tblInventory.SPUID) = " & intSPUID & ") And ((tblClassifierSets.Name) = '" & Replace(strCSetName, "'", "''") & "'))"
            _br.getTable("tblDuplInv", strQ)
            If _br.ds.Tables("tblDuplInv").Rows.Count > 0 Then
                If _br.ds.Tables("tblDuplInv").Rows(0).Item(0) > 0 Then
                    bReturn = True
                    sArea = _br.ds.Tables("tblDuplInv").Rows(0).Item(2)
                    Return bReturn
                End If
            End If
            Return bReturn
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Same check as CheckExisting, but it ignores the record with the given InventoryID and leaves
    ''' sArea unchanged.
    ''' </summary>
    Private Function CheckDuplicateClassifiers(ByRef strCSetName As String, ByRef intInvID As Integer) As Boolean
        Try
            Dim bReturn As Boolean = False
            Dim strQ As String = "SELECT tblInventory.SPUID, tblClassifierSets.Name, tblInventory.Area, tblInventory.InventoryID " &
            " FROM tblClassifierSets INNER JOIN tblInventory ON tblClassifierSets.ClassifierSetID = tblInventory.ClassifierSetID " &
            " WHERE (((tblInventory.SPUID)=" & intSPUID & ") AND ((tblClassifierSets.Name)='" & Replace(strCSetName, "'", "''") & "') AND ((tblInventory.InventoryID)<>" & intInvID & "))"
            _br.getTable("tblDupInv", strQ)
            If _br.ds.Tables("tblDupInv").Rows.Count > 0 Then
                If _br.ds.Tables("tblDupInv").Rows(0).Item(0) > 0 Then
                    bReturn = True
                    Return bReturn
                End If
            End If
            Return bReturn
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Returns the ClassifierSetID of the set named myStr, creating the set and its values through
    ''' _tr if no set has that name. Unlike the other helpers, it rethrows after logging, so a
    ''' failure stops btnSave_Click at its own catch.
    ''' </summary>
    Function FTIdentify(ByVal myStr As String) As Integer
        Dim cValues() As String
        Dim i2 As Integer

        Try
            _tr.getTable("tblMaxCSet", clsStrFTIdentify.strMaxCSetID)
            Dim iMaxCSet As Integer
            ' The new set ID is the maximum plus one; it is forced to 1 only when that sum is 0.
            iMaxCSet = _tr.ds.Tables("tblMaxCSet").Rows(0).Item(0) + 1
            If iMaxCSet = 0 Then iMaxCSet = 1

            _tr.getTable("tblCSet1", clsStrFTIdentify.strCSetID & Replace(myStr, "'", "''") & "'))")

            If _tr.ds.Tables("tblCSet1").Rows.Count <= 0 Then
                Dim rCSet1 As DataRow
                rCSet1 = _tr.ds.Tables("tblCSet1").NewRow
                rCSet1(0) = iMaxCSet
                rCSet1(1) = Trim(myStr)
                ' HasGrowthCurve depends on whether tblGC already has rows for the new ID.
                _tr.getTable("tblHasGC", clsStrFTIdentify.strHasGC & iMaxCSet & "))")
                If _tr.ds.Tables("tblHasGC").Rows.Count <= 0 Then
                    ' HasGrowthCurve is False when tblGC has no row for the new set ID.
                    rCSet1(2) = False
                Else
                    rCSet1(2) = True
                End If
                _tr.ds.Tables("tblCSet1").Rows.Add(rCSet1)

                _tr.commitTbl(clsStrFTIdentify.strCSetID & Replace(myStr, "'", "''") & "'))", "tblCSet1")
                ' Loads the value rows for the new ID; they are used as the target for the rows
                ' added below.
                _tr.getTable("tblCVal", clsStrFTIdentify.strCSetValues & iMaxCSet & "))")

                myStr.Replace("All", ",?,")

                ' Each comma-separated part is treated as the value for ClassifierID equal to its
                ' 1-based position. For example, "NonForest,Not Applicable,Red,All" gives the keys
                ' "1_NonForest", "2_Not Applicable", "3_Red" and "4_?".
                cValues = myStr.Split(",")
                Dim vEnum As IEnumerator
                vEnum = cValues.GetEnumerator

                vEnum.Reset()
                i2 = 1
                Dim sClassifValue As String
                While vEnum.MoveNext <> False
                    Dim rNewCV As DataRow
                    rNewCV = _tr.ds.Tables("tblCVal").NewRow
                    rNewCV(0) = iMaxCSet
                    rNewCV(1) = i2
                    If Trim(vEnum.Current) = "All" Then
                        sClassifValue = "?"
                    Else
                        sClassifValue = Trim(vEnum.Current)
                    End If


                    rNewCV(2) = _htCValIDs(i2 & "_" & Trim(sClassifValue))
                    ' A part is added only while its position does not exceed the row count of
                    ' tblDefClassif in _tr's data set.
                    If i2 <= _tr.ds.Tables("tblDefClassif").Rows.Count Then
                        _tr.ds.Tables("tblCVal").Rows.Add(rNewCV)
                    End If
                    i2 = i2 + 1
                End While

                _tr.commitTbl(clsStrFTIdentify.strCSetValues & iMaxCSet & "))", "tblCVal")

                Return iMaxCSet
            Else
                iMaxCSet = _tr.ds.Tables("tblCSet1").Rows(0).Item(0)
                Return iMaxCSet
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Turns on editing and save, and starts the cursor at row 1, column nClass (the Area column).
    ''' </summary>
    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        ControlButtons(False, False, True)
        _ucIE.CurrentCell = New DataGridCell(1, nClass)
    End Sub
    ''' <summary>
    ''' ReadOnly follows blEdit, so the grid is editable exactly when the Edit button is disabled.
    ''' </summary>
    Private Sub ControlButtons(ByVal blEdit As Boolean, ByVal blDel As Boolean, ByVal blSave As Boolean)
        btnEdit.Enabled = blEdit
        btnDelete.Enabled = blDel
        btnSave.Enabled = blSave
        _ucIE.ReadOnly = blEdit
    End Sub
    ''' <summary>
    ''' Rebuilds _htCValIDs from tblClassifierValues. A duplicate key throws ArgumentException,
    ''' which is logged and stops the fill at that row.
    ''' </summary>
    Sub mkHash()
        Dim strKey As String
        Try
            _htCValIDs.Clear()
            _br.getTable("tblCValues", _qryCValues)
            For Each row In _br.ds.Tables("tblCValues").Rows

                ' Example: ClassifierID 3 with name " Red " gives the key "3_Red", mapped to that
                ' row's ClassifierValueID.
                strKey = row(0).ToString & "_" & Trim(row(2).ToString)
                _htCValIDs.Add(strKey, row(1))
            Next

        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Changing the SPU does not reload the grid; that happens only the next time FillInv runs
    ''' through save, delete or cancel.
    ''' </summary>
    Public Property pintSPUID() As Integer
        Get
            Return intSPUID
        End Get
        Set(ByVal Value As Integer)
            intSPUID = Value
        End Set
    End Property
    ''' <summary>
    ''' True when the bound table has at least one row.
    ''' </summary>
    Private Function CheckExistingRecords() As Boolean
        Dim bReturn As Boolean = True
        If CType(_ucIE.DataSource, DataTable).Rows.Count = 0 Then
            bReturn = False
        End If
        Return bReturn
    End Function
    ''' <summary>
    ''' Query prefixes used by FTIdentify. Callers append the value and then "'))" or "))" to close
    ''' each WHERE clause.
    ''' </summary>
    Class clsStrFTIdentify
        Public Shared strMaxCSetID As String = "SELECT Max(tblClassifierSets.ClassifierSetID) AS MaxOfClassifierSetID FROM(tblClassifierSets)"
        Public Shared strCSetID As String = "SELECT tblClassifierSets.ClassifierSetID, tblClassifierSets.Name, tblClassifierSets.HasGrowthCurve FROM tblClassifierSets WHERE (((tblClassifierSets.Name)='"

        Public Shared strCSetValues As String = "SELECT tblClassifierSetValues.ClassifierSetID, tblClassifierSetValues.ClassifierID, tblClassifierSetValues.ClassifierValueID " & _
        " FROM(tblClassifierSetValues) WHERE (((tblClassifierSetValues.ClassifierSetID)="

        Public Shared strHasGC As String = "SELECT tblGC.ClassifierSetID FROM tblGC WHERE (((tblGC.ClassifierSetID)="

    End Class
End Class
