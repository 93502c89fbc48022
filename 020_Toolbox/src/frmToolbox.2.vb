Imports TD.SandBar

Partial Public Class frmToolbox
    Inherits System.Windows.Forms.Form
    Implements Interfaces.ILog


#Region " Windows Form Designer generated code "

#End Region

End Class
