Imports Interfaces


Partial Public Class frmStep7
 Inherits System.Windows.Forms.Form

End Class
