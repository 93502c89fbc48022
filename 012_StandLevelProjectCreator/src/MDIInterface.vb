' Implements the IDBCreate entry point by showing the main form modally, named after the database
' file without its extension, and returns True only when the dialog closes with OK.
Imports Interfaces
Imports System.Data.SqlClient
Imports ucFTC.Database
Imports StringUtilities

<DBCAttribute("Stand Level Project Creator", "1.00", "StandLevelProjectCreator.StandLevlProject.ico")> Public Class MDIInterface
    Implements Interfaces.IDBCreate
    Public Function Run(ByVal DBPath As String, ByVal AIPath As String, ByRef log As Interfaces.ILog, ByVal ParamArray Parameters() As String) As Boolean Implements Interfaces.IDBCreate.Run

        Try
            ' Using disposes the form whether ShowDialog returns or throws.
            Using mainForm As New frmMain(System.IO.Path.GetFileNameWithoutExtension(DBPath))
                Return (mainForm.ShowDialog() = DialogResult.OK)
            End Using

        Catch ex As Exception

            ' Any exception becomes a message box with its stack trace and a False result, so Run
            ' never throws to its caller.
            Dim message As String = ex.Message & " " & ex.StackTrace

            MessageBox.Show("Unrecoverable error: " & message, "SLPC Error")
            Return False


        End Try

    End Function
End Class
