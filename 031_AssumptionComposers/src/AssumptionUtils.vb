' Shared helpers for the assumption editors: they read sorted primary-key values from a DataTable,
' report add or update outcomes, set up tooltips, select tree nodes, diff key lists and count path
' segments. The sorted list from getTblKeyIds is what treeSelectLastTopLevelNode searches. That
' only works when the tree's top-level nodes are in the same ascending key order. Most helpers
' catch exceptions and log them instead of throwing.
Imports System.Data
Imports System.Windows.Forms

Imports Logger
Imports [Global].StringUtilities

Public Class AssumptionUtils

    Public Shared Function getTblKeyIds(ByVal aDataTable As DataTable) As ArrayList
        Dim keyValueIds As New ArrayList
        Dim obj As Object
        Dim dr As DataRow = Nothing
        Try
            For Each dr In aDataTable.Rows
                ' Only the first primary-key column is read. A table with no primary key throws
                ' here, and the catch returns an empty list.
                obj = dr.Item(aDataTable.PrimaryKey(0).ColumnName)
                keyValueIds.Add(obj)
            Next dr
            ' Sort needs mutually comparable key values; if comparison throws, the error is logged
            ' and the list comes back unsorted.
            keyValueIds.Sort()
        Catch ex As Exception
            Log.WriteLine(ex.ToString(), EnumModule.LogIcons.ERROR_MESSAGE)
        End Try
        Return keyValueIds
    End Function

    Public Shared Sub displayAddUpdateMessage(ByVal inputdb As Boolean, ByVal saved As Boolean, _
    ByVal newRecord As Boolean, ByVal recordName As String, ByVal recordTitle As String)
        Try
            Dim msg As String = ""
            Dim msgTitle As String = String.Format(GetStringResource("AddUpdateMsgBoxTitle"), recordTitle)
            ' inputdb picks between the input and archive message resources. Successes are only
            ' logged, while failures are also shown in a modal error box.
            If inputdb = True Then
                If saved Then
                    If newRecord Then
                        msg = String.Format(GetStringResource("RecordAddedInInputDB"), recordName)
                        Log.WriteLine(msg, EnumModule.LogIcons.INFO_MESSAGE)
                    Else
                        msg = String.Format(GetStringResource("RecordUpdatedInInputDB"), recordName)
                        Log.WriteLine(msg, EnumModule.LogIcons.INFO_MESSAGE)
                    End If
                Else
                    If newRecord Then
                        msg = String.Format(GetStringResource("FailedAddRecordInInputDB"), recordName)
                        MessageBox.Show(msg, msgTitle, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Log.WriteLine(msg, EnumModule.LogIcons.ERROR_MESSAGE)
                    Else
                        msg = String.Format(GetStringResource("FailedUpdateRecordInInputDB"), recordName)
                        MessageBox.Show(msg, msgTitle, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Log.WriteLine(msg, EnumModule.LogIcons.ERROR_MESSAGE)
                    End If
                End If
            Else
                If saved Then
                    If newRecord Then
                        msg = String.Format(GetStringResource("RecordAddedInArchiveDB"), recordName)
                        Log.WriteLine(msg, EnumModule.LogIcons.INFO_MESSAGE)
                    Else
                        msg = String.Format(GetStringResource("RecordUpdatedInArchiveDB"), recordName)
                        Log.WriteLine(msg, EnumModule.LogIcons.INFO_MESSAGE)
                    End If
                Else
                    If newRecord Then
                        msg = String.Format(GetStringResource("FailedAddRecordInArchiveDB"), recordName)
                        MessageBox.Show(msg, msgTitle, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Log.WriteLine(msg, EnumModule.LogIcons.ERROR_MESSAGE)
                    Else
                        msg = String.Format(GetStringResource("FailedUpdateRecordInArchiveDB"), recordName)
                        MessageBox.Show(msg, msgTitle, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Log.WriteLine(msg, EnumModule.LogIcons.ERROR_MESSAGE)
                    End If
                End If
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString(), EnumModule.LogIcons.ERROR_MESSAGE)
        End Try
    End Sub
    Public Shared Sub setToolTip(ByRef tip As ToolTip, ByRef ctrl As Control, ByVal tipStr As String)
        Try
            tip.Active = True
            ' Delays are in milliseconds: the tip stays 5 s, appears after 1 s, and takes 100 ms
            ' to reappear when moving between controls.
            tip.AutoPopDelay = 5000
            tip.InitialDelay = 1000
            tip.ReshowDelay = 100
            tip.ShowAlways = True
            tip.SetToolTip(ctrl, tipStr)
        Catch ex As Exception
            Log.WriteLine(ex.ToString(), EnumModule.LogIcons.ERROR_MESSAGE)
        End Try
    End Sub
    Public Shared Sub treeSelectLastTopLevelNode(ByVal tvDisturbance As Windows.Forms.TreeView, _
        ByVal topLevleKeyIDArray As ArrayList, ByVal lastSelectedTopNodeKey As Int16, _
        ByVal expand As Boolean)
        'this function selects the tree node which has the same id as the lastSelectedTopNodeKey
        'the first row of the table has the smallest key after sorting
        Dim pos As Integer
        ' The index found in the sorted key list is used directly as the top-level node index,
        ' e.g. keys {3,7,12} and key 7 give pos 1, the second node. A missing key gives a negative
        ' pos, and Nodes(pos) then throws uncaught to the caller.
        pos = topLevleKeyIDArray.BinarySearch([lastSelectedTopNodeKey])
        tvDisturbance.SelectedNode = tvDisturbance.Nodes(pos)
        If expand = True Then
            tvDisturbance.Nodes(pos).ExpandAll()
        End If
    End Sub
    Public Shared Function getDifferentLeftKeyIds(ByVal avaValueIds As ArrayList, ByVal appValueIds As ArrayList) As ArrayList
        ' return values in avaValueIds which does not exist in appValueIds
        Dim diffKeyValueIds As New ArrayList
        Dim val As Object
        For Each val In avaValueIds
            ' Contains compares with Equals, so a boxed Int16 5 does not match an Int32 5. For
            ' example, {1,2,3} minus {2} gives {1,3}, with order and duplicates from the first
            ' list kept.
            If appValueIds.Contains(val) = False Then
                diffKeyValueIds.Add(val)
            End If
        Next val
        Return diffKeyValueIds
    End Function

    Public Shared Function getNodePathSteps(ByVal fullPath As String) As Integer
        'this function returns the steps for the node with the fullPath
        If IsNothing(fullPath) OrElse (fullPath.Length = 0) Then
            ' -1 marks a null or empty path, so callers can tell it apart from a real segment
            ' count of 1 or more.
            Return -1
        End If
        Dim steps() As String
        Dim delimStr As String = "\"
        Dim delimiter() As Char = delimStr.ToCharArray()
        ' Counts segments split on backslash, e.g. "Root\Child\Leaf" gives 3 and a path without a
        ' backslash gives 1. A trailing backslash adds an empty segment to the count.
        steps = fullPath.Split(delimiter)
        Return steps.Length
    End Function
End Class
