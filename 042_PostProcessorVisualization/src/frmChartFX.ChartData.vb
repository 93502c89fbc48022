' Builds the data tables behind a results form and binds them to its charts, reports and data
' grids. The PopulateDataSources overloads cover four cases: one view on one database, one view on
' several databases, several views on one database, and several views on several databases. Each
' runs every view's query twice through the results cache, once with "FALSE" and once with "TRUE"
' substituted, and stores the results in _dtNormal and _dtPerHectare. When runs are compared, the
' overloads suffix each run's column names and join the tables on their x values. The Initialize
' overloads set chart and axis titles and then call the parameterless Initialize, which sorts and
' formats the x axis, binds both tables, adjusts the chart menus and toolbar, and chooses which
' panel to show; it reads the tables that PopulateDataSources fills, so data must be populated
' first.
Imports SoftwareFX.ChartFX
Imports Welvevik.VB.Comments

Partial Public Class frmChartFX
    Inherits System.Windows.Forms.Form

#Region "Vars"

#End Region

#Region "Controls"

#End Region


#Region "Initialization Routines"

    ''' <summary>
    ''' Binds the populated tables to every view. A missing or empty normal table only shows the
    ''' no-data panel and leaves charts, reports and grids untouched.
    ''' </summary>
    Private Sub Initialize()
        If _dtNormal Is Nothing OrElse _dtNormal.Rows.Count <= 0 Then
            ShowPanel(pnlNoData)
            Exit Sub
        End If


        ' populate graph with data
        Me.FormatXAxis(chartNormal, _dtNormal, _xAxisColIndex)
        chartNormal.AxisY.LabelsFormat.Decimals = 0
        chartNormal.Printer.Document.DefaultPageSettings.Landscape = True
        ' DataSource is assigned after FormatXAxis because that method receives the field ByRef
        ' and may replace _dtNormal with a sorted copy, in the numeric case with an added zero
        ' row; binding earlier would show the unsorted table.
        chartNormal.DataSource = _dtNormal
        chartNormal.AxisY.LabelsFormat.Format = AxisFormat.Number
        ' The per-hectare table goes through the same sorting separately, so its field may also be
        ' replaced before it is bound.
        Me.FormatXAxis(chartPerHectare, _dtPerHectare, _xAxisColIndex)
        chartPerHectare.AxisY.LabelsFormat.Decimals = 0
        chartPerHectare.Printer.Document.DefaultPageSettings.Landscape = True
        chartPerHectare.DataSource = _dtPerHectare
        chartPerHectare.AxisY.LabelsFormat.Format = AxisFormat.Number

        ' This call works on the already replaced _dtNormal; in the numeric case it already holds
        ' a row with x = 0, so no second zero row is added.
        Me.FormatXAxis(reportNormal, _dtNormal, _xAxisColIndex)
        reportNormal.AxisY.LabelsFormat.Decimals = 0
        reportNormal.Printer.Document.DefaultPageSettings.Landscape = True
        reportNormal.DataSource = _dtNormal
        reportNormal.AxisY.LabelsFormat.Format = AxisFormat.Number
        reportNormal.DataEditorObj.Docked = Docked.Bottom
        ' The report's data editor is docked under the chart and sized 5 units smaller than its
        ' panel.
        reportNormal.DataEditorObj.Height = Me.pnlReportNormal.Height - 5

        ' fix main title extract from chart and populate report with it.
        reportNormal.Titles(0).Text = chartNormal.Titles(0).Text

        reportNormal.BottomGap = 500


        Me.FormatXAxis(reportPerHectare, _dtPerHectare, _xAxisColIndex)
        reportPerHectare.AxisY.LabelsFormat.Decimals = 0
        reportPerHectare.Printer.Document.DefaultPageSettings.Landscape = True
        reportPerHectare.DataSource = _dtPerHectare
        reportPerHectare.AxisY.LabelsFormat.Format = AxisFormat.Number
        reportPerHectare.DataEditorObj.Docked = Docked.Bottom
        reportPerHectare.DataEditorObj.Height = Me.pnlReportPerHectare.Height - 5

        ' fix main title extract from chart and populate report with it.
        reportPerHectare.Titles(0).Text = chartPerHectare.Titles(0).Text

        reportPerHectare.BottomGap = 500

        ' populate datagrid with data
        Me.dgrNormal.DataSource = _dtNormal
        ' Old styles are cleared so that only the new style applies. Its MappingName must equal
        ' the bound table's TableName for the grid to use it, and GridColumnStyles(0) below
        ' depends on the grid having created column styles for that table.
        Me.dgrNormal.TableStyles.Clear()
        Dim DGroupStyle As New DataGridTableStyle
        dgrNormal.TableStyles.Add(DGroupStyle)
        DGroupStyle.MappingName = _dtNormal.TableName
        'change column name in datagrid to Time Step or Age Range
        If _dtNormal.Columns(0).ColumnName.ToLower.Contains("timestep") Or _
        _dtNormal.Columns(0).ColumnName.ToLower.Contains("time step") Then
            ' The match is case-insensitive through ToLower; a first column that matches neither
            ' pattern keeps its own name as header.
            DGroupStyle.GridColumnStyles(0).HeaderText = [Global].StringUtilities.GetStringResource("PostVisFilterNameTime Step")

        ElseIf _dtNormal.Columns(0).ColumnName.ToLower.Contains("agerange") Or _
        _dtNormal.Columns(0).ColumnName.ToLower.Contains("age range") Then
            DGroupStyle.GridColumnStyles(0).HeaderText = [Global].StringUtilities.GetStringResource("AgeRange")
        End If

        Me.dgrPerHectare.DataSource = _dtPerHectare
        Me.dgrPerHectare.TableStyles.Clear()
        Dim DGroupStyle2 As New DataGridTableStyle
        Me.dgrPerHectare.TableStyles.Add(DGroupStyle2)
        DGroupStyle2.MappingName = _dtPerHectare.TableName
        'change column name in datagrid to Time Step or Age Range

        If _dtPerHectare.Columns(0).ColumnName.ToLower.Contains("timestep") Or _
        _dtPerHectare.Columns(0).ColumnName.ToLower.Contains("time step") Then
            ' Same header renaming for the per-hectare grid, judged from its own first column
            ' name.
            DGroupStyle2.GridColumnStyles(0).HeaderText = [Global].StringUtilities.GetStringResource("PostVisFilterNameTime Step")
        ElseIf _dtPerHectare.Columns(0).ColumnName.ToLower.Contains("agerange") Or _
        _dtPerHectare.Columns(0).ColumnName.ToLower.Contains("age range") Then
            DGroupStyle2.GridColumnStyles(0).HeaderText = [Global].StringUtilities.GetStringResource("AgeRange")
        End If

        Try
            With Me.chartNormal.Commands
                ' Sub-command 2 is removed before sub-command 0, so the first removal cannot shift
                ' the position of the other one. Any exception only opens a message box, and
                ' initialization continues.
                .Item(29461).RemoveSubCommand(2)
                .Item(29461).RemoveSubCommand(0)
            End With
        Catch ex As Exception
            MsgBox(ex.Message & ControlChars.NewLine & ControlChars.NewLine & ex.StackTrace)
        End Try

        Try
            With Me.chartPerHectare.Commands
                .Item(29461).RemoveSubCommand(2)
                .Item(29461).RemoveSubCommand(0)
            End With
        Catch ex As Exception
            MsgBox(ex.Message & ControlChars.NewLine & ControlChars.NewLine & ex.StackTrace)
        End Try

        ' Both charts receive the same menu and toolbar changes; a failure there is only logged.
        Me.PersonalizeMyChartFXControls(chartNormal)
        Me.PersonalizeMyChartFXControls(chartPerHectare)

        ' The checkbox only decides which chart panel is shown first; both charts, reports and
        ' grids are bound either way.
        If Me.chkDivideByArea.Checked Then
            ShowPanel(pnlChartPerHectare)
        Else
            ShowPanel(pnlChart)
        End If

    End Sub

    <VBXmlComment("No comparision: a single IVU ran on a single rrdb")> _
    Private Sub Initialize(ByVal ivu As Guid, ByVal dbInfo As DBDesc)

        ' Axis titles come from the view itself; the per-area chart differs only by the localized
        ' "PerArea" text appended to its Y title. Chart titles must be set before the
        ' parameterless Initialize, which copies them into the report titles.
        chartNormal.AxisY.Title.Text = ViewsCollection.GetInstance()(ivu).GraphYAxisTitle
        chartNormal.AxisX.Title.Text = ViewsCollection.GetInstance()(ivu).GraphXAxisTitle
        chartNormal.Titles(0).Text = TitleGenerator.Generate(ivu, dbInfo)

        Dim myPerAreaStr As String = [Global].StringUtilities.GetStringResource("PerArea")
        chartPerHectare.AxisY.Title.Text = ViewsCollection.GetInstance()(ivu).GraphYAxisTitle & " " & myPerAreaStr
        chartPerHectare.AxisX.Title.Text = ViewsCollection.GetInstance()(ivu).GraphXAxisTitle
        chartPerHectare.Titles(0).Text = TitleGenerator.Generate(ivu, dbInfo)

        Me.Initialize()

    End Sub

    <VBXmlComment("Comparing Results: a single IVU ran on multiple rrdbs")> _
    Private Sub Initialize(ByVal ivu As Guid, ByVal dbInfos As DBDesc())

        ' Same steps as the single-database overload, except that the chart title is generated
        ' from all the databases.
        chartNormal.AxisY.Title.Text = ViewsCollection.GetInstance()(ivu).GraphYAxisTitle
        chartNormal.AxisX.Title.Text = ViewsCollection.GetInstance()(ivu).GraphXAxisTitle
        chartNormal.Titles(0).Text = TitleGenerator.Generate(ivu, dbInfos)

        Dim myPerAreaStr As String = [Global].StringUtilities.GetStringResource("PerArea")
        chartPerHectare.AxisY.Title.Text = ViewsCollection.GetInstance()(ivu).GraphYAxisTitle & " " & myPerAreaStr
        chartPerHectare.AxisX.Title.Text = ViewsCollection.GetInstance()(ivu).GraphXAxisTitle
        chartPerHectare.Titles(0).Text = TitleGenerator.Generate(ivu, dbInfos)

        Me.Initialize()

    End Sub

    <VBXmlComment("Comapring IViews: multiple IVUs ran on a single rrdb")> _
    Private Sub Initialize(ByVal ivus As Guid(), ByVal dbInfo As DBDesc)

        ' Axis titles are taken from the first view only, so an empty ivus array throws
        ' IndexOutOfRangeException; the other views show up only through the generated title.
        chartNormal.AxisY.Title.Text = ViewsCollection.GetInstance()(ivus(0)).GraphYAxisTitle
        chartNormal.AxisX.Title.Text = ViewsCollection.GetInstance()(ivus(0)).GraphXAxisTitle
        chartNormal.Titles(0).Text = TitleGenerator.Generate(ivus, dbInfo)

        Dim myPerAreaStr As String = [Global].StringUtilities.GetStringResource("PerArea")

        chartPerHectare.AxisY.Title.Text = ViewsCollection.GetInstance()(ivus(0)).GraphYAxisTitle & " " & myPerAreaStr
        chartPerHectare.AxisX.Title.Text = ViewsCollection.GetInstance()(ivus(0)).GraphXAxisTitle
        chartPerHectare.Titles(0).Text = TitleGenerator.Generate(ivus, dbInfo)

        Me.Initialize()

    End Sub

    <VBXmlComment("Comparing IViews and RRDBs: multiple IVUs ran on multiple RRDBs")> _
    Private Sub Initialize(ByVal ivus As Guid(), ByVal dbInfos As DBDesc())

        ' First view's axis titles, and a chart title generated from all views and all databases.
        chartNormal.AxisY.Title.Text = ViewsCollection.GetInstance()(ivus(0)).GraphYAxisTitle
        chartNormal.AxisX.Title.Text = ViewsCollection.GetInstance()(ivus(0)).GraphXAxisTitle
        chartNormal.Titles(0).Text = TitleGenerator.Generate(ivus, dbInfos)

        Dim myPerAreaStr As String = [Global].StringUtilities.GetStringResource("PerArea")
        chartPerHectare.AxisY.Title.Text = ViewsCollection.GetInstance()(ivus(0)).GraphYAxisTitle & " " & myPerAreaStr
        chartPerHectare.AxisX.Title.Text = ViewsCollection.GetInstance()(ivus(0)).GraphXAxisTitle
        chartPerHectare.Titles(0).Text = TitleGenerator.Generate(ivus, dbInfos)

        Me.Initialize()

    End Sub

    ''' <summary>
    ''' Adds and resets the main commands that allow to export, move the report to a new window, etc.
    ''' </summary>
    Private Sub PersonalizeMyChartFXControls(ByRef chartToBeModified As Chart)
        Dim str As String
        Dim picturekey As Integer ' Although this key does not need to be deleted when we reset the commands, it will be deleted automatically
        ' so the picture won't show up in the toolbar

        Try

            With chartToBeModified.Commands
                ' change the command name to "Data Grid"
                .Item(29455).Text = "Data Grid"

                ' If the icon file is missing, the Bitmap constructor throws. The catch below then
                ' logs a warning, and every step after the rename is skipped.
                str = System.IO.Path.Combine([Global].Options.DefaultProjectFilePath, "images", "chartFXMainMenuIcon.bmp")
                ' Add chartFX main menu icon
                picturekey = .AddPicture(New Drawing.Bitmap(str))
                ' Add the main command
                .AddCommand(4)
                ' The same picture key from AddPicture is attached to command 4 and to command
                ' 29457, both shown as picture only.
                .Item(4).Style = CommandStyle.PictureOnly
                .Item(4).Picture = picturekey
                .Item(29457).Style = CommandStyle.PictureOnly
                .Item(29457).Picture = picturekey
                .Item(29457).Text = "Menu"

                ' Opens one toolbar slot at position 16 and places command 29457 in it, so the
                ' icon appears on the toolbar.
                chartToBeModified.ToolBarObj.InsertAt(16, 1)
                chartToBeModified.ToolBarObj.Item(16) = 29457

                With .Item(29477)
                    ' Sub-command IDs 0 to 8 move up one slot, starting from the highest index, so
                    ' each ID is copied before its slot is overwritten; the ID previously at 9 is
                    ' lost. Slot 0 is then set to 29457, putting the menu command first.
                    .SubCommandID(9) = .SubCommandID(8)
                    .SubCommandID(8) = .SubCommandID(7)
                    .SubCommandID(7) = .SubCommandID(6)
                    .SubCommandID(6) = .SubCommandID(5)
                    .SubCommandID(5) = .SubCommandID(4)
                    .SubCommandID(4) = .SubCommandID(3)
                    .SubCommandID(3) = .SubCommandID(2)
                    .SubCommandID(2) = .SubCommandID(1)
                    .SubCommandID(1) = .SubCommandID(0)
                    .InsertSubCommands(0, 1)
                    .SubCommandID(0) = 29457
                End With

            End With

        Catch ex As Exception
            ' Errors are only logged as a warning with the chart title, so the form still opens
            ' with whatever changes were applied before the exception.
            Logger.Log.WriteLine([Global].StringUtilities.GetStringResource("PostVisErrorsPersonalizingChartFXcontrols") & "'" & chartToBeModified.Titles(0).ToString & "'" & ControlChars.NewLine & ex.Message, Logger.EnumModule.LogIcons.Warning)
        End Try

    End Sub


#End Region

#Region "Util Init functions"

    ''' <summary>
    ''' Some IVs always have a max area parameter, always need the $MaxTechnusFlag set, these ones should go away when we get new data, but for now we have to set their values always.
    ''' </summary>
    ''' <param name="View">The IV we want to know if it requires a max area or not.</param>
    ''' <returns>Boolean: True if it requires $MaxTechnusFlag set, fase if not.</returns>
    ''' <remarks>Given several current IVs return fixed values (ie one column of values for just one age range --- we need to fix those IVs. For now, they will always require MaxTechnusFlag set in order to fetch the appropriate values.</remarks>
    Private Function RequiresMaxAreaParameter(ByVal View As IView) As Boolean
        ' Decides whether the view's query format string takes the total area as a second
        ' argument. A category not listed here falls out of the Select Case, and the function
        ' returns False, the default Boolean value.
        Select Case View.ViewCategory
            Case ViewType.AgeClasses
                Return False
            Case ViewType.AgeClassesByTimeStep
                Return False
            Case ViewType.DisturbanceTransfers
                Return True
            Case ViewType.DisturbedArea
                Return False
            Case ViewType.EcoSystemIndicators
                Return True
            Case ViewType.EcoSystemTransfers
                Return True
            Case ViewType.Emissions
                Return True
            Case ViewType.StockChanges
                Return True
            Case ViewType.Stocks
                Return False
            Case ViewType.UnrealizedDisturbances
                Return False
        End Select
    End Function


#End Region

#Region "Populate DataSource Methods"

    ''' <summary>
    ''' No comparision: a single IVU ran on a single rrdb 
    ''' </summary>
    <VBXmlComment("No comparison: There's a single IVU to be run on a single db")> _
    Private Sub PopulateDataSources(ByVal ivu As Guid, ByVal dbInfo As DBDesc)

        Dim sqlString As String
        Dim andFilters As ArrayList
        Dim SQLStringANDFilter As String
        ' The database file path joined with its file name is passed both to the filter builder
        ' and to the cache lookup, together with the SQL text.
        Dim conString As String = System.IO.Path.Combine(dbInfo.DBFilePath, dbInfo.DBFileName)
        Dim sqlItem As SqlObject
        Dim sqlNoMax As String
        Dim sqlMax As String
        Dim totalArea As Double

        Dim view As IView = ViewsCollection.GetInstance()(ivu)
        sqlString = view.Description

        ' we set values to get date range from db
        andFilters = view.AppliedFiltersList()

        sqlItem = ViewsCollection.GetInstance()(ivu).SQLItem
        ' The result is a format string: placeholder {0} receives "FALSE" or "TRUE", and for views
        ' that require it, {1} receives the total area.
        SQLStringANDFilter = modGUIRelatedHashTables.SQLStringANDFilterString(sqlItem, andFilters, conString).ToString()

        totalArea = view.TotalArea(conString)

        sqlNoMax = ""
        If Me.RequiresMaxAreaParameter(view) Then
            ' The total area is formatted with the en-CA culture so that its decimal separator is
            ' always a period, whatever the user's locale; 1234.5 stays "1234.5" instead of
            ' "1234,5". If a format string contains {1} while this function returned False,
            ' String.Format throws FormatException; an unused extra argument is ignored.
            sqlNoMax = String.Format(SQLStringANDFilter, "FALSE", totalArea.ToString(New Globalization.CultureInfo("en-CA")))
            sqlMax = String.Format(SQLStringANDFilter, "TRUE", totalArea.ToString(New Globalization.CultureInfo("en-CA")))
        Else
            sqlNoMax = String.Format(SQLStringANDFilter, "FALSE")
            sqlMax = String.Format(SQLStringANDFilter, "TRUE")
        End If

        ' The "FALSE" query fills the normal table and the "TRUE" query fills the per-hectare
        ' table; both fields are replaced, which drops any earlier results.
        _dtNormal = ResultsCache.GetInstance().GetDTFromCache(conString, sqlNoMax)
        _dtPerHectare = ResultsCache.GetInstance().GetDTFromCache(conString, sqlMax)

    End Sub

    ''' <summary>
    ''' Comparing Results: a single IVU ran on multiple rrdbs 
    ''' </summary>
    <VBXmlComment("Comparing RRDBs: combine the results of running a SQL on all DBs.")> _
    Private Sub PopulateDataSources(ByVal ivu As Guid, ByVal dbInfos As DBDesc())

        Dim i As Integer
        Dim dta As RunTableCollection = New RunTableCollection()
        Dim dtaPerHectare As RunTableCollection = New RunTableCollection()
        ' The filter string is rebuilt for each database because it is produced with that
        ' database's connection string.
        For Each dbInfo As DBDesc In dbInfos
            Dim conString As String = System.IO.Path.Combine(dbInfo.DBFilePath, dbInfo.DBFileName)


            Dim view As IView = ViewsCollection.GetInstance()(ivu)

            Dim SQLStringANDFilter As String = modGUIRelatedHashTables.SQLStringANDFilterString(view.SQLItem, ViewsCollection.GetInstance()(ivu).AppliedFiltersList, conString).ToString()

            Dim totalArea As Double = view.TotalArea(conString)
            Dim sqlNoMax As String = ""
            Dim sqlMax As String
            If Me.RequiresMaxAreaParameter(view) Then
                sqlNoMax = String.Format(SQLStringANDFilter, "FALSE", totalArea.ToString(New Globalization.CultureInfo("en-CA")))
                sqlMax = String.Format(SQLStringANDFilter, "TRUE", totalArea.ToString(New Globalization.CultureInfo("en-CA")))
            Else
                sqlNoMax = String.Format(SQLStringANDFilter, "FALSE")
                sqlMax = String.Format(SQLStringANDFilter, "TRUE")
            End If


            Dim _dt As DataTable = ResultsCache.GetInstance().GetDTFromCache(conString, sqlNoMax)


            Dim _dtPerHectare As DataTable = ResultsCache.GetInstance().GetDTFromCache(conString, sqlMax)

            ' The simulation name is appended so that columns from different runs get distinct
            ' names; the join adds every run's columns to one DataTable, which rejects duplicate
            ' column names.
            _dt = dtMaker.PostFixMyColNames(_dt, "(" & dbInfo.simName & ")")
            _dtPerHectare = dtMaker.PostFixMyColNames(_dtPerHectare, "(" & dbInfo.simName & ")")

            ' Each table is keyed by Generatekey. The join walks the tables in ascending key
            ' order, not in loop order.
            dta.Add(New RunTable(dta.Generatekey(ivu, dbInfo), _dt))
            dtaPerHectare.Add(New RunTable(dtaPerHectare.Generatekey(ivu, dbInfo), _dtPerHectare))

            i += 1
        Next

        ' Column 0 of every result is used as the x value for lining up rows.
        _dtNormal = Me.joinOnXAxisColumn(0, dta)
        _dtPerHectare = Me.joinOnXAxisColumn(0, dtaPerHectare)

    End Sub

    ''' <summary>
    ''' Comaprig IViews: multiple IVUs ran on a single rrdb 
    ''' </summary>
    <VBXmlComment("Comparing SQLs: combine the results of running all SQLs on a DB. ")> _
    Private Sub PopulateDataSources(ByVal ivus As Guid(), ByVal dbInfo As DBDesc)
        Dim ivu As Guid
        Dim dta As RunTableCollection = New RunTableCollection()
        Dim dtaPerHectare As RunTableCollection = New RunTableCollection()

        For Each ivu In ivus

            ' The database stays the same, so only the view changes on each pass; the suffix
            ' therefore uses the view title to keep columns distinct.
            Dim conString As String = System.IO.Path.Combine(dbInfo.DBFilePath, dbInfo.DBFileName)

            Dim view As IView = ViewsCollection.GetInstance()(ivu)

            Dim totalArea As Double = view.TotalArea(conString)

            Dim SQLStringANDFilter As String = modGUIRelatedHashTables.SQLStringANDFilterString(view.SQLItem, ViewsCollection.GetInstance()(ivu).AppliedFiltersList, conString).ToString()

            Dim sqlNoMax As String = ""
            Dim sqlMax As String
            If Me.RequiresMaxAreaParameter(view) Then
                sqlNoMax = String.Format(SQLStringANDFilter, "FALSE", totalArea.ToString(New Globalization.CultureInfo("en-CA")))
                sqlMax = String.Format(SQLStringANDFilter, "TRUE", totalArea.ToString(New Globalization.CultureInfo("en-CA")))
            Else
                sqlNoMax = String.Format(SQLStringANDFilter, "FALSE")
                sqlMax = String.Format(SQLStringANDFilter, "TRUE")
            End If

            Dim _dt As DataTable = ResultsCache.GetInstance().GetDTFromCache(conString, sqlNoMax)


            Dim _dtPerHectare As DataTable = ResultsCache.GetInstance().GetDTFromCache(conString, sqlMax)

            _dt = dtMaker.PostFixMyColNames(_dt, "(" & ViewsCollection.GetInstance()(ivu).Title & ")")
            _dtPerHectare = dtMaker.PostFixMyColNames(_dtPerHectare, "(" & ViewsCollection.GetInstance()(ivu).Title & ")")

            dta.Add(New RunTable(dta.Generatekey(ivu, dbInfo), _dt))
            dtaPerHectare.Add(New RunTable(dtaPerHectare.Generatekey(ivu, dbInfo), _dtPerHectare))

        Next

        _dtNormal = Me.joinOnXAxisColumn(0, dta)
        _dtPerHectare = Me.joinOnXAxisColumn(0, dtaPerHectare)

    End Sub

    ''' <summary>
    ''' Comparing IViews and RRDBs: multiple IVUs ran on multiple RRDBs 
    ''' </summary>
    <VBXmlComment("Comparing SQLs and RRDBs; creating a single DataSource by running all SQLs on all DBs and combining the results")> _
    Private Sub PopulateDataSources(ByVal ivus As Guid(), ByVal dbinfos As DBDesc())
        Dim i As Integer
        Dim ivu As Guid

        Dim dta As RunTableCollection = New RunTableCollection()
        Dim dtaPerHectare As RunTableCollection = New RunTableCollection()

        Dim x As Integer = 0
        ' Databases form the outer loop and views the inner loop, so every view runs on every
        ' database; 2 databases and 3 views give 6 tables to join.
        For i = x To dbinfos.Length - 1

            For Each ivu In ivus

                Dim conString As String = System.IO.Path.Combine(dbinfos(i).DBFilePath, dbinfos(i).DBFileName)

                Dim view As IView = ViewsCollection.GetInstance()(ivu)

                Dim SQLStringANDFilter As String = modGUIRelatedHashTables.SQLStringANDFilterString(view.SQLItem, ViewsCollection.GetInstance()(ivu).AppliedFiltersList, conString).ToString()

                Dim totalArea As Double = view.TotalArea(conString)

                Dim sqlNoMax As String = ""
                Dim sqlMax As String = ""
                If Me.RequiresMaxAreaParameter(view) Then
                    sqlNoMax = String.Format(SQLStringANDFilter, "FALSE", totalArea.ToString(New Globalization.CultureInfo("en-CA")))
                    sqlMax = String.Format(SQLStringANDFilter, "TRUE", totalArea.ToString(New Globalization.CultureInfo("en-CA")))
                Else
                    sqlNoMax = String.Format(SQLStringANDFilter, "FALSE")
                    sqlMax = String.Format(SQLStringANDFilter, "TRUE")
                End If

                Dim _dt As DataTable = ResultsCache.GetInstance().GetDTFromCache(conString, sqlNoMax)


                Dim _dtPerHectare As DataTable = ResultsCache.GetInstance().GetDTFromCache(conString, sqlMax)

                ' The suffix combines simulation name and view title, because either one alone
                ' repeats across those combinations.
                Dim postfix As String = "(" & dbinfos(i).simName & ";" & ViewsCollection.GetInstance()(ivu).Title & ")"
                _dt = dtMaker.PostFixMyColNames(_dt, postfix)
                _dtPerHectare = dtMaker.PostFixMyColNames(_dtPerHectare, postfix)

                dta.Add(New RunTable(dta.Generatekey(ivu, dbinfos(i)), _dt))
                dtaPerHectare.Add(New RunTable(dtaPerHectare.Generatekey(ivu, dbinfos(i)), _dtPerHectare))
            Next
        Next

        _dtNormal = Me.joinOnXAxisColumn(0, dta)
        _dtPerHectare = Me.joinOnXAxisColumn(0, dtaPerHectare)

    End Sub

#End Region

#Region "Util functions"

    ''' <summary>
    ''' One row per x value (column colIndex), then the other columns of each table in key order.
    ''' </summary>
    Private Function joinOnXAxisColumn(ByVal colIndex As Integer, ByVal tables As RunTableCollection) As DataTable
        ' rowOfX maps each x value to its joined row, so rows with equal x from different tables
        ' land in one row. Hashtable compares boxed keys with Equals, so an Integer 10 and a
        ' Double 10 would become separate rows.
        Dim joined As New DataTable
        Dim rowOfX As New Hashtable
        For Each key As String In tables.GetRunsInAsc()
            Dim dt As DataTable = tables(key).DataTable
            ' The x column's name and type are taken from the first table only.
            If joined.Columns.Count = 0 Then joined.Columns.Add(dt.Columns(colIndex).ColumnName, dt.Columns(colIndex).DataType)
            ' firstCol marks where this table's block of columns starts in the joined table.
            Dim firstCol As Integer = joined.Columns.Count
            For c As Integer = 0 To dt.Columns.Count - 1
                If c <> colIndex Then joined.Columns.Add(dt.Columns(c).ColumnName, dt.Columns(c).DataType)
            Next
            For Each row As DataRow In dt.Rows
                Dim target As DataRow = CType(rowOfX(row(colIndex)), DataRow)
                ' Example: table A has x 0 and 10, and table B has x 10 and 20. The result has
                ' rows 0, 10, 20 in first-seen order; row 0 holds DBNull in B's columns and row 20
                ' holds DBNull in A's columns.
                If target Is Nothing Then
                    target = joined.NewRow()
                    target(0) = row(colIndex)
                    joined.Rows.Add(target)
                    rowOfX(row(colIndex)) = target
                End If
                Dim k As Integer = firstCol
                For c As Integer = 0 To dt.Columns.Count - 1
                    If c <> colIndex Then
                        ' If one table has the same x twice, its later row overwrites the earlier
                        ' values in the same joined row.
                        target(k) = row(c)
                        k += 1
                    End If
                Next
            Next
        Next
        Return joined
    End Function



    ''' <summary>
    ''' Orders rows by the leading integer of the text in column colIndex. Example: "20 to 29", "0",
    ''' "10 to 19" give 20, 0, 10, so the rows come out as 0, 10 to 19, 20 to 29.
    ''' </summary>
    Private Function Sort(ByVal dt As DataTable, ByVal colIndex As Integer) As DataTable
        Dim valuesArrList As ArrayList = New ArrayList()
        Dim htDT As New Hashtable()

        For J As Integer = 0 To dt.Rows.Count - 1
            Dim num As Integer = GetFirstNumberFromString(dt.Rows(J)(colIndex).ToString)
            valuesArrList.Add(num)
            ' Rows are keyed by that integer, so two rows with the same leading number make
            ' Hashtable.Add throw ArgumentException. Two texts with no leading number both give 0,
            ' which has the same effect.
            htDT.Add(num, dt.Rows(J))
        Next

        valuesArrList.Sort()

        Dim finalDT As New DataTable

        Dim dtm As New dtMaker

        ' The result is a new table with the same columns; the input table itself is not
        ' reordered.
        finalDT = dtm.makeSameColumnFormatAs(dt)

        For Each num As Integer In valuesArrList
            Dim dr As DataRow = htDT.Item(num)
            dtMaker.copyARowToMyDT(dr, finalDT)
        Next

        Return finalDT

    End Function

    ''' <summary>
    ''' Grows a prefix one character at a time and keeps the last prefix that CInt converts; the
    ''' first failure ends the loop. Example: for "10 to 19", "1" gives 1, "10" gives 10, "10 "
    ''' trims to 10, and "10 t" fails, so the result is 10. An empty string or text that starts with
    ''' a non-number returns 0.
    ''' </summary>
    Private Function GetFirstNumberFromString(ByVal str As String) As Integer

        Dim firstnum As Integer

        Dim KEEP_GOING As Boolean = True
        Dim myL As Integer = 1
        Do While KEEP_GOING AndAlso myL <= str.Length
            Try
                firstnum = CInt(str.Substring(0, myL).Trim)
                KEEP_GOING = True
                myL += 1
            Catch ex As Exception
                KEEP_GOING = False
            End Try
        Loop
        Return firstnum
    End Function

    ''' <summary>
    ''' The value type is judged from column 0 of the first row, whatever xColIndex is, so the table
    ''' needs at least one row. dtSource is ByRef, so the caller's variable receives the replacement
    ''' table.
    ''' </summary>
    Private Sub FormatXAxis(ByRef chartToBeFormatted As Chart, ByRef dtSource As DataTable, ByVal xColIndex As Integer)

        ' check if x column contains string or numbers
        If TypeOf dtSource.Rows(0).Item(0) Is String Then

            ' Text x values are reordered by their leading number, and their labels are drawn at
            ' 270 degrees.
            dtSource = Sort(dtSource, 0)

            chartToBeFormatted.DataType(xColIndex) = DataType.String
            chartToBeFormatted.AxisX.LabelAngle = 270

        Else
            chartToBeFormatted.DataType(xColIndex) = DataType.Number
            ' We don't always have have the oldest age class, in data the oldest age class might be missing, thus the plot will be connecting
            '2 points that are not always next to eachother beacaue of the missing oldest age class. 

            Dim NewZeroAgeClassRowSQLExpression As String = "[" & dtSource.Columns(xColIndex).ColumnName & "]" & " = 0"
            ' Example: x values 10, 20, 30. Select finds no row with 0, so a row with x = 0 and
            ' DBNull in every other column is added, and after sorting the rows run 0, 10, 20, 30.
            Dim a As Array = dtSource.Select(NewZeroAgeClassRowSQLExpression)
            If a.Length <= 0 Then
                Dim dr As DataRow = dtSource.NewRow
                dr(xColIndex) = 0
                For J As Integer = 1 To dtSource.Columns.Count - 1

                    dr(J) = Convert.DBNull

                Next
                dtSource.Rows.Add(dr)
            End If

            ' Sort DataSource in ascending order so that it shows in the All Age Classes in order from youngest to oldest
            Dim myColName As String = dtSource.Columns(xColIndex).ColumnName
            ' The column gets a plain name only while the sort is set, so the sort expression
            ' needs no brackets or escaping for names with spaces or symbols; the original name is
            ' restored before the copy.
            Dim myColtemp As String = "xCol"
            dtSource.Columns(xColIndex).ColumnName = myColtemp
            dtSource.DefaultView.Sort = myColtemp
            dtSource.Columns(xColIndex).ColumnName = myColName
            ' make a fixed copy so the table no longer points to the default data view
            dtSource = dtMaker.Copy(dtSource.DefaultView)


            ' formats x axis
            chartToBeFormatted.AxisX.LabelsFormat.Format = AxisFormat.Number
        End If

    End Sub

#End Region

End Class
