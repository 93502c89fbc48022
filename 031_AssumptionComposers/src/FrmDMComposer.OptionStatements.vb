#Region "Option Statements"

Option Strict On
Option Explicit On

#End Region


Partial Public Class FrmDMComposer
    Inherits System.Windows.Forms.UserControl

End Class
