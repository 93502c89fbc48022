' Loads the classifier lookup tables when the retriever is created. The constructor passes the
' path to the base retriever, then calls getCSetTable with its default text. That call runs five
' queries through the inherited getTable, each paired with a table name. The DataSet property
' reads and writes the base retriever's _ds. The two hashtable properties only hold what callers
' assign; nothing here fills them.
Imports System.Data
Imports System.Diagnostics

Public Class FTCRetriev
    Inherits Retrievers.BaseRetriever
    Dim tblClassifiers As String = "tblClassifiers"
    Dim tblClassifierValues As String = "tblClassifierValues"
    Dim tblClassifierSets As String = "tblClassifierSets"
    Dim tblClassifierSetValues As String = "tblClassifierSetValues"
    Dim tblMaxClassifiers As String = "tblMaxClassifiers"

    Dim _qrytblClassifiers As String = "Select * from tblClassifiers"
    ''' <summary>
    ''' The inner join drops any classifier value whose ClassifierID has no matching classifier row.
    ''' Both joined tables supply a Name column.
    ''' </summary>
    Dim _qrytblClassifierValues As String = "SELECT tblClassifiers.Name, tblClassifiers.ClassifierID, tblClassifierValues.Name, tblClassifierValues.Description FROM tblClassifiers INNER JOIN tblClassifierValues ON tblClassifiers.ClassifierID = tblClassifierValues.ClassifierID"
    Dim _qrytblClassifierSets As String = "Select * from tblClassifierSets"
    Dim _qrytblClassifierSetValues As String = "Select * from tblClassifierSetValues"
    ''' <summary>
    ''' Yields a single row holding the highest ClassifierID, under the alias MaxOfClassifierID.
    ''' </summary>
    Dim _qryMaxClassifiers As String = "SELECT Max(tblClassifiers.ClassifierID) AS MaxOfClassifierID FROM tblClassifiers"

    '-----------------------------------------------------------
    '  NEW FIELDS FOR LINKING FTC LOOKUP TABLES
    '-----------------------------------------------------------
    Public Property DataSet() As DataSet
        Get
            Try
                Return Me._ds
            Catch ex As Exception
                Trace.WriteLine("Error in Property DataSet get method of the FTC Retriever!")
                Throw ex
            End Try
        End Get
        Set(ByVal Value As DataSet)
            Try
                Me._ds = Value
            Catch ex As Exception
                Trace.WriteLine("Error in Property DataSet set method of the FTC Retriever!")
                Throw ex
            End Try
        End Set
    End Property

    Dim _htDTIDs As Hashtable
    Dim _htDTNames As Hashtable
    ''' <summary>
    ''' Plain pass-through to _htCSetIDs, which stays Nothing until a caller sets it, because no
    ''' code in this class assigns it.
    ''' </summary>
    Public Property htCSetIDs() As Hashtable
        Get
            Try
                Return Me._htCSetIDs
            Catch ex As Exception
                Trace.WriteLine("Error in the Property htCSetIDs get method of the FTC Retriever! ")
                Throw ex
            End Try
        End Get
        Set(ByVal Value As Hashtable)
            Try
                Me._htCSetIDs = Value
            Catch ex As Exception
                Trace.WriteLine("Error in the Property htCSetIDs set method of the FTC Retriever! ")
                Throw ex
            End Try
        End Set
    End Property

    Dim _htCSetIDs As Hashtable
    Public Property htCSetNames() As Hashtable
        Get
            Try
                Return Me._htCSetNames
            Catch ex As Exception
                Trace.WriteLine("Error in Property htCSetNames get method of the FTC Retriever! ")
                Throw ex
            End Try
        End Get
        Set(ByVal Value As Hashtable)
            Try
                Me._htCSetNames = Value
            Catch ex As Exception
                Trace.WriteLine("Error in Property htCSetNames set method of the FTC Retriever! ")
                Throw ex
            End Try
        End Set
    End Property

    Dim _htCSetNames As Hashtable
    Dim row As DataRow
    Dim _selectQry As String

    Public Sub New(Optional ByVal path As String = "")
        MyBase.New(path)
        Try
            ' This is the same text as the parameter's default, so every new instance loads all
            ' five tables right after the base constructor has run with the given path.
            Me.getCSetTable("Get the entire table...")
        Catch ex As Exception
            Trace.WriteLine("Error creating the FTC Retriever object! ")
            Throw ex
        End Try
    End Sub

    Public Sub getCSetTable(Optional ByVal TRScen As String = "Get the entire table...")
        Try
            ' Only this exact text starts loading. Any other TRScen value makes the call return
            ' without loading anything and without raising an error.
            If TRScen = "Get the entire table..." Then
                ' Each call passes a table name with the query for it. Every call passes the same
                ' -999 argument unchanged.
                getTable(Me.tblClassifiers, Me._qrytblClassifiers, -999)
                getTable(Me.tblClassifierValues, Me._qrytblClassifierValues, -999)
                getTable(Me.tblClassifierSets, Me._qrytblClassifierSets, -999)
                getTable(Me.tblClassifierSetValues, Me._qrytblClassifierSetValues, -999)
                getTable(Me.tblMaxClassifiers, Me._qryMaxClassifiers, -999)
                'Create new lookups here by creating your query and storing the query string into a variable

            End If
        Catch ex As Exception
            ' The error is traced and rethrown, so when a load fails during construction, creating
            ' the retriever fails too.
            Trace.WriteLine("Error in the getCSetTable Sub of the FTC retriever! ")
            Throw ex
        End Try
    End Sub

End Class
