' The project file's lists for the explorers: assumptions, inventory definitions, simulations, stands and runs, filled from the input database.
Imports System.Data.OleDb
Imports System.IO
Imports System.Xml
Imports DbXmlUtilities

Namespace [Global]

    Partial Public Class Options

        ''' <summary>
        ''' Each row pairs a caption under Assumptions with the input-database table read for it.
        ''' fillAssumptions walks the rows in this order.
        ''' </summary>
        Private Shared ReadOnly AssumptionTables(,) As String = { _
            {XmlUtil.BIOMASS_CONVERSION, DBName.TBL_RUN_BIO_CONV_SCENARIO}, _
            {XmlUtil.BIOMASS_TURNOVER, DBName.TBL_RUN_BIO_TURN_SCENARIO}, _
            {XmlUtil.CLIMATE, DBName.TBL_RUN_CLIMATE_SCENARIO}, _
            {XmlUtil.DISTURBANCE, DBName.TBL_RUN_DIST_MAN_SCENARIO}, _
            {XmlUtil.DIST_MATRIX, DBName.TBL_RUN_DM_SCENARIO}, _
            {XmlUtil.DOM_TURNOVER, DBName.TBL_RUN_DOM_TURN_SCENARIO}, _
            {XmlUtil.GROWTH, DBName.TBL_RUN_GROWTH_SCENARIO}}

        ''' <summary>
        ''' These captions are written as they stand under InventoryDefinitions. "Forest Types" is a
        ''' literal among the table-name constants.
        ''' </summary>
        Private Shared ReadOnly InventoryItems() As String = {DBName.TBL_AGE_CLASSES, DBName.TBL_CLASSIFIERS, _
            DBName.TBL_DIST_TYPE, "Forest Types", DBName.TBL_SPECIES_TYPES, DBName.TBL_SPU_GRP, DBName.TBL_SPUS, _
            DBName.TBL_ADM_BOUNDRIES, DBName.TBL_ECO_BOUNDRIES}

        ''' <summary>
        ''' These are the entries of each stand. Runs get the same list with DISTURBANCE placed
        ''' first.
        ''' </summary>
        Private Shared ReadOnly StandEntries() As String = {XmlUtil.GROWTH, XmlUtil.CLIMATE, XmlUtil.BIOMASS_CONVERSION, _
            XmlUtil.BIOMASS_TURNOVER, XmlUtil.DOM_TURNOVER, XmlUtil.DIST_MATRIX}

        ''' <summary>Lists an assumption of that kind (an XmlUtil caption) under its id.</summary>
        Public Sub addAsummptionValue(ByVal type As String, ByVal id As Integer, ByVal name As String)
            ' The value is appended without checking for an existing id, so a repeated call lists
            ' that id twice. The Assumption group is created on first use.
            Dim nd As XmlElement = _doc.CreateElement("Value")
            nd.SetAttribute("id", id.ToString)
            nd.InnerText = name
            AssumptionNode(type).AppendChild(nd)
        End Sub

        Public Sub delAssumptionValue(ByVal type As String, ByVal id As Integer)
            Dim nd As XmlNode = XmlUtil.getNodeByTypeAndKey(AssumptionNode(type), id)
            ' Nothing happens when no matching node is found.
            If nd IsNot Nothing Then nd.ParentNode.RemoveChild(nd)
        End Sub

        ''' <summary>Lists the input database's assumptions of each kind and the inventory definitions.</summary>
        Public Sub fillAssumptions()
            For i As Integer = 0 To AssumptionTables.GetUpperBound(0)
                Dim nd As XmlNode = AssumptionNode(AssumptionTables(i, 0))
                ' The first child is kept because it is the caption text node that AssumptionNode
                ' matches on. Dropping the rest lets a refill avoid duplicating values.
                While nd.ChildNodes.Count > 1
                    nd.RemoveChild(nd.LastChild)
                End While
                For Each row As DataRow In ReadInputTable(AssumptionTables(i, 1)).Rows
                    addAsummptionValue(AssumptionTables(i, 0), RowID(row), RowName(row))
                Next
            Next
            Dim inv As XmlNode = Section("InventoryDefinitions")
            ' RemoveAll also clears the section's attributes.
            inv.RemoveAll()
            For Each caption As String In InventoryItems
                inv.AppendChild(_doc.CreateElement("Item")).InnerText = caption
            Next
        End Sub

        ''' <summary>Lists the input database's simulations with their stand initialization and run.</summary>
        Public Sub fillSimRunStandScection()
            Dim sims As XmlNode = Section("Simulations")
            Dim stands As XmlNode = Section("Stands")
            Dim runs As XmlNode = Section("Runs")
            ' All three lists are rebuilt from scratch, including each entry's empty Options
            ' child, so anything stored under them is lost.
            sims.RemoveAll()
            stands.RemoveAll()
            runs.RemoveAll()
            For Each row As DataRow In ReadInputTable(DBName.TBL_STAND_INPUT).Rows
                AddEntries(stands, "Stand", RowID(row), RowName(row), StandEntries)
            Next
            ' The array is copied into a new list so the Insert does not alter the shared
            ' StandEntries.
            Dim runEntries As New List(Of String)(StandEntries)
            runEntries.Insert(0, XmlUtil.DISTURBANCE)
            For Each row As DataRow In ReadInputTable(DBName.TBL_RUN_INPUT).Rows
                AddEntries(runs, "Run", RowID(row), RowName(row), runEntries.ToArray)
            Next
            For Each row As DataRow In ReadInputTable(DBName.TBL_SIMULATION_INPUT).Rows
                Dim sim As XmlNode = sims.AppendChild(_doc.CreateElement("Simulation_Assumption"))
                sim.AppendChild(_doc.CreateTextNode(RowName(row)))
                Dim stand As XmlElement = _doc.CreateElement("StandRef")
                ' Each simulation refers to its stand and run by id only. A DBNull id becomes "",
                ' and a missing column throws.
                stand.SetAttribute("id", Convert.ToString(row("StandInitID")))
                stand.InnerText = "Stand Initialization"
                sim.AppendChild(stand)
                Dim run As XmlElement = _doc.CreateElement("RunRef")
                run.SetAttribute("id", Convert.ToString(row("RunID")))
                run.InnerText = "Run"
                sim.AppendChild(run)
            Next
        End Sub

        ''' <summary>Called when the project file is opened: its lists follow the input database.</summary>
        Public Sub onProjectFileOpened(ByVal projectFile As String)
            fillAssumptions()
            fillSimRunStandScection()
            ' The lists are rebuilt first, then the whole document is written to _file.
            save()
        End Sub

        ''' <summary>
        ''' The resulting layout is &lt;tag
        ''' id="..."&gt;name&lt;Entry&gt;…&lt;/Entry&gt;…&lt;Options/&gt;&lt;/tag&gt;.
        ''' </summary>
        Private Sub AddEntries(ByVal parent As XmlNode, ByVal tag As String, ByVal id As Integer, ByVal name As String, ByVal entries() As String)
            Dim nd As XmlElement = _doc.CreateElement(tag)
            nd.SetAttribute("id", id.ToString)
            nd.AppendChild(_doc.CreateTextNode(name))
            For Each entry As String In entries
                nd.AppendChild(_doc.CreateElement("Entry")).InnerText = entry
            Next
            nd.AppendChild(_doc.CreateElement("Options"))
            parent.AppendChild(nd)
        End Sub

        Private Function AssumptionNode(ByVal type As String) As XmlNode
            Dim parent As XmlNode = Section("Assumptions")
            For Each nd As XmlNode In parent.ChildNodes
                ' Groups are found by the text of their first child, and the first match wins.
                If nd.FirstChild IsNot Nothing AndAlso nd.FirstChild.Value = type Then Return nd
            Next
            Dim created As XmlNode = parent.AppendChild(_doc.CreateElement("Assumption"))
            created.AppendChild(_doc.CreateTextNode(type))
            Return created
        End Function

        Private Function Section(ByVal name As String) As XmlNode
            ' A section is a direct child of /CBM and is created when missing.
            Dim nd As XmlNode = _doc.DocumentElement.SelectSingleNode(name)
            If nd Is Nothing Then nd = _doc.DocumentElement.AppendChild(_doc.CreateElement(name))
            Return nd
        End Function

        Private Shared Function RowID(ByVal row As DataRow) As Integer
            ' The first primary-key column is known only because ReadInputTable loads keys with
            ' AddWithKey. Without a key the first column is used, and CInt throws on a non-numeric
            ' value or DBNull.
            If row.Table.PrimaryKey.Length > 0 Then Return CInt(row(row.Table.PrimaryKey(0)))
            Return CInt(row(0))
        End Function

        Private Shared Function RowName(ByVal row As DataRow) As String
            ' Without a Name column, the second column is taken as the name.
            If row.Table.Columns.Contains("Name") Then Return Convert.ToString(row("Name"))
            Return Convert.ToString(row(1))
        End Function

        ''' <summary>The rows of a table of the input database; no rows when the database or table cannot be read.</summary>
        Private Function ReadInputTable(ByVal table As String) As DataTable
            Dim dt As New DataTable(table)
            Dim db As String = Path.Combine(InputDbPath, InputDbFileName)
            ' When the input database is missing, the empty table is returned and the callers
            ' simply list nothing.
            If Not File.Exists(db) Then Return dt
            Try
                Using cn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & db)
                    Dim da As New OleDbDataAdapter("SELECT * FROM " & table, cn)
                    ' AddWithKey loads the primary key that RowID relies on.
                    da.MissingSchemaAction = MissingSchemaAction.AddWithKey
                    da.Fill(dt)
                End Using
            Catch ex As Exception
                ' Errors are only traced, so the table may come back empty or partly filled.
                Trace.WriteLine(ex.ToString)
            End Try
            Return dt
        End Function

    End Class

End Namespace
