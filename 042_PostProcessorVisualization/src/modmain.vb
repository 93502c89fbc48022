Imports PostProcessorVisualization.Exporter

Public Module modmain

    Sub exporterMain()

        'The following function is used to generate a sample data table containing some data
        Dim dt As DataTable = populateDataTable()

        'The following code is used to export data from the table to a text file
        Dim Exptr As New Exporter
        ' No header line is written, because the default constructor leaves the header flag False.
        ' The output looks like "10.000 20.000 30.000 " for i = 10, and each run appends 11 more
        ' lines.
        Exptr.WriteToFileWithPadding(dt, "C:\cvs\dev\Unified\Pre\DMEditor_NG\data\exporterOutput.txt", " ", 3)

    End Sub

    Public Function populateDataTable() As DataTable

        'This function inserts some data into a data table to create a data table which can be used to test the
        'exporter utility in the form of a text file

        Dim newDataTable As DataTable
        Dim i As Integer
        Dim column As DataColumn
        Dim row As DataRow

        newDataTable = New DataTable("MyDataTable")

        column = New DataColumn
        ' Unnamed columns are given the names Column1, Column2 and Column3 when added.
        newDataTable.Columns.Add(column)

        column = New DataColumn
        newDataTable.Columns.Add(column)

        column = New DataColumn
        newDataTable.Columns.Add(column)

        ' The loop includes both ends, so it produces 11 rows.
        For i = 0 To 10

            row = newDataTable.NewRow
            row(0) = i
            row(1) = 2 * i
            row(2) = 3 * i
            newDataTable.Rows.Add(row)

        Next

        Return newDataTable
    End Function

End Module
