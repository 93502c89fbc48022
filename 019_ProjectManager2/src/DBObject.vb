' Holds the location of a database file, plus the checks and field conversions its subclasses
' share. A constructor either accepts the path as given or first validates it by querying a
' signature table through ODBC. In the validating case it sets the path, name and full-path fields
' only when validation returns True. Subclasses decide how the location is stored in and read from
' the options through ChangeOptions and GetCurrentOption. The Field helpers read one column of a
' DataRow and fall back to a default when the read or conversion fails.
Imports Microsoft.Data.Odbc
Imports [Global]

Public MustInherit Class DBObject
    ''' <summary>
    ''' Directory, file name and combined path. All three stay Nothing when validation returns
    ''' False, and FullPath becomes "" when combining fails.
    ''' </summary>
    Protected PathWithoutFilename As String
    Protected Filename As String
    Protected FullPath As String

    Public Enum optionsParam
        inputDB
        archiveDB
    End Enum

    Public MustOverride Sub ChangeOptions(ByVal path As String, ByVal name As String)
    Public MustOverride Function GetCurrentOption() As String

#Region "Constructors"
    'Either one of the following two constructors are called by this class. itself. But calling them may not work ( DB instance invalid ) since ValidateFullLocation may prevent it
    Public Sub New(ByVal pathOnly As String, _
                   ByVal nameonly As String, _
                   ByVal emptyPathnNameIsOk As Boolean, _
                   ByVal validationRequired As Boolean, _
                   ByVal signitureTableName As String, _
                   ByVal exMessage As String)
        ' With validation, a blank path or name passes only when emptyPathnNameIsOk is True; the
        ' fields are then set to the blank values given.
        If validationRequired Then
            If Me.ValidateFullDBLocation(pathOnly, nameonly, emptyPathnNameIsOk, signitureTableName, exMessage) Then
                Me.PathWithoutFilename = pathOnly
                Me.Filename = nameonly
                ' Path.Combine throws on Nothing or on characters invalid in a path, which leaves
                ' FullPath empty while the path and name fields keep their values.
                Try
                    Me.FullPath = System.IO.Path.Combine(pathOnly, nameonly)
                Catch ex As Exception
                    Me.FullPath = ""
                End Try
            End If
        Else
            Me.PathWithoutFilename = pathOnly
            Me.Filename = nameonly
            Try
                Me.FullPath = System.IO.Path.Combine(pathOnly, nameonly)
            Catch ex As Exception
                Me.FullPath = ""
            End Try
        End If
    End Sub

    'Either one of the following two constructors are called by this class. itself. But calling them may not work ( DB instance invalid ) since ValidateFullLocation may prevent it
    Public Sub New(ByVal fullPathnName As String, _
                   ByVal emptyPathnNameIsOk As Boolean, _
                   ByVal validationRequired As Boolean, _
                   ByVal signitureTableName As String, _
                   ByVal exMessage As String)
        ' The directory and file name are split from the full path only after validation returns
        ' True; otherwise all three fields stay unset.
        If validationRequired Then
            If Me.ValidateFullDBLocation(fullPathnName, emptyPathnNameIsOk, signitureTableName, exMessage) Then
                Me.PathWithoutFilename = System.IO.Path.GetDirectoryName(fullPathnName)
                Me.Filename = System.IO.Path.GetFileName(fullPathnName)
                Me.FullPath = fullPathnName
            End If
        Else
            Try
                Me.PathWithoutFilename = System.IO.Path.GetDirectoryName(fullPathnName)
                Me.Filename = System.IO.Path.GetFileName(fullPathnName)
                Me.FullPath = fullPathnName
            Catch ex As Exception
                Me.FullPath = ""
            End Try
        End If
    End Sub
#End Region

#Region "ValidateFullDBLocation"
    'Either one of the following two overloaded functions is called by their counterpart constructors. But sometimes, this function prevents the creation of DB instance which causes the constructors not to 
    'set DB properties appropriately
    Protected Overloads Function ValidateFullDBLocation(ByVal path As String, ByVal name As String, ByVal emptyPathnNameIsOK As Boolean, ByVal tblDBSigniture As String, ByVal exMessage As String) As Boolean
        ' Both parts must be non-blank to be checked by the other overload. Otherwise the result
        ' is just emptyPathnNameIsOK, with no query and no exception.
        If Not path Is Nothing AndAlso _
           Not path.Trim = "" AndAlso _
           Not name Is Nothing AndAlso _
           Not name.Trim = "" Then
            Return Me.ValidateFullDBLocation(System.IO.Path.Combine(path, name), emptyPathnNameIsOK, tblDBSigniture, exMessage)
        Else
            Return emptyPathnNameIsOK
        End If
    End Function

    'Either one of the following two overloaded functions is called by their counterpart constructors. But sometimes, this function prevents the creation of DB instance which causes the constructors not to 
    'set DB properties appropriately
    Protected Overloads Function ValidateFullDBLocation(ByVal fullPathnName As String, ByVal emptyPathnNameIsOK As Boolean, ByVal tblDBSigniture As String, ByVal exMessage As String) As Boolean
        Dim sqlstr As String
        Dim ConLocal As OdbcConnection
        Dim daLocal As OdbcDataAdapter
        Dim dtLocal As DataTable

        Dim ods As OdbcException
        Dim retval As Boolean = False

        'Checks for the existence of file and then of the specific table in the file
        If Not fullPathnName Is Nothing AndAlso _
          Not fullPathnName.Trim = "" Then
            ' The table name is appended to the query unquoted; reading it through ODBC shows that
            ' the file opens and holds that table.
            sqlstr = "Select * from " & tblDBSigniture
            ConLocal = New OdbcConnection(Options.getInstance().ConnectionStringWithoutPath & fullPathnName)
            daLocal = New OdbcDataAdapter(sqlstr, ConLocal)
            Try
                ConLocal.Open()
                dtLocal = New DataTable
                daLocal.Fill(dtLocal)

                ' Any returned column counts as success, so a table with columns but no rows still
                ' validates.
                If Not dtLocal Is Nothing AndAlso _
                   dtLocal.Columns.Count > 0 Then
                    retval = True
                Else
                    retval = False
                End If
            Catch ods
                retval = False
                Throw New Exception(exMessage)
            Finally
                ConLocal.Close()
            End Try
        ElseIf emptyPathnNameIsOK Then
            Return True
        Else
            Dim errStr As String = StringUtilities.GetStringResource("EmptyDBPathOrTableNameString")
            retval = False
            Throw New Exception(errStr)
        End If
        Return retval
    End Function
#End Region

#Region "Path, Name, PathnName, and ToString"
    Public Function Path() As String
        Return Me.PathWithoutFilename
    End Function

    Public Function name() As String
        Return Me.Filename
    End Function

    Public Function PathnName() As String
        ' Returns "" rather than Nothing or whitespace, so callers always get a string.
        If Not FullPath Is Nothing AndAlso _
           Not FullPath.Trim = "" Then
            Return FullPath
        Else
            Return ""
        End If
    End Function

    Public Overrides Function ToString() As String

        Try
            ' A full path with a directory part is returned, e.g. "C:\cbm\ai.mdb". A bare "ai.mdb"
            ' has an empty directory and gives "", and a path that makes GetDirectoryName throw
            ' also gives "".
            Dim directoryPath As String = System.IO.Path.GetDirectoryName(Me.PathnName)
            Dim fullPathnName As String = System.IO.Path.GetDirectoryName(Me.PathnName)
            If Not directoryPath Is Nothing AndAlso _
               Not directoryPath.Trim = "" AndAlso _
               Not fullPathnName Is Nothing AndAlso _
               Not fullPathnName.Trim = "" Then
                Return Me.PathnName
            Else
                Return ""
            End If

        Catch ex As Exception
            Return ""
        End Try

    End Function
#End Region

#Region "FieldtoString, FieldtoInteger, FieldtoDate, FieldtoBoolean"
    Protected Function FieldToString(ByVal dataRow As DataRow, ByVal columnName As String) As String
        Try
            ' A DBNull value becomes "" through ToString; surrounding spaces are trimmed.
            Return dataRow.Item(columnName).ToString.Trim()
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Protected Function FieldToInteger(ByVal dataRow As DataRow, ByVal columnName As String) As Integer
        Try
            ' CInt fails on DBNull or non-numeric text, giving 0. Numeric strings and doubles are
            ' converted, e.g. 2.5 becomes 2 under banker's rounding.
            Return CInt(dataRow.Item(columnName))
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Protected Function FieldToDouble(ByVal dataRow As DataRow, ByVal columnName As String) As Double
        Try
            ' Returns 0.0 for DBNull or values CDbl can't convert.
            Return CDbl(dataRow.Item(columnName))
        Catch ex As Exception
            Return 0.0
        End Try
    End Function

    Protected Function FieldToDate(ByVal dataRow As DataRow, ByVal columnName As String) As Date
        Try
            ' On failure returns Nothing, which for a Date is its default value, Date.MinValue.
            Return CDate(dataRow.Item(columnName))
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Protected Function FieldToBool(ByVal dataRow As DataRow, ByVal columnName As String) As Boolean
        Try
            ' CBool turns any nonzero number into True; DBNull or unconvertible text gives False.
            Return CBool(dataRow.Item(columnName))
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

End Class
