Option Explicit On
Option Strict On

Imports System
Imports System.Windows.Forms

Partial Class ucLog
    Inherits UserControl

    Private components As System.ComponentModel.IContainer

    Public WithEvents lvLog As ListView
    Public WithEvents ImageList As ImageList

#Region " Dispose "
    ' Disposes of the control and its components
    Protected Overrides Overloads Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (Me.components Is Nothing) Then
                Me.components.Dispose()
            End If
        End If

        MyBase.Dispose(Disposing)

    End Sub 'Dispose

#End Region

End Class
