Imports PostProcessorVisualization.IviewMaker
Imports [Global]
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO


Public Class Localizer

    ''' <summary>
    ''' Reads the views file, sets the culture to es-MX, and rebuilds every view. Each view's title
    ''' and query names are looked up as resources, and the result is written to a separate output
    ''' file.
    ''' </summary>
    Shared Sub Main()

        Dim localizedViews As New ViewsCollection
        Dim mainViews As ViewsCollection = Deserialize("F:\Dev\Toolbox\main\Unified\Install Directory\Views\iview.dat")

        ' Set before the first GetStringResource call in the loop.
        StringUtilities.ci = System.Globalization.CultureInfo.GetCultureInfo("es-MX")

        Dim en As String = ""
        Dim es As String = ""

        For Each g As Guid In mainViews.GUIDS

            Dim v As IviewMaker = mainViews(g)

            Dim pathway = mainViews.GetViewsFullPath(g)
            'English resources
            Dim eNresource As String = "Visualization " & pathway

            es = es & eNresource & " = " & ControlChars.CrLf
            ' Views that are Nothing are left out of localizedViews.
            If v Is Nothing Then
                Continue For
            End If

            Dim cat As PostProcessorVisualization.ViewType = v.ViewCategory
            Dim title As String = v.Title

            'this one is in the chart but not a query... It comes before the query, but now appears with the titlebar of the view
            Dim eViewString As String = cat.ToString & "_" & title.Replace(" ", "_")
            Dim sViewString = StringUtilities.GetStringResource(eViewString)

            v.Title = sViewString

            'do this to the chart too
            en = en & eViewString & " = " & ControlChars.CrLf
            'Next the queries
            Dim loq = v.listOfQueryObjects

            Dim newList As New ArrayList
            For Each q As QueryObject In loq

                ' Query keys extend the view key; for a query named "Total Cost" this gives
                ' "A_Cost_by_Year_Total_Cost".
                Dim eCombo As String = eViewString & "_" & q.GetQryName.Replace(" ", "_")
                en = en & eCombo & " = " & ControlChars.CrLf

                'pull from the resource file
                Dim totalString As String = StringUtilities.GetStringResource(eCombo)

                'make a new object for this query
                Dim qNew As New QueryObject(totalString, q)

                newList.Add(qNew)
            Next

            v.listOfQueryObjects = newList
            ' Backslashes in the path are doubled before the lookup. The looked-up text becomes
            ' the view's key in localizedViews, with '/' as the separator.
            Dim key As String = StringUtilities.GetStringResource(eNresource.Replace("\", "\\"))

            localizedViews.Add(v, key, "/"c)

        Next

        localizedViews.Save()

        ' Written to a different file from the one read, so the input views file is not
        ' overwritten.
        Serialize("F:\Dev\Toolbox\main\Unified\Install Directory\Views\ivew.es.new.dat", localizedViews)

    End Sub

    Shared Function Deserialize(ByVal Path As String) As ViewsCollection
        Using fs As Stream = File.Open(Path, FileMode.Open)
        Dim formatter As New BinaryFormatter()

        Dim o As Object = formatter.Deserialize(fs)

        ' Throws InvalidCastException if the file holds anything other than a ViewsCollection.
        Return CType(o, ViewsCollection)
        End Using

    End Function

    Shared Sub Serialize(ByVal Path As String, ByVal view As ViewsCollection)
        ' FileMode.Create replaces any existing file at Path.
        Using fs As Stream = File.Open(Path, FileMode.Create)
        Dim formatter As New BinaryFormatter
        formatter.Serialize(fs, view)
        End Using
    End Sub

End Class
