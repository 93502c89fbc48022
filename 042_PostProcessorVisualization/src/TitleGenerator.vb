' Builds display titles from view titles looked up in ViewsCollection and from database
' descriptors, using localized format strings from GetStringResource. Four Generate overloads
' cover one or many views against one or many databases. The many-by-many case calls the
' many-views, one-database overload once per database and joins the results with line feeds.
Option Strict On


Imports Welvevik.VB.Comments
Imports StringUtilities

Public Class TitleGenerator

    <VBXmlCommentAttribute("Case1: Single IVU ran on a single RRDB")> _
     Public Overloads Shared Function Generate(ByVal ivu As Guid, ByVal dbinfo As DBDesc) As String

        Try

            Dim title As String = ViewsCollection.GetInstance()(ivu).Title
            title += " " + String.Format(GetStringResource("PostVisOn"), dbinfo.simName) + " " + String.Format(GetStringResource("PostVisRunNumber"), dbinfo.simID)
            Return title

        Catch exp As Exception
            ' Any failure in the lookup or formatting is rethrown as a plain Exception that
            ' carries only the localized prefix and the original message.
            Throw New Exception(GetStringResource("FailedGeneratingTitle") & vbCrLf & exp.Message)
        End Try

    End Function

    <VBXmlCommentAttribute("Case2: ", "One ivu is run on many rrdbs... generate the name accordingly (comparing rrdbs)")> _
    Public Overloads Shared Function Generate(ByVal ivu As Guid, ByVal dbInfos() As DBDesc) As String

        Dim info As DBDesc
        Dim rrdbs As String = ""
        For Each info In dbInfos
            rrdbs += info.simName + ", "
        Next

        ' Removes only the final comma and then trims the trailing space, so "A, B, " becomes "A,
        ' B". With no databases the list stays empty.
        If Not (rrdbs Is Nothing) AndAlso Not (rrdbs.Trim() = "") Then
            rrdbs = rrdbs.Remove(rrdbs.LastIndexOf(","), 1) 'remove the last comma
            rrdbs = rrdbs.Trim() 'trim the string

        End If
        Dim finalString As String = ViewsCollection.GetInstance()(ivu).Title + " " + String.Format(GetStringResource("PostVisOn"), rrdbs)
        Return finalString


    End Function

    <VBXmlCommentAttribute("Case3: ", "Many ivu is run on one rrdb... generate the name accordingly (comparing IVUs)")> _
    Public Overloads Shared Function Generate(ByVal ivus() As Guid, ByVal dbInfo As DBDesc) As String

        Dim ivu As Guid
        Dim ivuNames As String
        For Each ivu In ivus
            ivuNames += ViewsCollection.GetInstance()(ivu).Title + ", "
        Next

        If Not (ivuNames Is Nothing) AndAlso Not (ivuNames.Trim() = "") Then
            ivuNames = ivuNames.Remove(ivuNames.LastIndexOf(","), 1) 'remove the last comma
            ivuNames = ivuNames.Trim() 'trim the string
            ivuNames += "}"
        End If
        ' Puts the view list in braces before the formatted database text, so titles A and B give
        ' "{A, B}" followed by that text.
        ivuNames = "{" + ivuNames + " " + String.Format(GetStringResource("PostVisOn"), dbInfo.simName)
        Return ivuNames

    End Function

    <VBXmlCommentAttribute("Case4: ", "Many IVUs are run on many rrdbs... generate the name accordingly (comparing IVUs and rrdbs)")> _
    Public Overloads Shared Function Generate(ByVal ivus() As Guid, ByVal dbInfos() As DBDesc) As String

        Dim info As DBDesc
        Dim fullText As String
        For Each info In dbInfos
            ' Each line comes from the one-database overload, so the result ends with a line feed
            ' after the last database.
            fullText += Generate(ivus, info) + vbLf
        Next

        Return fullText
    End Function

End Class
