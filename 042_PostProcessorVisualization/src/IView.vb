' Declares enumerations for editor names, query operations, sort order, view types and categories,
' plus the IViewEditor contract through which a view editor exposes its query control, checked
' items and chart axis defaults.
#Region " Imports statements "
Imports System.Collections
Imports System.Windows.Forms
#End Region

''' <summary>
''' Enumeration used internally by ViewsCollection.
''' </summary>
Public Enum enumEditorNames
    ''' <summary>
    ''' ViewsCollection.Remove compares trimmed, upper-cased tree paths against these member names
    ''' and refuses to delete matching nodes, so renaming a member changes which folders are
    ''' protected.
    ''' </summary>
    Views
    IntermediateViewEditor
    AdvancedViewEditor
End Enum

Public Enum QueryOperationTypes
    Addition
    Subtraction
    Division
    Multiplication
    Selection
    ''' <summary>
    ''' Save and TotalAndSubtraction reuse the values of Selection and Addition, so each pair
    ''' compares equal and cannot be told apart at run time.
    ''' </summary>
    Save = Selection
    TotalAndSubtraction = Addition
End Enum

Public Enum SortEnum
    ASC
    DESC
    UNKNOWN
End Enum

Public Enum ViewType
    Stocks
    StockChanges
    EcoSystemIndicators
    EcoSystemTransfers
    Emissions
    DisturbedArea
    AgeClasses
    AgeClassesByTimeStep
    DisturbanceTransfers
    UnrealizedDisturbances
End Enum

Public Enum enumCategory
    Stocks
    StockChanges
    EcosystemTransfers
    EcosystemIndicators
    DisturbedArea
    Emissions
    AgeClasses
    NoCategory
End Enum

'this is the interface all view editors have to adhere to
Public Interface IViewEditor
    ReadOnly Property QueryControl() As UserControl
    ReadOnly Property ListOfCheckedListBoxes() As ArrayList
    ReadOnly Property CategoryID() As String
    ReadOnly Property SQLRulesTableName() As String
    ReadOnly Property XAxisTitle() As String
    ReadOnly Property XAxisDataType() As SoftwareFX.ChartFX.DataType
    ReadOnly Property DefaultGraphType() As SoftwareFX.ChartFX.Gallery
    ReadOnly Property CheckedItems() As SelectableQueryObject()
    Sub DisplayQueryDescription(ByVal clb As CheckedListBox)
    Sub ClearCheckedItems()

End Interface
