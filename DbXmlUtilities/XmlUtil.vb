' Reads the project file's XML: its nodes by path, by tag and by key; the captions of its assumption kinds.
Imports System.Xml

Public Class XmlUtil
    Public Const BIOMASS_CONVERSION As String = "Biomass Conversion Parameters"
    Public Const BIOMASS_TURNOVER As String = "Biomass Turnover Parameters"
    Public Const CLIMATE As String = "Climate"
    Public Const DISTURBANCE As String = "Disturbance and Management Activities"
    Public Const DIST_MATRIX As String = "Disturbance Matrices"
    Public Const DOM_TURNOVER As String = "DOM Turnover Parameters"
    Public Const GROWTH As String = "Growth and Yield"

    Public Shared Function findNode(ByVal doc As XmlDocument, ByVal xpath As String) As XmlNode
        Return doc.SelectSingleNode(xpath)
    End Function

    Public Shared Function getNodesByTagName(ByVal doc As XmlDocument, ByVal tagName As String) As XmlNodeList
        Return doc.GetElementsByTagName(tagName)
    End Function

    ''' <summary>The child element of parent whose first attribute is the key.</summary>
    Public Shared Function getNodeByTypeAndKey(ByVal parent As XmlNode, ByVal key As Integer) As XmlNode
        For Each nd As XmlNode In parent.ChildNodes
            If nd.Attributes IsNot Nothing AndAlso nd.Attributes.Count > 0 AndAlso nd.Attributes(0).Value = key.ToString Then Return nd
        Next
        Return Nothing
    End Function
End Class
