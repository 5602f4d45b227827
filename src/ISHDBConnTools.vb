Imports System.Data.OleDb

''' <summary>
''' Database helpers around OLE DB connections to Access (.mdb) files.
''' </summary>
Public Module ISHDBConnTools

  ''' <summary>The OLE DB connection string (Jet 4.0 provider) of an Access .mdb file.</summary>
  Public Function MDBFileToOLEConnectionString(ByVal File As String) As String
    Return "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & File
  End Function

  ''' <summary>
  ''' Fills DS's table TableName with the rows of SqlStr on DBConn's connection and returns the
  ''' number of rows, or -1 after recording an ERR message. ClearTable empties the table first.
  ''' </summary>
  Public Function DSFillFromSqlStr(ByVal DBConn As ISHDBObject, ByVal DS As DataSet, ByVal SqlStr As String, _
                                   ByVal TableName As String, ByVal ClearTable As Boolean) As Integer
    Try
      If ClearTable AndAlso DS.Tables.Contains(TableName) Then DS.Tables(TableName).Clear()
      Using Adapter As New OleDbDataAdapter(SqlStr, DBConn.pDBConn)
        Return Adapter.Fill(DS, TableName)
      End Using
    Catch ex As Exception
      TORTERIOMessaging.MessageAdd("Error reading '" & TableName & "' with '" & SqlStr & "'", _
        "TORTERIO.TORTERIOTools.ISHDBConnTools.DSFillFromSqlStr", ex, MsgTypes.ERR, False, Nothing)
      Return -1
    End Try
  End Function

  ' ********************************************************************************************************************
  ' *                C L A S S   ISHDBObject
  ' ********************************************************************************************************************
  ''' <summary>A database object around one OleDbConnection, opened when it is created.</summary>
  Public Class ISHDBObject
    Friend pDBConn As OleDbConnection

    Public Sub New(ByVal ConnectionString As String)
      pDBConn = New OleDbConnection(ConnectionString)
      Open()
    End Sub

    Public ReadOnly Property ConnectionString() As String
      Get
        Return pDBConn.ConnectionString
      End Get
    End Property

    Public ReadOnly Property State() As ConnectionState
      Get
        If pDBConn Is Nothing Then Return ConnectionState.Closed
        Return pDBConn.State
      End Get
    End Property

    ''' <summary>Opens the connection; a failure is recorded as an ERR message.</summary>
    Public Sub Open()
      Try
        pDBConn.Open()
      Catch ex As Exception
        TORTERIOMessaging.MessageAdd("Error opening Database '" & pDBConn.ConnectionString & "'", _
          "TORTERIO.TORTERIOTools.ISHDBConnTools.ISHDBObject.Open", ex, MsgTypes.ERR, False, Nothing)
      End Try
    End Sub

    Public Sub Close()
      pDBConn.Close()
    End Sub

    Public Sub myFinalize()
      pDBConn.Dispose()
      pDBConn = Nothing
    End Sub
  End Class

End Module
