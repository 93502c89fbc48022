' Declares the controls and state of a Windows form with two parallel view sets, named normal and
' per hectare. Each set has a ChartFX chart, a DataGrid and a second ChartFX chart named as a
' report. The form also has labelled panels for no data, differing graph types, differing x-axis
' types and an unforeseen error. Dispose frees the designer container before the base form.
' Private fields keep a Guid array, a DBDesc array, two DataTables and a column index.
Imports PostProcessorDataLayer.Chart
Imports System.ComponentModel
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.Windows.Forms
Imports Logger.Logf
Imports mbUtils = SystemMonitor.Utils.Utils


<Welvevik.VB.Comments.VBXmlCommentAttribute("")> Partial Public Class frmChartFX
   Inherits System.Windows.Forms.Form

   'Needed by the WinForm Designer
   Private components As System.ComponentModel.IContainer

   'NOTE: The following procedure is required by the Windows Form Designer
   'It can be modified using the Windows Form Designer.  
   'Do not modify it using the code editor.
   Friend WithEvents pnlNoData As System.Windows.Forms.Panel
   Friend WithEvents lblNoData As System.Windows.Forms.Label
   Friend WithEvents pnlDifferentGraphTypes As System.Windows.Forms.Panel
   Friend WithEvents lblDifferentGraphType As System.Windows.Forms.Label
   Friend WithEvents pnlUnforseenError As System.Windows.Forms.Panel
   Friend WithEvents lblUnforseenError As System.Windows.Forms.Label
   Friend WithEvents rdiGraph As System.Windows.Forms.RadioButton
   Friend WithEvents rdiGrid As System.Windows.Forms.RadioButton
   Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
   Friend WithEvents pnlExtendedGraph As System.Windows.Forms.Panel
   Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
   Friend WithEvents pnlDifferentXAxisTypes As System.Windows.Forms.Panel
   Friend WithEvents lblDifferentXAxisTypes As System.Windows.Forms.Label
   Friend WithEvents pnlToDisplay As System.Windows.Forms.Panel
   Friend WithEvents Splitter3 As System.Windows.Forms.Splitter
   Friend WithEvents rdiReport As System.Windows.Forms.RadioButton
   Friend WithEvents pnlMainContainer As System.Windows.Forms.Panel
   Friend WithEvents chkDivideByArea As System.Windows.Forms.CheckBox
   Friend WithEvents llblExport As System.Windows.Forms.LinkLabel
   Friend WithEvents cmnGraphOptions As System.Windows.Forms.ContextMenu
   Friend WithEvents llblRefreshCache As System.Windows.Forms.LinkLabel
   Friend WithEvents ttOnFrmChartFX As System.Windows.Forms.ToolTip
   ''' <summary>
   ''' The report below is also a ChartFX Chart rather than a separate report control.
   ''' </summary>
   Friend WithEvents chartNormal As SoftwareFX.ChartFX.Chart
   Friend WithEvents pnlChart As System.Windows.Forms.Panel
   Friend WithEvents pnlTableNormal As System.Windows.Forms.Panel
   Friend WithEvents dgrNormal As System.Windows.Forms.DataGrid
   Friend WithEvents pnlReportNormal As System.Windows.Forms.Panel
   Friend WithEvents reportNormal As SoftwareFX.ChartFX.Chart
   ''' <summary>
   ''' The per hectare set declares the same three kinds of control as the normal set, each in its
   ''' own panel.
   ''' </summary>
   Friend WithEvents pnlChartPerHectare As System.Windows.Forms.Panel
   Friend WithEvents Splitter4 As System.Windows.Forms.Splitter
   Friend WithEvents chartPerHectare As SoftwareFX.ChartFX.Chart
   Friend WithEvents pnlTablePerHectare As System.Windows.Forms.Panel
   Friend WithEvents Splitter5 As System.Windows.Forms.Splitter
   Friend WithEvents dgrPerHectare As System.Windows.Forms.DataGrid
   Friend WithEvents pnlReportPerHectare As System.Windows.Forms.Panel
   Friend WithEvents reportPerHectare As SoftwareFX.ChartFX.Chart

   ''' <summary>
   ''' components is Nothing when the designer created no components, so it is checked first; it is
   ''' disposed only when disposing is True, meaning an explicit Dispose call rather than
   ''' finalization.
   ''' </summary>
   Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
     If disposing Then
       If Not (Me.components Is Nothing) Then
         Me.components.Dispose()
       End If
     End If
     ' Runs on both paths so the base Form always releases its own resources.
     MyBase.Dispose(disposing)
   End Sub

   ''' <summary>
   ''' Both arrays are Nothing until assigned, not empty, so code reading them must handle Nothing.
   ''' </summary>
   Private _ivus() As Guid
   Private _dbInfos() As DBDesc
   Private _dtNormal As DataTable
   Private _dtPerHectare As DataTable
   ''' <summary>
   ''' Starts at 0, which is also the first column's index, so an unset value cannot be told apart
   ''' from column zero.
   ''' </summary>
   Private _xAxisColIndex As Integer

   End Class
