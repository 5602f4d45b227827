' Turns metadata held in three tables (T_MetaDB, T_MetaTable, T_MetaCol) into an object tree and
' uses that tree to give objects properties described in the database. ConfigDB loads the tables
' into one DataSet and links them by the DBtoTABLE and TABLEtoCOL relations. It then builds a
' TORTERIOMetaDB for each database row, which builds a TORTERIOMetaTable for each child row, which
' in turn builds a TORTERIOMetaCol for each child row; each level is mirrored by a TreeNode.
' PropertiesCreate and PropertiesFillValues find a database and class by trimmed, upper-cased name
' and walk its columns. Errors run under On Error Resume Next, are logged through
' TORTERIOMessaging, and are detected by comparing the log with an ID taken beforehand.
Option Explicit On
Option Strict On

Imports System.Data.OleDb
Imports TORTERIO.TORTERIOTools.ISHDBConnTools
Imports TORTERIO.TORTERIOTools.TORTERIOMessaging
Imports TORTERIO.TORTERIOTools.TORTERIOTypeDescriptor

''' <summary>
''' Outer class that groups the nested metadata classes, the AccessRights enum and the Shared
''' registry of TORTERIOMetaDB objects.
''' </summary>
Public Class TORTERIOMeta

#Region "Class ConfigDB"
  ' ********************************************************************************************************************
  ' *                C L A S S   ConfigDB
  ' ********************************************************************************************************************
  Public Class ConfigDB

    ''' <summary>
    ''' Connection the metadata tables are read from; it is taken over from the caller, and
    ''' myFinalize closes and finalizes it.
    ''' </summary>
    Private pDBConn As ISHDBObject
    ''' <summary>
    ''' Holds the MetaDB, MetaTable and MetaCol tables and the two relations that the Meta*
    ''' constructors follow with GetChildRows.
    ''' </summary>
    Private pDS As DataSet

    ''' <summary>
    ''' TORTERIOMetaDB objects keyed by their Key. It stays Nothing until myNew gets past loading,
    ''' and it is the lookup root for PropertiesCreate and PropertiesFillValues.
    ''' </summary>
    Private pMetaDBColl As Collection

    '===================================================================================================================
    '||                Constructors
    '===================================================================================================================
    Public Sub New( _
      ByRef DBConn As ISHDBObject, _
      Optional ByVal Nodes As TreeNodeCollection = Nothing _
    )
      ' A runtime error inside myNew ends that call and resumes here, so it is logged once as a
      ' metadata read error instead of escaping the constructor.
      On Error Resume Next
      ' A missing connection only logs an error; the object is still created, with MetaDBColl left
      ' Nothing.
      If DBConn Is Nothing Then
        TORTERIOMessaging.MessageAdd("Missing DBConn-Object", "TORTERIO.TORTERIOTools.TORTERIOMeta.ConfigDB.New", Nothing, MsgTypes.ERR, False, Nothing)
      Else
        Call myNew(DBConn, Nodes)
        If Err.Number <> 0 Then TORTERIOMessaging.MessageAdd("Error reading Metadata", "TORTERIO.TORTERIOTools.TORTERIOMeta.ConfigDB.New", Err, MsgTypes.ERR, False, Nothing)
      End If
      On Error GoTo 0
    End Sub

    '-------------------------------------------------------------------------------------------------------------------
    Public Sub New(ByVal MDBFullFileName As String, Optional ByVal Nodes As TreeNodeCollection = Nothing)
      On Error Resume Next
      Dim LastErrID As Long
      ' Snapshot of the error log; any error logged after it, for example by the connection code
      ' below, stops myNew from running.
      LastErrID = TORTERIOMessaging.MessagesLastID(MsgTypes.ERR)

      Dim DBConnStr As String
      DBConnStr = ISHDBConnTools.MDBFileToOLEConnectionString(MDBFullFileName)

      Dim DBConn As ISHDBObject
      DBConn = New ISHDBObject(DBConnStr)
      ' Processes pending window messages between creating the connection and reading the
      ' metadata.
      Application.DoEvents()

      ' Either a raised error or a missing object logs the connection failure, and that logged
      ' error is what keeps myNew from being called below.
      If Err.Number <> 0 Or DBConn Is Nothing Then
        TORTERIOMessaging.MessageAdd("Could not connect to Database: '" & MDBFullFileName & "'", "TORTERIO.TORTERIOTools.TORTERIOMeta.ConfigDB.New", Err, MsgTypes.ERR, False, Nothing)
      End If

      If Not TORTERIOMessaging.MessagesErrOccured(LastErrID) Then
        Call myNew(DBConn, Nodes)
        If Err.Number <> 0 Then TORTERIOMessaging.MessageAdd("Error reading Metadata", "TORTERIO.TORTERIOTools.TORTERIOMeta.ConfigDB.New", Err, MsgTypes.ERR, False, Nothing)
      End If
      On Error GoTo 0
    End Sub

    '===================================================================================================================
    '||                Finalize
    '===================================================================================================================
    Public Sub myNew( _
      ByRef DBConn As ISHDBObject, _
      Optional ByVal Nodes As TreeNodeCollection = Nothing _
    )
      ' myNew sets no error handler until its last line, so a runtime error here leaves the method
      ' at once and resumes in a calling constructor that uses On Error Resume Next.
      Dim LastErrID As Long

      LastErrID = TORTERIOMessaging.MessagesLastID(MsgTypes.ERR)

      ' A fresh DataSet on each call, so calling myNew again reloads all three tables.
      pDS = New DataSet("Default")

      'Initialize DBConnections
      pDBConn = DBConn
      If Not pDBConn Is Nothing Then
        ' An already open connection is reused as it is.
        If pDBConn.State <> ConnectionState.Open Then pDBConn.Open()
      End If

      If pDBConn Is Nothing OrElse pDBConn.State <> ConnectionState.Open Then
        TORTERIOMessaging.MessageAdd("Could not connect to Database: '" & DBConn.ConnectionString & "'", "TORTERIO.TORTERIOTools.TORTERIOMeta.ConfigDB.myNew", Err, MsgTypes.ERR, False, Nothing)
      End If


      'Initialize Tables
      If Not TORTERIOMessaging.MessagesErrOccured(LastErrID) Then
        ' The three tables must all be loaded before the relations below. The TORTERIOMetaDB and
        ' TORTERIOMetaTable constructors walk the child rows of "DBtoTABLE" and "TABLEtoCOL".
        Call DSFillFromSqlStr(pDBConn, pDS, "SELECT * FROM T_MetaDB", "MetaDB", True)
      End If
      ' Each load runs only if nothing was logged since the snapshot, so the first failing SELECT
      ' skips the tables after it.
      If Not TORTERIOMessaging.MessagesErrOccured(LastErrID) Then
        Call DSFillFromSqlStr(pDBConn, pDS, "SELECT * FROM T_MetaTable", "MetaTable", True)
      End If
      If Not TORTERIOMessaging.MessagesErrOccured(LastErrID) Then
        Call DSFillFromSqlStr(pDBConn, pDS, "SELECT * FROM T_MetaCol", "MetaCol", True)
      End If


      'Initialize Relations
      If Err.Number = 0 Then
        Dim RelationName As String = ""
        ' With createConstraints False no unique or foreign-key constraints are added. Duplicate
        ' parent IDs or child rows without a parent therefore do not raise here; orphan rows are
        ' simply never reached through GetChildRows.
        If Err.Number = 0 AndAlso Not TORTERIOMessaging.MessagesErrOccured(LastErrID) Then
          RelationName = "DBtoTABLE"
          pDS.Relations.Add(RelationName, _
              pDS.Tables("MetaDB").Columns("MetaDB_ID"), _
              pDS.Tables("MetaTable").Columns("MetaDB_ID"), False)
        End If

        If Err.Number = 0 AndAlso Not TORTERIOMessaging.MessagesErrOccured(LastErrID) Then
          RelationName = "TABLEtoCOL"
          pDS.Relations.Add(RelationName, _
              pDS.Tables("MetaTable").Columns("MetaTable_ID"), _
              pDS.Tables("MetaCol").Columns("MetaTable_ID"), False)
        End If

        If Err.Number <> 0 Then
          TORTERIOMessaging.MessageAdd("Error creating Relation '" & RelationName & "'", "TORTERIO.TORTERIOTools.TORTERIOMeta.ConfigDB.New", Err, MsgTypes.ERR, False, Nothing)
        End If
      End If

      'Fill Collections from Relations
      If Not TORTERIOMessaging.MessagesErrOccured(LastErrID) Then
        ' Replaced only when every step above succeeded; otherwise the previous collection, or
        ' Nothing, stays in place.
        pMetaDBColl = New Collection
        Dim descriptorRow As DataRow
        Dim oMetaDB As TORTERIOMetaDB

        Dim EnumDBs As IEnumerator = pDS.Tables("MetaDB").Rows.GetEnumerator()
        While EnumDBs.MoveNext = True
          descriptorRow = DirectCast(EnumDBs.Current, DataRow)
          ' Clearing Err and refreshing the snapshot for each row keeps one bad database row from
          ' marking the rows after it as failed.
          Err.Clear()
          LastErrID = TORTERIOMessaging.MessagesLastID(MsgTypes.ERR)
          oMetaDB = New TORTERIOMetaDB(descriptorRow)
          ' A row counts as failed if the object is missing, Err is set, or its constructor logged
          ' an error; a failed row is left out of both the collection and the tree.
          If oMetaDB Is Nothing OrElse Err.Number <> 0 OrElse TORTERIOMessaging.MessagesErrOccured(LastErrID) Then
            TORTERIOMessaging.MessageAdd("Error reading table 'T_MetaDB'", "TORTERIO.TORTERIOTools.TORTERIOMeta.ConfigDB.myNew", Err, MsgTypes.ERR, False, Nothing)
          Else
            ' Add raises on a key already present. Two rows whose names match after trimming and
            ' upper-casing therefore end myNew here, because no handler is active in this method,
            ' and the remaining rows are not read.
            pMetaDBColl.Add(oMetaDB, oMetaDB.Key)
            If Nodes IsNot Nothing Then
              ' Reading Node builds the database's TreeNode, which already carries the nodes of
              ' its tables and columns.
              Nodes.Add(oMetaDB.Node)
            End If
          End If
        End While
        ' Disposes the enumerator the same way For Each would when it implements IDisposable.
        If TypeOf EnumDBs Is IDisposable Then
          DirectCast(EnumDBs, IDisposable).Dispose()
        End If
      End If
      On Error GoTo 0
    End Sub

    ''' <summary>
    ''' Releases the DataSet and the connection, with Resume Next so the connection is still closed
    ''' if disposing the DataSet fails. MetaDBColl, its objects and their entries in the Shared
    ''' registry are left as they are.
    ''' </summary>
    Public Sub myFinalize()
      On Error Resume Next

      If Not pDS Is Nothing Then
        pDS.Dispose()
        pDS = Nothing
      End If

      If Not pDBConn Is Nothing Then
        pDBConn.Close()
        pDBConn.myFinalize()
        pDBConn = Nothing
      End If

      On Error GoTo 0
    End Sub

    '===================================================================================================================
    '||                Properties
    '===================================================================================================================
#Region "Properties"
    ''' <summary>
    ''' Nothing until myNew has built it, so callers check it before enumerating.
    ''' </summary>
    Public ReadOnly Property MetaDBColl() As Collection
      Get
        Return pMetaDBColl
      End Get
    End Property
#End Region

    '===================================================================================================================
    '||                Methods
    '===================================================================================================================
    Public Sub PropertiesCreate( _
      ByRef DestClass As TORTERIOTypeDesc, _
      ByVal DBName As String, _
      ByVal ClassName As String, _
      Optional ByRef Row As DataRow = Nothing, _
      Optional ByRef DBConnValueList As ISHDBObject = Nothing _
    )
      On Error Resume Next

      Dim LastErrID As Long
      ' Any error logged from here on, including the per-column ones, triggers the summary message
      ' at the end.
      LastErrID = TORTERIOMessaging.MessagesLastID(MsgTypes.ERR)

      ' An unknown DBName raises in Collection.Item; under Resume Next oMetaDB stays Nothing and
      ' no properties are added. The lookup key must match TORTERIOMetaDB.Key, which is the
      ' trimmed, upper-cased name.
      Dim oMetaDB As TORTERIOMetaDB = DirectCast(pMetaDBColl.Item(DBName.Trim.ToUpper), TORTERIOMetaDB)
      If Not oMetaDB Is Nothing Then
        ' MetaTableColl is Nothing for a database with no table rows, and an unknown ClassName
        ' raises. In both cases oMetaTable stays Nothing and nothing is added, as for a table
        ' with no column rows.
        Dim oMetaTable As TORTERIOMetaTable = DirectCast(oMetaDB.MetaTableColl.Item(ClassName.Trim.ToUpper), TORTERIOMetaTable)
        'Get all columns and populate with properties
        If Not oMetaTable Is Nothing AndAlso Not oMetaTable.MetaColColl Is Nothing Then
          Dim oMetaCol As TORTERIOMetaCol
          Dim v As Object = Nothing
          Dim EnumCols As IEnumerator = oMetaTable.MetaColColl.GetEnumerator()
          While EnumCols.MoveNext = True
            oMetaCol = DirectCast(EnumCols.Current, TORTERIOMetaCol)

            'Get corresponding Value from DataRow
            v = Nothing
            ' Without a Row, every property is added with the value Nothing.
            If Not Row Is Nothing Then
              ' If the column is missing from Row, this assignment raises and v stays Nothing, but
              ' the property is still added. The error is logged and cleared so the next column
              ' starts with Err at zero.
              v = Row.Item(oMetaCol.ColName)
              If Err.Number <> 0 Then
                TORTERIOMessaging.MessageAdd("CreateProperty failed ('" & oMetaCol.ColName & "')", "TORTERIO.TORTERIOTools.TORTERIOMeta.ConfigDB.CreateProperties", Err, MsgTypes.ERR, False, Nothing)
                Err.Clear()
              End If
            End If

            'Fill Valuelist with lookup-information (cached)
            If oMetaCol.PropValueListStr.Length > 0 OrElse (oMetaCol.PropValueListSql.Length > 0 AndAlso Not DBConnValueList Is Nothing) Then
              ' A fixed list string has texts only; otherwise PropValueListArr and PropValueIDArr
              ' run the same SQL, so texts and IDs line up by index.
              DestClass.AddProperty(oMetaCol.PropName, oMetaCol.PropDisplayName, _
                oMetaCol.PropSystemType, oMetaCol.PropDescription, _
                v, oMetaCol.PropCategory, _
                oMetaCol.PropValueListArr(DBConnValueList), oMetaCol.PropValueIDArr(DBConnValueList), False)
            Else
              ' Without a lookup, the property gets neither a value list nor an ID list.
              DestClass.AddProperty(oMetaCol.PropName, oMetaCol.PropDisplayName, _
                oMetaCol.PropSystemType, oMetaCol.PropDescription, _
                v, oMetaCol.PropCategory, Nothing, Nothing, False)
            End If
          End While
          If TypeOf EnumCols Is IDisposable Then
            DirectCast(EnumCols, IDisposable).Dispose()
          End If
        End If
      End If
      ' Example: one column missing from Row logs two messages, the per-column one above and this
      ' summary.
      If TORTERIOMessaging.MessagesErrOccured(LastErrID) Then
        TORTERIOMessaging.MessageAdd("Failure creating dynamic class-properties '" & DBName & ":" & ClassName & "'", _
          "TORTERIO.TORTERIOTools.TORTERIOMeta.ConfigDB.PropertiesCreate", Err, MsgTypes.ERR, False, Nothing)
      End If
      On Error GoTo 0
    End Sub

    ''' <summary>
    ''' Copies Row values into existing properties of DestClass by reflection. Each MetaCol's
    ''' ColName selects the field in the row, and its PropName selects the property on the object.
    ''' </summary>
    Public Sub PropertiesFillValues( _
      ByRef DestClass As Object, _
      ByVal DBName As String, _
      ByVal ClassName As String, _
      ByRef Row As DataRow, _
      ByRef DBConnValueList As ISHDBObject _
    )
      Try
        ' With no Row, nothing is set and nothing is logged.
        If Not Row Is Nothing Then
          ' Unlike PropertiesCreate, an unknown DBName or ClassName raises here and goes straight
          ' to the Catch.
          Dim oMetaDB As TORTERIOMetaDB = DirectCast(pMetaDBColl.Item(DBName.Trim.ToUpper), TORTERIOMetaDB)
          Dim oMetaTable As TORTERIOMetaTable = DirectCast(oMetaDB.MetaTableColl.Item(ClassName.Trim.ToUpper), TORTERIOMetaTable)

          Dim oType As System.Type = DestClass.GetType()

          'Get all columns and populate with properties
          For Each oMetaCol As TORTERIOMetaCol In oMetaTable.MetaColColl
            ' DBNull values are skipped, so the property keeps whatever value it already had.
            If Not IsDBNull(Row.Item(oMetaCol.ColName)) Then
              Dim Value As Object = Row.Item(oMetaCol.ColName)
              ' GetProperty returns Nothing for an unknown name, and SetValue does not convert
              ' types. A missing property or a value of the wrong type therefore raises, and the
              ' Catch stops all remaining columns.
              oType.GetProperty(oMetaCol.PropName).SetValue(DestClass, Value, Nothing)
            End If
          Next
        End If
      Catch ex As Exception
        ' One message covers any failure; columns already processed keep their new values.
        TORTERIOMessaging.MessageAdd("Failure creating dynamic class-properties '" & DBName & ":" & ClassName & "'", _
          "TORTERIO.TORTERIOTools.TORTERIOMeta.ConfigDB.CreateProperties", ex, MsgTypes.ERR, False, Nothing)
      End Try

    End Sub

  End Class
#End Region

#Region "Class TORTERIOMetaDB               ' * C L A S S   I S H M E T A D B    *"
  ' ********************************************************************************************************************
  ' * C L A S S   I S H M E T A D B
  ' ********************************************************************************************************************
  Public Class TORTERIOMetaDB
    ''' <summary>
    ''' Set from the ID argument, then replaced by the registration position when this object is the
    ''' first one registered under its Key; it becomes -1 after myFinalize.
    ''' </summary>
    Private pID As Integer
    Private pName As String
    Private pDescription As String
    Private pAccess As AccessRights
    ''' <summary>
    ''' Trimmed connection string; setting it through DBConnStr opens pDBConn.
    ''' </summary>
    Private pDBConnStr As String
    ''' <summary>
    ''' This object's own OleDb connection, opened by DBConnCreate and separate from ConfigDB's
    ''' connection.
    ''' </summary>
    Private pDBConn As OleDbConnection
    Private pNode As TreeNode
    ''' <summary>
    ''' TORTERIOMetaTable objects keyed by their Key; it stays Nothing when the database row has no
    ''' child table rows.
    ''' </summary>
    Private pMetaTableColl As Collection

    '=================================================================================================================
    '||                Constructors
    '=================================================================================================================
    Public Sub New( _
      ByVal Name As String, _
      ByVal Description As String, _
      ByVal DBConnStr As String, _
      ByVal Access As AccessRights _
    )
      On Error Resume Next
      ' Builds a database entry by hand and opens a connection from DBConnStr; the ID stays -1
      ' unless registration assigns one.
      myInit(Name, Description, DBConnStr, Access, -1)
      On Error GoTo 0
    End Sub


    '-----------------------------------------------------------------------------------------------------------------
    Public Sub New(ByRef Row As DataRow)
      On Error Resume Next
      Dim LastErrID As Long

      LastErrID = TORTERIOMessaging.MessagesLastID(MsgTypes.ERR)
      If Not Row Is Nothing Then

        ' DBNull text columns become empty strings through ToString. The connection string is
        ' passed empty, so no connection is opened and the DBConnStr setter logs its zero-length
        ' message. If a conversion in this argument list raises, myInit is not called and
        ' execution resumes at the next statement.
        myInit(Row.Item("MetaDB_Name").ToString(), _
          Row.Item("MetaDB_Description").ToString(), _
          "", _
            CType(CByte(Row.Item("MetaDB_AccessRights")), AccessRights), _
            CInt(Row.Item("MetaDB_ID")))


        If Not TORTERIOMessaging.MessagesErrOccured(LastErrID) Then
          ' Needs the DBtoTABLE relation from ConfigDB.myNew. For a row from another DataSet this
          ' raises, EnumTables stays Nothing under Resume Next, and no tables are added.
          Dim EnumTables As DataRow() = Row.GetChildRows("DBtoTABLE")
          If Not EnumTables Is Nothing AndAlso EnumTables.GetLength(0) > 0 Then
            ' Created only when child rows exist, which is why MetaTableColl can be Nothing.
            If pMetaTableColl Is Nothing Then pMetaTableColl = New Collection

            Dim descriptorRowTable As DataRow
            Dim newMetaTable As TORTERIOMetaTable
            For Each descriptorRowTable In EnumTables
              newMetaTable = New TORTERIOMetaTable(Me, descriptorRowTable)
              ' The snapshot is taken only once, so after the first error logged in this
              ' constructor the failing table and every later table are left out.
              If Not TORTERIOMessaging.MessagesErrOccured(LastErrID) Then
                ' A duplicate class name makes Add raise. Under Resume Next the next line still
                ' runs, so that table appears in the tree but not in the collection.
                pMetaTableColl.Add(newMetaTable, newMetaTable.Key)
                ' Node goes through the property, creating this database's TreeNode on first use.
                Node.Nodes.Add(newMetaTable.Node)
              End If
            Next
          End If
        End If
      Else
        TORTERIOMessaging.MessageAdd("Error in Properties for TORTERIOMetaDB (<Row> is missing)", "TORTERIO.TORTERIOTools.TORTERIOMeta.TORTERIOMetaDB.New", Err, MsgTypes.ERR, False, Nothing)
        ' Unregisters the half-built object and drops its connection and tables.
        myFinalize()
      End If
    End Sub

    '=================================================================================================================
    '||                Finalize
    '=================================================================================================================
    Private Sub myInit(ByVal Name As String, _
                       ByVal Description As String, _
                       ByVal DBConnStr As String, _
                       ByVal Access As AccessRights, _
                       Optional ByVal ID As Integer = -1)
      On Error Resume Next
      Dim LastErrID As Long
      LastErrID = TORTERIOMessaging.MessagesLastID(MsgTypes.ERR)

      pID = ID
      ' Goes through the property setters, which turn Nothing into an empty string; the DBConnStr
      ' setter also opens the connection or logs that it could not.
      Me.Name = Name
      Me.Description = Description
      Me.DBConnStr = DBConnStr

      ' A raised error or any error logged since the snapshot, such as a failed connection open,
      ' counts as failure. The object is then finalized and Access is not set.
      If Err.Number <> 0 Or TORTERIOMessaging.MessagesErrOccured(LastErrID) Then
        TORTERIOMessaging.MessageAdd("Error in Properties for MetaDB", "TORTERIO.TORTERIOTools.TORTERIOMeta.TORTERIOMetaDB.New", Err, MsgTypes.ERR, False, Nothing)
        myFinalize()
      Else
        ' pDBConnColl is Shared by all TORTERIOMetaDB objects across all ConfigDB instances and is
        ' created on first use.
        If pDBConnColl Is Nothing Then pDBConnColl = New Collection
        If Not pDBConnColl.Contains(Key) Then
          ' The ID becomes the 1-based registration position: with two names already registered, a
          ' new one gets 3. A Key that is already registered leaves this object out of the
          ' registry, and it keeps the ID argument, such as MetaDB_ID from the row.
          pID = pDBConnColl.Count + 1
          pDBConnColl.Add(Me, Key)
        End If

        pAccess = Access
      End If
    End Sub

    '-----------------------------------------------------------------------------------------------------------------
    Public Sub myFinalize()
      On Error Resume Next
      Dim LastErrID As Long
      LastErrID = TORTERIOMessaging.MessagesLastID(MsgTypes.ERR)

      ' pID > 0 marks an object not yet finalized; setting it to -1 below makes a second call skip
      ' this block.
      If pID > 0 Then
        ' Removes the entry only if it is this object, so finalizing another object with the same
        ' name leaves the registered one in place.
        If pDBConnColl.Contains(Key) AndAlso pDBConnColl(Key) Is Me Then pDBConnColl.Remove(Key)

        Call DBConnClose()
        pID = -1

        If Err.Number <> 0 Then
          TORTERIOMessaging.MessageAdd("Error finalizing MetaDB", "TORTERIO.TORTERIOTools,TORTERIOMeta.myFinalize", Err, MsgTypes.ERR, False, Nothing)
        End If
      End If

      ' Cleared in every case, so MetaTableColl is Nothing afterwards.
      pMetaTableColl = Nothing
      On Error GoTo 0
    End Sub

    '=================================================================================================================
    '||                Properties
    '=================================================================================================================
#Region "Properties (Public ReadOnly)"
    Public ReadOnly Property ID() As Integer
      Get
        Return pID
      End Get
    End Property

    ''' <summary>
    ''' Normalized name used as the key in pDBConnColl and in ConfigDB's collection; for example, "
    ''' Main " and "MAIN" both give "MAIN".
    ''' </summary>
    Public ReadOnly Property Key() As String
      Get
        Return Name.Trim.ToUpper
      End Get
    End Property

    Public Property Name() As String
      Get
        Return pName
      End Get
      Set(ByVal Value As String)
        ' Nothing and empty both become an empty string, so Key does not fail on Nothing.
        If Value Is Nothing OrElse Value.Length = 0 Then
          pName = ""
        Else
          pName = Value
        End If
      End Set
    End Property

    Public Property Description() As String
      Get
        Return pDescription
      End Get
      Set(ByVal Value As String)
        If Value Is Nothing OrElse Value.Length = 0 Then
          pDescription = ""
        Else
          pDescription = Value
        End If
      End Set
    End Property

    Public Property Access() As AccessRights
      Get
        Return pAccess
      End Get
      Set(ByVal Value As AccessRights)
        pAccess = Value
      End Set
    End Property

    Public Property DBConnStr() As String
      Get
        Return pDBConnStr
      End Get
      Set(ByVal Value As String)
        ' An empty value clears the stored string and logs a MsgBox-type message, but leaves any
        ' open connection as it is.
        If Value Is Nothing OrElse Value.Length = 0 Then
          pDBConnStr = ""
          TORTERIOMessaging.MessageAdd("OLEDB-ConnectionString has 0 length, DB not connected", "TORTERIO.TORTERIOTools.TORTERIOMeta.DBConnStr", Nothing, MsgTypes.MsgBox, False, Nothing)
        Else
          ' Trimmed before use, so DBConnCreate compares the trimmed form.
          pDBConnStr = Value.Trim
          DBConnCreate(pDBConnStr)
        End If
      End Set
    End Property

    Private ReadOnly Property DBConn() As OleDbConnection
      Get
        Return pDBConn
      End Get
    End Property

    ''' <summary>
    ''' Nothing when the database has no table rows, or after myFinalize.
    ''' </summary>
    Public ReadOnly Property MetaTableColl() As Collection
      Get
        Return pMetaTableColl
      End Get
    End Property

    ''' <summary>
    ''' Created on first access, with the current Name as text and this object in Tag, so code
    ''' holding the node can reach the object; later Name changes do not update the text.
    ''' </summary>
    Public Property Node() As TreeNode
      Get
        If pNode Is Nothing Then
          pNode = New TreeNode(Me.Name)
          pNode.Tag = Me
        End If
        Return pNode
      End Get
      Set(ByVal Value As TreeNode)
        pNode = Value
      End Set
    End Property
#End Region

    '=================================================================================================================
    '||                Methods (Private)
    '=================================================================================================================
    Private Function DBConnCreate(ByVal DBConnStr As String) As Boolean
      Dim Retval As Boolean = True
      On Error Resume Next

      ' Reads as (pDBConn.ConnectionString.ToUpper = DBConnStr.ToUpper) = False, so it is true
      ' when the strings differ ignoring case. An existing connection with the same string is
      ' kept, and the function returns True without opening anything.
      If pDBConn Is Nothing OrElse _
        pDBConn.ConnectionString.ToUpper = DBConnStr.ToUpper = False _
      Then
        ' The old connection is closed before it is replaced, so only one is held at a time.
        Call DBConnClose()

        pDBConn = New OleDbConnection(DBConnStr)
        ' Open is tried only if the OleDbConnection constructor accepted the string.
        If Err.Number = 0 Then
          pDBConn.Open()
        End If

        If Err.Number <> 0 Then
          TORTERIOMessaging.MessageAdd("Error Opening Database", "TORTERIO.TORTERIOTools.TORTERIOMeta.DBConnCreate", Err, MsgTypes.ERR, False, Nothing)
          ' A connection that failed to open is dropped, leaving pDBConn Nothing and the result
          ' False.
          Call DBConnClose()
          Retval = False
        End If
      End If

      DBConnCreate = Retval
      On Error GoTo 0
    End Function

    ''' <summary>
    ''' Returns True when there was nothing to close. Under Resume Next, a failure in Close or
    ''' Dispose still ends with pDBConn set to Nothing, but returns False.
    ''' </summary>
    Private Function DBConnClose() As Boolean
      Dim Retval As Boolean = True
      On Error Resume Next

      If Not pDBConn Is Nothing Then
        pDBConn.Close()
        pDBConn.Dispose()
        pDBConn = Nothing

        If Err.Number <> 0 Then
          TORTERIOMessaging.MessageAdd("Error Closing DB-Connection", "TORTERIO.TORTERIOTools.TORTERIOMeta.DBConnClose", Err, MsgTypes.MsgBox, False, Nothing)
          Retval = False
        End If
      End If

      DBConnClose = Retval
      On Error GoTo 0
    End Function
  End Class
#End Region

#Region "Class TORTERIOMetaTable            ' * C L A S S   I S H M E T A T A B L E             *"
  ' ********************************************************************************************************************
  ' * C L A S S   I S H M E T A T A B L E
  ' ********************************************************************************************************************
  Public Class TORTERIOMetaTable
    ''' <summary>
    ''' Owning database; myFinalize clears it.
    ''' </summary>
    Private pMetaDB As TORTERIOMetaDB
    ''' <summary>
    ''' MetaTable_ID from the row, or -1 when none is given.
    ''' </summary>
    Private pID As Long
    Private pClassName As String
    Private pTableName As String
    Private pDescription As String
    ''' <summary>
    ''' Stored query; SqlString falls back to selecting the whole table when this is blank.
    ''' </summary>
    Private pSqlString As String
    Private pAccess As AccessRights
    Private pNode As TreeNode
    ''' <summary>
    ''' TORTERIOMetaCol objects added without keys in GetChildRows order; duplicate column names are
    ''' all kept, and the field stays Nothing when the table row has no column rows.
    ''' </summary>
    Private pMetaColColl As Collection

    '=================================================================================================================
    '||                Constructors
    '=================================================================================================================
    Public Sub New(ByRef MetaDB As TORTERIOMetaDB, ByRef Row As DataRow)
      Dim LastErrID As Long
      ' The snapshot is taken before the handler is set and only once, so after the first logged
      ' error every later column is skipped as well.
      LastErrID = TORTERIOMessaging.MessagesLastID(MsgTypes.ERR)
      On Error Resume Next

      ' If either argument is missing, the fields stay empty and only an error is logged.
      If Not MetaDB Is Nothing AndAlso Not Row Is Nothing Then

        ' DBNull text columns become empty strings. A failed CByte or CLng, or a missing column,
        ' skips myInit entirely and execution resumes below.
        myInit(MetaDB, _
          Row.Item("MetaTable_ClassName").ToString(), _
          Row.Item("MetaTable_Name").ToString(), _
          Row.Item("MetaTable_Description").ToString(), _
          Row.Item("MetaTable_SQLString").ToString(), _
          CType(CByte(Row.Item("MetaTable_AccessRights")), AccessRights), _
          CLng(Row.Item("MetaTable_ID")))

        If Not TORTERIOMessaging.MessagesErrOccured(LastErrID) Then
          ' Needs the TABLEtoCOL relation set up in ConfigDB.myNew.
          Dim EnumCols As DataRow() = Row.GetChildRows("TABLEtoCOL")
          If Not EnumCols Is Nothing AndAlso EnumCols.GetLength(0) > 0 Then
            If pMetaColColl Is Nothing Then pMetaColColl = New Collection

            Dim descriptorRowCol As DataRow
            Dim newMetaCol As TORTERIOMetaCol
            For Each descriptorRowCol In EnumCols
              newMetaCol = New TORTERIOMetaCol(Me, descriptorRowCol)
              If Not TORTERIOMessaging.MessagesErrOccured(LastErrID) Then
                ' Added without a key, so columns can only be enumerated, not looked up by name as
                ' tables are.
                pMetaColColl.Add(newMetaCol)
                ' Builds this table's node on first use and places the column's node under it.
                Node.Nodes.Add(newMetaCol.Node)
              End If
            Next
          End If
        End If
      Else
        TORTERIOMessaging.MessageAdd("Create Object (type: TORTERIOMetaTable) failed", "TORTERIO.TORTERIOTools.TORTERIOMeta.TORTERIOMetaTable.New", Nothing, MsgTypes.ERR, False, Nothing)
      End If
      On Error GoTo 0
    End Sub

    '=================================================================================================================
    '||                Finalize
    '=================================================================================================================
    Public Sub myInit(ByRef MetaDB As TORTERIOMetaDB, _
      ByVal ClassName As String, _
      ByVal TableName As String, _
      ByVal Description As String, _
      ByVal SqlString As String, _
      ByVal Access As AccessRights, _
      Optional ByVal ID As Long = -1 _
    )
      ' Stores the values as given, without trimming or Nothing checks; Key trims ClassName only
      ' when it is read.
      On Error Resume Next

      pMetaDB = MetaDB
      pID = ID
      pClassName = ClassName
      pTableName = TableName
      pDescription = Description
      pSqlString = SqlString
      pAccess = Access

      If Err.Number <> 0 Then
        TORTERIOMessaging.MessageAdd("Error creating Class-Definition", "TORTERIO.TORTERIOTools.TORTERIOMeta.TORTERIOMetaTable.myInit", Err, MsgTypes.ERR, False, Nothing)
        myFinalize()
      End If
      On Error GoTo 0
    End Sub


    '-----------------------------------------------------------------------------------------------------------------
    Public Sub myFinalize()
      ' Only drops references; the columns are not finalized, and the TreeNode stays wherever it
      ' was added.
      On Error Resume Next
      pMetaColColl = Nothing
      pMetaDB = Nothing
      pNode = Nothing
      On Error GoTo 0
    End Sub

    '=================================================================================================================
    '||                Properties
    '=================================================================================================================
#Region "Properties"
    Public ReadOnly Property ID() As Long
      Get
        Return pID
      End Get
    End Property

    ''' <summary>
    ''' Trimmed, upper-cased class name, used as the key in the owning MetaTableColl and matched
    ''' against the ClassName argument of PropertiesCreate.
    ''' </summary>
    Public ReadOnly Property Key() As String
      Get
        Return ClassName.Trim.ToUpper
      End Get
    End Property

    Public ReadOnly Property ClassName() As String
      Get
        Return pClassName
      End Get
    End Property

    Public ReadOnly Property TableName() As String
      Get
        Return pTableName
      End Get
    End Property

    Public ReadOnly Property SqlString() As String
      Get
        ' Example: a blank stored query with TableName "Orders" gives "SELECT * FROM Orders"; the
        ' table name is used as stored and is not quoted.
        If pSqlString.Trim.Length > 0 Then
          Return pSqlString
        Else
          Return "SELECT * FROM " & Me.TableName
        End If
      End Get
    End Property

    Public ReadOnly Property Access() As AccessRights
      Get
        Return pAccess
      End Get
    End Property

    Public ReadOnly Property MetaDB() As TORTERIOMetaDB
      Get
        Return pMetaDB
      End Get
    End Property

    Public Property Node() As TreeNode
      Get
        If pNode Is Nothing Then
          ' The node shows the class name, not the table name.
          pNode = New TreeNode(Me.ClassName)
          pNode.Tag = Me
        End If
        Return pNode
      End Get
      Set(ByVal Value As TreeNode)
        pNode = Value
      End Set
    End Property

    Public ReadOnly Property MetaColColl() As Collection
      Get
        Return pMetaColColl
      End Get
    End Property
#End Region

  End Class
#End Region

#Region "Class TORTERIOMetaCol              ' * C L A S S   I S H M E T A C O L"
  ' ********************************************************************************************************************
  ' * C L A S S   I S H M E T A C O L
  ' ********************************************************************************************************************
  Public Class TORTERIOMetaCol
    Private pMetaTable As TORTERIOMetaTable
    ''' <summary>
    ''' Always -1 for columns built from a row, because the constructor passes -1 rather than a
    ''' column ID.
    ''' </summary>
    Private pID As Long
    ''' <summary>
    ''' Field name in the data rows that PropertiesCreate and PropertiesFillValues read.
    ''' </summary>
    Private pColName As String
    Private pPropDescription As String
    Private pAccess As AccessRights
    Private pPropCategory As String
    ''' <summary>
    ''' Name of the property created on, or set on, the target object.
    ''' </summary>
    Private pPropName As String
    Private pPropDisplayName As String
    ''' <summary>
    ''' Assembly name that PropSystemType appends to PropType; empty for types that resolve without
    ''' it.
    ''' </summary>
    Private pPropTypeAssembly As String
    Private pPropType As String
    Private pPropSize As Integer
    Private pPropSort As String
    ''' <summary>
    ''' Fixed texts separated by ListStrSep; a non-blank value takes precedence over
    ''' PropValueListSql.
    ''' </summary>
    Private pPropValueListStr As String
    ''' <summary>
    ''' Lookup query whose column 0 supplies IDs and column 1 supplies texts.
    ''' </summary>
    Private pPropValueListSql As String
    Private pNode As TreeNode

    ''' <summary>
    ''' Per-column caches keyed by the trimmed SQL text; texts and IDs are cached separately.
    ''' </summary>
    Private pCachedPropValListColl As Collection
    Private pCachedPropValIDsColl As Collection

    '=================================================================================================================
    '||                Constructors
    '=================================================================================================================
    Public Sub New(ByRef MetaTable As TORTERIOMetaTable, ByRef Row As DataRow)
      On Error Resume Next
      If Not MetaTable Is Nothing AndAlso Not Row Is Nothing Then
        ' Text fields come from ToString, so DBNull becomes an empty string. CByte and CInt raise
        ' on DBNull or out-of-range values; myInit is then skipped, no message is logged here, and
        ' every field stays Nothing or zero.
        myInit(MetaTable, _
          Row.Item("MetaCol_Name").ToString(), _
          Row.Item("MetaCol_Description").ToString(), _
          CType(CByte(Row.Item("MetaCol_AccessRights")), AccessRights), _
          Row.Item("MetaCol_PropCategory").ToString(), _
          Row.Item("MetaCol_PropName").ToString(), _
          Row.Item("MetaCol_PropDisplayName").ToString(), _
          Row.Item("MetaCol_PropTypeAssembly").ToString(), _
          Row.Item("MetaCol_PropType").ToString(), _
          CInt(Row.Item("MetaCol_PropSize")), _
          Row.Item("MetaCol_PropSort").ToString(), _
          Row.Item("MetaCol_PropValueListStr").ToString(), _
          Row.Item("MetaCol_PropValueListSql").ToString(), _
          -1)
      Else
        TORTERIOMessaging.MessageAdd("Create Object (type: TORTERIOMetaCol) failed", "TORTERIO.TORTERIOTools.TORTERIOMeta.TORTERIOMetaCol.New", Nothing, MsgTypes.ERR, False, Nothing)
      End If
      On Error GoTo 0
    End Sub

    '=================================================================================================================
    '||                Finalize
    '=================================================================================================================
    Public Sub myInit(ByRef MetaTable As TORTERIOMetaTable, _
      ByVal ColName As String, _
      ByVal Description As String, _
      ByVal Access As AccessRights, _
      ByVal PropCategory As String, _
      ByVal PropName As String, _
      ByVal PropDisplayName As String, _
      ByVal PropTypeAssembly As String, _
      ByVal PropType As String, _
      ByVal PropSize As Integer, _
      ByVal PropSort As String, _
      ByVal PropValueListStr As String, _
      ByVal PropValueListSql As String, _
      Optional ByVal ID As Long = -1 _
    )
      On Error Resume Next

      ' Stored as given; later lookups trim PropValueListStr and PropValueListSql, but not ColName
      ' or PropName.
      pMetaTable = MetaTable
      pID = ID
      pColName = ColName
      pAccess = Access
      pPropCategory = PropCategory
      pPropName = PropName
      pPropDisplayName = PropDisplayName
      pPropDescription = Description
      pPropTypeAssembly = PropTypeAssembly
      pPropType = PropType
      pPropSize = PropSize
      pPropSort = PropSort
      pPropValueListStr = PropValueListStr
      pPropValueListSql = PropValueListSql

      If Err.Number <> 0 Then
        TORTERIOMessaging.MessageAdd("Error creating Class-Definition", "TORTERIO.TORTERIOTools.TORTERIOMeta.MetaCol.myInit", Err, MsgTypes.ERR, False, Nothing)
        Call myFinalize()
      End If
      On Error GoTo 0
    End Sub

    '-----------------------------------------------------------------------------------------------------------------
    Public Sub myFinalize()
      On Error Resume Next
      ' Only the back reference is dropped; the caches and the node stay.
      pMetaTable = Nothing
      On Error GoTo 0
    End Sub

    '=================================================================================================================
    '||                Properties
    '=================================================================================================================
#Region "Properties"
    Public ReadOnly Property ID() As Long
      Get
        Return pID
      End Get
    End Property

    Public ReadOnly Property ColName() As String
      Get
        Return pColName
      End Get
    End Property

    Public ReadOnly Property Access() As AccessRights
      Get
        Return pAccess
      End Get
    End Property

    Public ReadOnly Property PropCategory() As String
      Get
        Return pPropCategory
      End Get
    End Property

    Public ReadOnly Property PropName() As String
      Get
        Return pPropName
      End Get
    End Property

    Public ReadOnly Property PropDisplayName() As String
      Get
        Return pPropDisplayName
      End Get
    End Property

    Public ReadOnly Property PropDescription() As String
      Get
        Return pPropDescription
      End Get
    End Property

    Public ReadOnly Property PropTypeAssembly() As String
      Get
        Return pPropTypeAssembly
      End Get
    End Property

    Public ReadOnly Property PropType() As String
      Get
        Return pPropType
      End Get
    End Property

    ''' <summary>
    ''' The type named by PropType, or Nothing. System.Type.GetType resolves only assembly-qualified
    ''' names, or types in mscorlib or this assembly, so a stored PropTypeAssembly is appended.
    ''' </summary>
    Friend ReadOnly Property PropSystemType() As System.Type
      Get
        Return System.Type.GetType(PropType & If(PropTypeAssembly.Length > 0, ", " & PropTypeAssembly, ""))
      End Get
    End Property

    Public ReadOnly Property PropSize() As Integer
      Get
        Return pPropSize
      End Get
    End Property

    Public ReadOnly Property PropSort() As String
      Get
        Return pPropSort
      End Get
    End Property

    Public ReadOnly Property PropValueListStr() As String
      Get
        Return pPropValueListStr
      End Get
    End Property

    Public ReadOnly Property PropValueListSql() As String
      Get
        Return pPropValueListSql
      End Get
    End Property

    Public ReadOnly Property PropValueListArr(Optional ByVal DBConn As ISHDBObject = Nothing) As String()
      Get
        On Error Resume Next
        Dim Retval() As String = Nothing

        ' The fixed list wins: any non-blank list string is split and the SQL is ignored.
        If PropValueListStr.Trim.Length > 0 Then
          ' Example: "Low;Mid;High" gives three entries. Parts are not trimmed, so "Low; Mid"
          ' keeps a leading space, and an empty part between two separators stays an empty string.
          Retval = Split(PropValueListStr, ListStrSep)
        ElseIf PropValueListSql.Trim.Length > 0 AndAlso Not DBConn Is Nothing Then
          Dim FromCache As Boolean = False
          ' A cache hit needs the collection, the key and a non-Nothing entry; anything else falls
          ' through to a fresh query.
          If pCachedPropValListColl Is Nothing Then
            FromCache = False
          ElseIf pCachedPropValListColl.Contains(PropValueListSql.Trim) = False Then
            FromCache = False
          Else
            Dim CachedValList As CachedPropValList = DirectCast(pCachedPropValListColl.Item(PropValueListSql.Trim), CachedPropValList)
            If Not CachedValList Is Nothing Then
              Retval = CachedValList.pValList
              FromCache = True
            Else
              FromCache = False
            End If
          End If

          If FromCache = False Then
            Dim DS As New DataSet("TEMP")
            ' A non-positive result from DSFillFromSqlStr logs an error and returns Nothing.
            ' Nothing is cached, so the query runs again on the next call.
            If DSFillFromSqlStr(DBConn, DS, PropValueListSql, "TEMP", True) > 0 Then
              ReDim Retval(DS.Tables("TEMP").Rows.Count - 1)
              Dim CachedValList As CachedPropValList
              Dim i As Integer
              For i = 0 To DS.Tables("TEMP").Rows.Count - 1
                ' Texts come from the second column (index 1). With a one-column query this
                ' raises, and under Resume Next that entry stays Nothing but is still cached.
                Retval(i) = DS.Tables("TEMP").Rows(i).Item(1).ToString()
              Next
              ' Cached by trimmed SQL alone, so a later call with a different DBConn gets the same
              ' list.
              CachedValList = New CachedPropValList(PropValueListSql.Trim, Retval)

              If pCachedPropValListColl Is Nothing Then pCachedPropValListColl = New Collection
              pCachedPropValListColl.Add(CachedValList, PropValueListSql.Trim)
            Else
              TORTERIOMessaging.MessageAdd("Error evaluating LookupTable ('" & PropValueListSql & "')", "TORTERIO.TORTERIOTools.TORTERIOMeta.PropValueListArr", Nothing, MsgTypes.ERR, False, Nothing)
            End If
          End If
        End If
        PropValueListArr = Retval
      End Get
    End Property

    ''' <summary>
    ''' This keeps its own cache, separate from the text list, so the lookup SQL runs once for IDs
    ''' and once for texts. A fixed list string has no IDs, as PropValueListArr then ignores the SQL.
    ''' </summary>
    Public ReadOnly Property PropValueIDArr(Optional ByVal DBConn As ISHDBObject = Nothing) As Integer()
      Get
        On Error Resume Next
        Dim Retval() As Integer = Nothing

        ' IDs exist only in SQL mode. A non-blank list string, blank SQL or missing connection
        ' returns Nothing.
        If PropValueListStr.Trim.Length = 0 AndAlso PropValueListSql.Trim.Length > 0 AndAlso Not DBConn Is Nothing Then
          Dim FromCache As Boolean = False
          If pCachedPropValIDsColl Is Nothing Then
            FromCache = False
          ElseIf pCachedPropValIDsColl.Contains(PropValueListSql.Trim) = False Then
            FromCache = False
          Else
            Dim CachedValIDs As CachedPropValIDs = DirectCast(pCachedPropValIDsColl.Item(PropValueListSql.Trim), CachedPropValIDs)
            If Not CachedValIDs Is Nothing Then
              Retval = CachedValIDs.pValIDs
              FromCache = True
            Else
              FromCache = False
            End If
          End If

          If FromCache = False Then
            Dim DS As New DataSet("TEMP")
            If DSFillFromSqlStr(DBConn, DS, PropValueListSql, "TEMP", True) > 0 Then
              ReDim Retval(DS.Tables("TEMP").Rows.Count - 1)
              Dim CachedValIDs As CachedPropValIDs
              Dim i As Integer
              For i = 0 To DS.Tables("TEMP").Rows.Count - 1
                ' IDs come from the first column (index 0) through CInt. A DBNull or non-numeric
                ' ID raises and leaves that entry 0 under Resume Next.
                Retval(i) = CInt(DS.Tables("TEMP").Rows(i).Item(0))
              Next
              CachedValIDs = New CachedPropValIDs(PropValueListSql.Trim, Retval)

              If pCachedPropValIDsColl Is Nothing Then pCachedPropValIDsColl = New Collection
              pCachedPropValIDsColl.Add(CachedValIDs, PropValueListSql.Trim)
            Else
              TORTERIOMessaging.MessageAdd("Error evaluating LookupTable ('" & PropValueListSql & "')", "TORTERIO.TORTERIOTools.TORTERIOMeta.PropValueIDArr", Nothing, MsgTypes.ERR, False, Nothing)
            End If
          End If
        End If
        PropValueIDArr = Retval
      End Get
    End Property

    Public ReadOnly Property MetaTable() As TORTERIOMetaTable
      Get
        Return pMetaTable
      End Get
    End Property

    Public Property Node() As TreeNode
      Get
        If pNode Is Nothing Then
          ' The node shows the column name, not the property name.
          pNode = New TreeNode(Me.ColName)
          pNode.Tag = Me
        End If
        Return pNode
      End Get
      Set(ByVal Value As TreeNode)
        pNode = Value
      End Set
    End Property

    '-----------------------------------------------------------------------------------------------------------------
#Region "Classes to cache Values for lookup-fields"
    Private Class CachedPropValList
      ''' <summary>
      ''' Kept alongside the list, but only pValList is read by PropValueListArr.
      ''' </summary>
      Private pSqlStr As String = ""
      Friend pValList() As String = Nothing

      Friend Sub New(ByVal SqlStr As String, ByVal ValList() As String)
        MyBase.New()
        pSqlStr = SqlStr
        pValList = ValList
      End Sub
    End Class

    '-----------------------------------------------------------------------------------------------------------------
    Private Class CachedPropValIDs
      ''' <summary>
      ''' Same holder shape for ID arrays; PropValueIDArr reads only pValIDs.
      ''' </summary>
      Private pSqlStr As String = ""
      Friend pValIDs() As Integer = Nothing
      Friend Sub New(ByVal SqlStr As String, ByVal ValIDs() As Integer)
        MyBase.New()
        pSqlStr = SqlStr
        pValIDs = ValIDs
      End Sub
    End Class
#End Region
#End Region
  End Class
#End Region

#Region "enums, consts and shared stuff "
  ' ********************************************************************************************************************
  ' *                AccessRights for DB-Objects (Cols, Tables)
  ' ********************************************************************************************************************
  Public Enum AccessRights As Byte
    ''' <summary>
    ''' Values are single bits, so a stored byte such as 3 stands for Read plus Write. The
    ''' constructors convert the metadata AccessRights columns into this type with CByte.
    ''' </summary>
    Unknown = 0
    Read = 1
    Write = 2
    Add = 4
    Delete = 8
  End Enum

  ' ********************************************************************************************************************
  ' *                Shared fields and constants
  ' ********************************************************************************************************************
  Private Shared pDBConnColl As Microsoft.VisualBasic.Collection            'Collection of TORTERIOMetaDB objects

  ''' <summary>
  ''' Read only by PropValueListArr, so a text inside a fixed list cannot itself contain ";".
  ''' </summary>
  Private Const ListStrSep As String = ";"                                    'Separator-Character in Strings containing Lists

#End Region

End Class
