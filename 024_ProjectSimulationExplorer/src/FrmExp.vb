''' <summary>Editing the current table event</summary>
Public Class EditEvent
    Inherits System.EventArgs

    ''' <summary >Database table name</summary>
    Private _tblName As String

    ''' <summary >Database table primary key</summary>
    Private _itemKey As Integer

    ''' <summary >Accept event args</summary>
    Sub New(ByVal tblName As String, Optional ByVal keyId As Integer = 1)
        ' keyId defaults to 1 when the caller passes only a table name.
        _tblName = tblName
        _itemKey = keyId
    End Sub


    ''' <summary >Database table name property</summary>
    Property tblName() As String
        Get
            Return _tblName
        End Get
        Set(ByVal Value As String)
            _tblName = Value
        End Set
    End Property

    ''' <summary >Database table item key property</summary>
    Property itemKey() As Object
        Get
            ' Returned as a boxed Integer, even though the property is typed Object.
            Return _itemKey
        End Get
        Set(ByVal Value As Object)
            ' A value that CInt cannot convert throws InvalidCastException and leaves the key
            ' unchanged.
            _itemKey = CInt(Value)
        End Set
    End Property

End Class


''' <summary>Provides basic subsystem functions</summary>
Partial Public Class FrmExp

    ''' <summary>
    ''' The UI culture is set before InitializeComponent so that the resource lookups there use
    ''' that culture.
    ''' </summary>
    Sub New()
        MyBase.New()

        'culture info
        Threading.Thread.CurrentThread.CurrentUICulture = StringUtilities.ci

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    '**********************************************************************
    ' Subsystem-common variable declarations and definitions
    ' Usage : protected var As Type
    '**********************************************************************

    ' DataSet object
    Protected ds As DataSet

    ' path of cbm project file
    Protected cbmProjPath As String

    ''' <summary > Cbm project </summary>
    Protected xmlDoc As System.Xml.XmlDocument

    ''' <summary > Cbm project caption description </summary>
    Protected cbmProj As String = "CBM Project - "

    ''' <summary >selection table name</summary>
    Protected tblName As String

    ''' <summary >selection key id</summary>
    Protected keyId As Integer

    ''' <summary >selected Xml parent node</summary>
    Protected selParXmlNode As Xml.XmlNode

    ''' <summary >selected Xml node</summary>
    Protected selXmlNode As Xml.XmlNode

    '**********************************************************************
    ' Subsystem-common function definitions
    ' Usage : protected function-type proc (params) implements
    '**********************************************************************
    ''' <summary>
    ''' inputs database name
    ''' </summary>
    Protected Function inputDBName() As String
        ' Returns Nothing when the option node is missing or has no attributes. Only the first
        ' attribute is read.
        Dim dbName As String = Nothing
        Try
            Dim nd As Xml.XmlNode
            Dim ndOrg As String = "/CBM/Options/InputDbFileName"
            nd = DbXmlUtilities.XmlUtil.findNode(xmlDoc, ndOrg)
            dbName = nd.Attributes(0).Value
            ' With no dot, LastIndexOf gives -1 and Substring throws, so the untrimmed full
            ' name is returned. For example, "inputs.mdb" gives "inputs", and "inputs" stays
            ' "inputs".
            Dim ind As Integer = dbName.LastIndexOf(".")
            dbName = dbName.Substring(0, ind)
        Catch ex As Exception
        End Try

        Return dbName
    End Function

    ''' <summary>Returns input database file path</summary>
    Function inputDbFullPath() As String
        ' Returns Nothing if the path node is missing. If only the file name node is missing,
        ' the trimmed path alone is returned.
        Dim dbPath As String = Nothing
        Try
            Dim nd As Xml.XmlNode
            Dim ndOrg As String = "/CBM/Options/InputDbPath"
            nd = DbXmlUtilities.XmlUtil.findNode(xmlDoc, ndOrg)
            dbPath = nd.Attributes(0).Value.Trim
            ndOrg = "/CBM/Options/InputDbFileName"
            nd = DbXmlUtilities.XmlUtil.findNode(xmlDoc, ndOrg)
            ' The two values are joined with no separator, so the stored path must end with
            ' one. For example, "Data\" and "inputs.mdb" give "Data\inputs.mdb".
            dbPath &= nd.Attributes(0).Value.Trim
        Catch ex As Exception
        End Try
        Return dbPath
    End Function

    ''' <summary>load cbm field data from project file</summary>
    Protected Sub loadCbmProjXml()
        Try

            ' A new document is created before Load, so if Load fails, xmlDoc is an empty
            ' document rather than the previous one. Later lookups then return Nothing or 0.
            xmlDoc = New System.Xml.XmlDocument
            ' Whitespace nodes are dropped so that ChildNodes indexes in findNodeKeyId count
            ' only content nodes.
            xmlDoc.PreserveWhitespace = False
            xmlDoc.Load(cbmProjPath)

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>lookup key Id from the selected Xml tree node</summary>
    Protected Function findNodeKeyId(ByVal trNode As System.Windows.Forms.TreeNode) As Integer
        ' Returns 0 when the tree node has fewer than two ancestors, when no Assumption nodes
        ' exist, or when the attribute is missing or not numeric.
        Dim keyId As Integer = 0
        Try
            Dim indx As Integer = trNode.Index
            Dim trParText As String = trNode.Parent.Text
            Dim trGrdParText As String = trNode.Parent.Parent.Text
            Dim xmlNodeList As Xml.XmlNodeList = Nothing
            Dim xmlNode As Xml.XmlNode = Nothing
            Dim xmlNodeValue As String = Nothing

            xmlNodeList = DbXmlUtilities.XmlUtil.getNodesByTagName(xmlDoc, "Assumption")
            For Each xmlNode In xmlNodeList
                xmlNodeValue = xmlNode.ChildNodes.Item(0).Value.Trim
                If xmlNodeValue = trParText Then
                    Exit For
                End If
            Next
            If xmlNodeValue <> trParText Then xmlNode = Nothing

            ' selected parent and child nodes
            selParXmlNode = xmlNode
            ' Child 0 of an Assumption node holds its caption text, so tree child i maps to
            ' XML child i + 1. This relies on the whitespace nodes being dropped when the file
            ' is loaded.
            selXmlNode = xmlNode.ChildNodes.Item(indx + 1)

            keyId = CInt(selXmlNode.Attributes.Item(0).Value)
        Catch ex As Exception
        End Try
        Return keyId
    End Function

    ''' <summary>
    '''lookup the selected Xml treeview item
    ''' </summary>
    ''' <param name="categoryText">text in the treeview </param>
    ''' <param name="tblName">assumption's table name variable</param>
    Protected Sub findAssumptionTblName(ByVal categoryText As String, ByRef tblName As String)
        Try
            ' An unknown caption leaves the caller's tblName unchanged. Matching is on the
            ' exact caption text.
            Select Case categoryText
                Case "Biomass Conversion Parameters"
                    tblName = DbXmlUtilities.DBName.TBL_RUN_BIO_CONV_SCENARIO
                    Exit Sub
                Case "Biomass Turnover Parameters"
                    tblName = DbXmlUtilities.DBName.TBL_RUN_BIO_TURN_SCENARIO
                    Exit Sub
                Case "Climate"
                    tblName = DbXmlUtilities.DBName.TBL_RUN_CLIMATE_SCENARIO
                    Exit Sub
                Case "Disturbance and Management Activities"
                    tblName = DbXmlUtilities.DBName.TBL_RUN_DIST_MAN_SCENARIO
                    Exit Sub
                Case "Disturbance Matrices"
                    tblName = DbXmlUtilities.DBName.TBL_RUN_DM_SCENARIO
                    Exit Sub
                Case "DOM Turnover Parameters"
                    tblName = DbXmlUtilities.DBName.TBL_RUN_DOM_TURN_SCENARIO
                    Exit Sub
                Case "Growth and Yield"
                    tblName = DbXmlUtilities.DBName.TBL_RUN_GROWTH_SCENARIO
                    Exit Sub
            End Select
        Catch e As Exception
        End Try
    End Sub

    ''' <summary>      
    ''' lookup the selected Xml treeview item and returns the appropriate table name
    ''' </summary>
    ''' <param name="invNodeText">text in the treeview </param>
    ''' <param name="tblName">assumption's table name variable</param>
    Protected Sub findCategoryTblName(ByVal invNodeText As String, ByRef tblName As String)
        Try
            ' An unknown caption leaves the caller's tblName unchanged. The first seven
            ' captions map to the same tables as in findAssumptionTblName.
            Select Case invNodeText
                Case "Biomass Conversion Parameters"
                    tblName = DbXmlUtilities.DBName.TBL_RUN_BIO_CONV_SCENARIO
                    Exit Sub
                Case "Biomass Turnover Parameters"
                    tblName = DbXmlUtilities.DBName.TBL_RUN_BIO_TURN_SCENARIO
                    Exit Sub
                Case "Climate"
                    tblName = DbXmlUtilities.DBName.TBL_RUN_CLIMATE_SCENARIO
                    Exit Sub
                Case "Disturbance and Management Activities"
                    tblName = DbXmlUtilities.DBName.TBL_RUN_DIST_MAN_SCENARIO
                    Exit Sub
                Case "Disturbance Matrices"
                    tblName = DbXmlUtilities.DBName.TBL_RUN_DM_SCENARIO
                    Exit Sub
                Case "DOM Turnover Parameters"
                    tblName = DbXmlUtilities.DBName.TBL_RUN_DOM_TURN_SCENARIO
                    Exit Sub
                Case "Growth and Yield"
                    tblName = DbXmlUtilities.DBName.TBL_RUN_GROWTH_SCENARIO
                    Exit Sub
                Case "Administrative Boundaries"
                    tblName = DbXmlUtilities.DBName.TBL_ADM_BOUNDRIES
                    Exit Sub
                Case "AgeClasses"
                    tblName = DbXmlUtilities.DBName.TBL_AGE_CLASSES
                    Exit Sub
                Case "Classifiers"
                    tblName = DbXmlUtilities.DBName.TBL_CLASSIFIERS
                    Exit Sub
                Case "Disturbance Types"
                    tblName = DbXmlUtilities.DBName.TBL_DIST_TYPE
                    Exit Sub
                Case "Ecological Boundaries"
                    tblName = DbXmlUtilities.DBName.TBL_ECO_BOUNDRIES
                    Exit Sub
                Case "Spatial Unit Groups"
                    tblName = DbXmlUtilities.DBName.TBL_SPU_GRP
                    Exit Sub
                Case "Spatial Units"
                    tblName = DbXmlUtilities.DBName.TBL_SPUS
                    Exit Sub
                Case "Species Types"
                    tblName = DbXmlUtilities.DBName.TBL_SPECIES_TYPES
                    Exit Sub
            End Select
        Catch e As Exception
        End Try
    End Sub

End Class
