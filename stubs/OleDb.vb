' STAND-IN for System.Data.OleDb (the Jet OLE DB provider), compiled into the program only off
' Windows: Mono's System.Data.OleDb is not implemented and there is no Jet engine there. It holds
' only the members the program calls and hands the work on to mdbtools' ODBC driver "MDBTools"
' (Debian's odbc-mdbtools) through unixODBC's ANSI calls. It reads .mdb files; it cannot write them.
Imports System.Runtime.InteropServices
Imports System.Text

Namespace Global.System.Data.OleDb

  ''' <summary>A connection to the .mdb file named by Data Source in the connection string.</summary>
  Public Class OleDbConnection
    Implements IDisposable

    Private pConnectionString As String
    Private pEnv As IntPtr
    Friend pDbc As IntPtr

    Public Sub New(ByVal ConnectionString As String)
      pConnectionString = ConnectionString
    End Sub

    Public ReadOnly Property ConnectionString() As String
      Get
        Return pConnectionString
      End Get
    End Property

    Public ReadOnly Property State() As ConnectionState
      Get
        Return If(pDbc = IntPtr.Zero, ConnectionState.Closed, ConnectionState.Open)
      End Get
    End Property

    Public Sub Open()
      ' An already open connection returns here unchanged; the System.Data.OleDb connection throws
      ' InvalidOperationException when Open is called while it is open.
      If pDbc <> IntPtr.Zero Then Return
      Dim Builder As New Common.DbConnectionStringBuilder()
      Builder.ConnectionString = pConnectionString
      ' Only Data Source is read; the Provider keyword is neither required nor checked here, while
      ' the real OleDbConnection refuses a connection string that names no Provider.
      If Not Builder.ContainsKey("Data Source") Then Throw New InvalidOperationException("No Data Source in '" & pConnectionString & "'")
      UnixOdbc.SQLAllocHandle(UnixOdbc.SQL_HANDLE_ENV, IntPtr.Zero, pEnv)
      UnixOdbc.SQLSetEnvAttr(pEnv, UnixOdbc.SQL_ATTR_ODBC_VERSION, New IntPtr(3), 0)
      UnixOdbc.SQLAllocHandle(UnixOdbc.SQL_HANDLE_DBC, pEnv, pDbc)
      Dim OutLen As Short
      If Not UnixOdbc.Ok(UnixOdbc.SQLDriverConnect(pDbc, IntPtr.Zero, "Driver=MDBTools;DBQ=" & CStr(Builder("Data Source")), _
                                            UnixOdbc.SQL_NTS, Nothing, 0, OutLen, 0)) Then
        Dim Message As String = UnixOdbc.Diagnostic(UnixOdbc.SQL_HANDLE_DBC, pDbc)
        Close()
        Throw New InvalidOperationException(Message)
      End If
    End Sub

    Public Sub Close()
      If pDbc <> IntPtr.Zero Then
        UnixOdbc.SQLDisconnect(pDbc)
        UnixOdbc.SQLFreeHandle(UnixOdbc.SQL_HANDLE_DBC, pDbc)
        pDbc = IntPtr.Zero
      End If
      If pEnv <> IntPtr.Zero Then
        UnixOdbc.SQLFreeHandle(UnixOdbc.SQL_HANDLE_ENV, pEnv)
        pEnv = IntPtr.Zero
      End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
      Close()
    End Sub
  End Class

  ''' <summary>Runs one SELECT on a connection and fills a DataSet's table with its rows.</summary>
  Public Class OleDbDataAdapter
    Implements IDisposable

    Private pSqlStr As String
    Private pConnection As OleDbConnection

    Public Sub New(ByVal SqlStr As String, ByVal Connection As OleDbConnection)
      pSqlStr = SqlStr
      pConnection = Connection
    End Sub

    ''' <summary>
    ''' Adds the rows to DS's table TableName (made, with its columns, where missing) and returns
    ''' their number. A closed connection is opened for the fill and closed again.
    ''' </summary>
    Public Function Fill(ByVal DS As DataSet, ByVal TableName As String) As Integer
      Dim WasClosed As Boolean = pConnection.State = ConnectionState.Closed
      If WasClosed Then pConnection.Open()
      Dim Stmt As IntPtr
      Try
        UnixOdbc.SQLAllocHandle(UnixOdbc.SQL_HANDLE_STMT, pConnection.pDbc, Stmt)
        If Not UnixOdbc.Ok(UnixOdbc.SQLExecDirect(Stmt, pSqlStr, UnixOdbc.SQL_NTS)) Then
          Throw New InvalidOperationException(UnixOdbc.Diagnostic(UnixOdbc.SQL_HANDLE_STMT, Stmt) & " (" & pSqlStr & ")")
        End If
        Dim Table As DataTable = If(DS.Tables.Contains(TableName), DS.Tables(TableName), DS.Tables.Add(TableName))
        Dim ColCount As Short
        UnixOdbc.SQLNumResultCols(Stmt, ColCount)
        Dim Columns(ColCount - 1) As DataColumn
        For i As Integer = 0 To ColCount - 1
          Dim Name(255) As Byte
          Dim NameLen, SqlType, Digits, Nullable As Short
          Dim Size As IntPtr
          UnixOdbc.SQLDescribeCol(Stmt, CUShort(i + 1), Name, CShort(Name.Length), NameLen, SqlType, Size, Digits, Nullable)
          Dim ColName As String = Encoding.UTF8.GetString(Name, 0, Math.Min(CInt(NameLen), Name.Length - 1))
          If Table.Columns.Contains(ColName) Then
            Columns(i) = Table.Columns(ColName)
          Else
            Columns(i) = Table.Columns.Add(ColName, UnixOdbc.NetType(SqlType))
          End If
        Next
        Dim Count As Integer = 0
        Dim Buffer(4095) As Byte
        While UnixOdbc.Ok(UnixOdbc.SQLFetch(Stmt))
          Dim Row As DataRow = Table.NewRow()
          For i As Integer = 0 To ColCount - 1
            Dim Text As New StringBuilder()
            Dim Indicator As IntPtr
            Dim rc As Short
            Do
              rc = UnixOdbc.SQLGetData(Stmt, CUShort(i + 1), UnixOdbc.SQL_C_CHAR, Buffer, New IntPtr(Buffer.Length), Indicator)
              If Not UnixOdbc.Ok(rc) OrElse Indicator.ToInt64() = UnixOdbc.SQL_NULL_DATA Then Exit Do
              ' A truncated part fills the buffer but for its closing zero byte.
              Dim Length As Integer = If(Indicator.ToInt64() < 0, Buffer.Length - 1, CInt(Math.Min(Indicator.ToInt64(), Buffer.Length - 1)))
              Text.Append(Encoding.UTF8.GetString(Buffer, 0, Length))
            Loop While rc = UnixOdbc.SQL_SUCCESS_WITH_INFO
            If Indicator.ToInt64() = UnixOdbc.SQL_NULL_DATA Then
              Row(Columns(i)) = DBNull.Value
            Else
              ' Every value arrives as text and is converted with the invariant culture, so column
              ' types follow NetType rather than the types the Jet provider would report.
              Row(Columns(i)) = Convert.ChangeType(Text.ToString(), Columns(i).DataType, Globalization.CultureInfo.InvariantCulture)
            End If
          Next
          Table.Rows.Add(Row)
          Count += 1
        End While
        Return Count
      Finally
        If Stmt <> IntPtr.Zero Then UnixOdbc.SQLFreeHandle(UnixOdbc.SQL_HANDLE_STMT, Stmt)
        If WasClosed Then pConnection.Close()
      End Try
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
  End Class

  ''' <summary>The unixODBC calls (ANSI) that the two classes above use.</summary>
  Friend Module UnixOdbc
    Friend Const SQL_HANDLE_ENV As Short = 1
    Friend Const SQL_HANDLE_DBC As Short = 2
    Friend Const SQL_HANDLE_STMT As Short = 3
    Friend Const SQL_ATTR_ODBC_VERSION As Integer = 200
    Friend Const SQL_NTS As Short = -3
    Friend Const SQL_C_CHAR As Short = 1
    Friend Const SQL_NULL_DATA As Long = -1
    Friend Const SQL_SUCCESS_WITH_INFO As Short = 1

    Friend Declare Ansi Function SQLAllocHandle Lib "libodbc.so.2" (ByVal HandleType As Short, ByVal InputHandle As IntPtr, ByRef OutputHandle As IntPtr) As Short
    Friend Declare Ansi Function SQLSetEnvAttr Lib "libodbc.so.2" (ByVal Env As IntPtr, ByVal Attribute As Integer, ByVal Value As IntPtr, ByVal Length As Integer) As Short
    Friend Declare Ansi Function SQLDriverConnect Lib "libodbc.so.2" (ByVal Dbc As IntPtr, ByVal Window As IntPtr, ByVal InConnStr As String, ByVal InLength As Short, _
      ByVal OutConnStr As Byte(), ByVal OutMax As Short, ByRef OutLength As Short, ByVal Completion As UShort) As Short
    Friend Declare Ansi Function SQLExecDirect Lib "libodbc.so.2" (ByVal Stmt As IntPtr, ByVal SqlStr As String, ByVal Length As Integer) As Short
    Friend Declare Ansi Function SQLNumResultCols Lib "libodbc.so.2" (ByVal Stmt As IntPtr, ByRef ColCount As Short) As Short
    Friend Declare Ansi Function SQLDescribeCol Lib "libodbc.so.2" (ByVal Stmt As IntPtr, ByVal Col As UShort, ByVal Name As Byte(), ByVal NameMax As Short, ByRef NameLength As Short, _
      ByRef SqlType As Short, ByRef Size As IntPtr, ByRef Digits As Short, ByRef Nullable As Short) As Short
    Friend Declare Ansi Function SQLFetch Lib "libodbc.so.2" (ByVal Stmt As IntPtr) As Short
    Friend Declare Ansi Function SQLGetData Lib "libodbc.so.2" (ByVal Stmt As IntPtr, ByVal Col As UShort, ByVal TargetType As Short, <Out()> ByVal Buffer As Byte(), _
      ByVal BufferLength As IntPtr, ByRef Indicator As IntPtr) As Short
    Friend Declare Ansi Function SQLGetDiagRec Lib "libodbc.so.2" (ByVal HandleType As Short, ByVal Handle As IntPtr, ByVal RecNumber As Short, ByVal SqlState As Byte(), _
      ByRef NativeError As Integer, ByVal Message As Byte(), ByVal MessageMax As Short, ByRef MessageLength As Short) As Short
    Friend Declare Ansi Function SQLDisconnect Lib "libodbc.so.2" (ByVal Dbc As IntPtr) As Short
    Friend Declare Ansi Function SQLFreeHandle Lib "libodbc.so.2" (ByVal HandleType As Short, ByVal Handle As IntPtr) As Short

    Friend Function Ok(ByVal rc As Short) As Boolean
      Return rc = 0 OrElse rc = SQL_SUCCESS_WITH_INFO
    End Function

    ''' <summary>The driver's first diagnostic message for a handle.</summary>
    Friend Function Diagnostic(ByVal HandleType As Short, ByVal Handle As IntPtr) As String
      Dim State(5) As Byte, Message(1023) As Byte
      Dim NativeError As Integer, Length As Short
      If Not Ok(SQLGetDiagRec(HandleType, Handle, 1, State, NativeError, Message, CShort(Message.Length), Length)) Then Return "ODBC error"
      Return Encoding.UTF8.GetString(Message, 0, Math.Min(CInt(Length), Message.Length - 1))
    End Function

    ''' <summary>The .NET type of an ODBC SQL type; anything else is read as text.</summary>
    Friend Function NetType(ByVal SqlType As Short) As System.Type
      Select Case SqlType
        Case 4 : Return GetType(Integer)
        Case 5 : Return GetType(Short)
        Case -6 : Return GetType(Byte)
        Case -5 : Return GetType(Long)
        Case 6, 8 : Return GetType(Double)
        Case 7 : Return GetType(Single)
        ' Date/Time, Currency and Yes/No columns become String columns here, whereas through the
        ' Jet provider they arrive as DateTime, Decimal and Boolean.
        Case Else : Return GetType(String)
      End Select
    End Function
  End Module

End Namespace
