Option Explicit On 

Imports System.Windows.Forms

''' <summary>
''' Wraps one TextBox, CheckBox or ComboBox and exposes its value as a string. Any other control
''' type reads as "" and ignores writes.
''' </summary>
Public Class StandInitNonForestParameterBinding

#Region "constructors"
    Sub New(ByVal UserControl As Control)
        name = UserControl.Name
        Me.boundControl = UserControl
    End Sub
#End Region

#Region "class properties"
    Public Property Data() As String
        Get
            If TypeOf boundControl Is TextBox Then
                Dim txt As TextBox = CType(boundControl, TextBox)
                Return txt.Text
            End If
            If TypeOf boundControl Is CheckBox Then
                Dim chk As CheckBox = CType(boundControl, CheckBox)
                Return chk.Checked.ToString()
            End If
            If TypeOf boundControl Is ComboBox Then
                Dim cbo As ComboBox = CType(boundControl, ComboBox)
                ' A ComboBox with nothing selected reads as "", the same as an unsupported
                ' control.
                If Not IsNothing(cbo.SelectedValue) Then
                    Return CType(cbo.SelectedValue.ToString(), String)
                End If
            End If
            Return ""
        End Get
        Set(ByVal Value As String)
            If TypeOf boundControl Is TextBox Then
                Dim txt As TextBox = CType(boundControl, TextBox)
                txt.Text = Value
            ElseIf TypeOf boundControl Is CheckBox Then
                Dim chk As CheckBox = CType(boundControl, CheckBox)
                ' Convert.ToBoolean accepts "True" or "False" in any case, which is what the
                ' getter produces. Any other string throws FormatException.
                chk.Checked = Convert.ToBoolean(Value)
            ElseIf TypeOf boundControl Is ComboBox Then
                'combobox (lookuptable): the selected index is -1 if the lookuptable id doesn't exist
                'in the combobox 
                'this happens the first time a disturbance or a transiton
                'node is selected for editing and no actual disturbance/transition is in the database
                'in this situation it is ok to select the first row
                Dim cbo As ComboBox = CType(boundControl, ComboBox)
                cbo.SelectedValue = Value

                ' Falls back to the first row. If the list is empty, setting index 0 throws
                ' ArgumentOutOfRangeException.
                If cbo.SelectedIndex = -1 Then
                    'value is not selected
                    cbo.SelectedIndex = 0
                End If
            End If
        End Set
    End Property
#End Region

#Region "class data"
    Dim name As String
    Dim boundControl As Control
#End Region

End Class
