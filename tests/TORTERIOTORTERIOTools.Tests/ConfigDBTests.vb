''' <summary>ConfigDB and the metadata classes as other programs call them.</summary>
Public Class ConfigDBTests

  ''' <summary>
  ''' Each call opens a new connection to the test data through ISHDBObject's constructor, so tests
  ''' that close or finalize one do not affect the others.
  ''' </summary>
  Private Shared Function TestDB() As ISHDBObject
    Return New ISHDBObject(MDBFileToOLEConnectionString(Sample("TestData.mdb")))
  End Function

  Private Shared Function Articles(ByVal DB As ISHDBObject) As DataTable
    Dim DS As New DataSet()
    ' DSFillFromSqlStr returns the row count or -1 on error. This one assertion proves the fill
    ' worked and that T_Article holds the 3 rows that the tests index as 0 to 2.
    Assert.Equal(3, DSFillFromSqlStr(DB, DS, "SELECT * FROM T_Article", "T_Article", True))
    Return DS.Tables("T_Article")
  End Function

  Public Class Article
    Public Property ArticleID As Integer
    Public Property ArticleName As String
    Public Property Price As Double
    Public Property Color As Integer
    Public Property Size As String
  End Class

  ''' <summary>
  ''' Has no Price or Size property, and ArticleName starts as "kept", so a test can see whether a
  ''' column was written or skipped.
  ''' </summary>
  Public Class ArticleWithoutPrice
    Public Property ArticleID As Integer
    Public Property ArticleName As String = "kept"
    Public Property Color As Integer
  End Class

  <Fact()> Public Sub PropertiesCreate_FillsTypeDescFromMetadataRowAndLookups()
    Dim Config As New ConfigDB(Sample("Config.mdb"))
    Dim DB As ISHDBObject = TestDB()
    Dim TD As New TORTERIOTypeDesc(Nothing)
    ' The database and class names carry stray spaces and lower case, and the test expects them to
    ' resolve to Shop and Article anyway. Row 1 is the second article, ID 1002.
    Config.PropertiesCreate(TD, " shop", "article ", Articles(DB).Rows(1), DB)
    Assert.Equal(5, TD.GetProperties().Count)
    Assert.Equal(1002, CInt(TD("ArticleID")))
    Assert.Equal("XL", CStr(TD("Size")))
    ' TD holds the colour ID; the property's converter is expected to show it as the lookup text
    ' "Blue".
    Assert.Equal("Blue", TD.GetProperties()("Color").Converter.ConvertToString(TD("Color")))
    Assert.Equal("S,M,L,XL", String.Join(",", TD.GetProperties()("Size").Converter.GetStandardValues().Cast(Of String)()))
  End Sub

  <Fact()> Public Sub PropertiesFillValues_SetsSameNamedProperties()
    Dim Config As New ConfigDB(Sample("Config.mdb"))
    Dim DB As ISHDBObject = TestDB()
    Dim Target As Object = New Article()
    Config.PropertiesFillValues(Target, "Shop", "Article", Articles(DB).Rows(2), DB)
    Dim Filled As Article = DirectCast(Target, Article)
    Assert.Equal({"1003", "Lamp", "25.25", "1", "S"}, {CStr(Filled.ArticleID), Filled.ArticleName, Filled.Price.ToString(Globalization.CultureInfo.InvariantCulture), CStr(Filled.Color), Filled.Size})
  End Sub

  <Fact()> Public Sub PropertiesFillValues_SkipsDBNull_StopsAtMissingProperty()
    Dim Config As New ConfigDB(Sample("Config.mdb"))
    Dim Row As DataRow = Articles(TestDB()).Rows(0)
    Row("Art_Name") = DBNull.Value
    Dim Target As Object = New ArticleWithoutPrice()
    ' The last ERR ID is noted before the call, so MessagesErrOccured below sees only what
    ' PropertiesFillValues recorded.
    Dim MsgID As Long = MessagesLastID(MsgTypes.ERR)
    ' No database is passed. The test expects a DBNull column to be skipped, leaving "kept". It
    ' also expects the missing Price property to record an ERR and stop the fill, so Color, which
    ' comes after Price, stays 0.
    Config.PropertiesFillValues(Target, "Shop", "Article", Row, Nothing)
    Dim Filled As ArticleWithoutPrice = DirectCast(Target, ArticleWithoutPrice)
    Assert.Equal(1001, Filled.ArticleID)
    Assert.Equal("kept", Filled.ArticleName)
    Assert.Equal(0, Filled.Color)
    Assert.True(MessagesErrOccured(MsgID))
  End Sub

  <Fact()> Public Sub MetaDB_OpensItsOwnConnection_OrRecordsWhyNot()
    Dim MsgID As Long = MessagesLastID(MsgTypes.ERR)
    Dim Own As New TORTERIOMetaDB("Own", "", MDBFileToOLEConnectionString(Sample("Config.mdb")), AccessRights.Read)
    Assert.False(MessagesErrOccured(MsgID))
    ' Reads the private field by reflection. OwnConn is typed Object, so .State below is bound
    ' late at run time.
    Dim OwnConn As Object = Field(Own, "pDBConn")
    Assert.Equal(ConnectionState.Open, CType(OwnConn.State, ConnectionState))
    Dim Missing As New TORTERIOMetaDB("Missing", "", MDBFileToOLEConnectionString(Sample("Missing.mdb")), AccessRights.Read)
    Assert.True(MessagesErrOccured(MsgID))
    ' A file that cannot be opened is expected to leave the field Nothing, besides recording an
    ' ERR.
    Assert.Null(Field(Missing, "pDBConn"))
  End Sub

  <Fact()> Public Sub Relations_LinkDatabasesTablesAndColumnsUnderTheirKeys()
    Dim Config As New ConfigDB(Sample("Config.mdb"))
    ' The collections are keyed by upper-case names.
    Dim Shop As TORTERIOMetaDB = DirectCast(Config.MetaDBColl("SHOP"), TORTERIOMetaDB)
    Dim Color As TORTERIOMetaTable = DirectCast(Shop.MetaTableColl("COLOR"), TORTERIOMetaTable)
    Assert.Same(Shop, Color.MetaDB)
    Assert.Equal("SELECT * FROM T_Color", Color.SqlString)
    Dim Article As TORTERIOMetaTable = DirectCast(Shop.MetaTableColl("ARTICLE"), TORTERIOMetaTable)
    Assert.Equal("SELECT * FROM T_Article", Article.SqlString)
    Assert.Equal(5, Article.MetaColColl.Count)
    ' Collection is 1-based, so item 1 is the first column.
    Assert.Same(Article, DirectCast(Article.MetaColColl(1), TORTERIOMetaCol).MetaTable)
    Dim Archive As TORTERIOMetaDB = DirectCast(Config.MetaDBColl("ARCHIVE"), TORTERIOMetaDB)
    Assert.Equal(1, Archive.MetaTableColl.Count)
    Dim Conn As New ISHDBObject(MDBFileToOLEConnectionString(Sample("Config.mdb")))
    Dim First As New ConfigDB(Conn)
    ' The test expects finalizing the first ConfigDB to leave the shared Conn unusable, so the
    ' second ConfigDB built on it gets no MetaDBColl and records an ERR.
    First.myFinalize()
    Dim MsgID As Long = MessagesLastID(MsgTypes.ERR)
    Assert.Null(New ConfigDB(Conn).MetaDBColl)
    Assert.True(MessagesErrOccured(MsgID))
  End Sub

  <Fact()> Public Sub ValueLists_FixedOrFromSql_IDsLineUp_SqlListIsCached()
    Dim Config As New ConfigDB(Sample("Config.mdb"))
    Dim Cols As Collection = DirectCast(DirectCast(Config.MetaDBColl("SHOP"), TORTERIOMetaDB).MetaTableColl("ARTICLE"), TORTERIOMetaTable).MetaColColl
    Dim Size As TORTERIOMetaCol = DirectCast(Cols(5), TORTERIOMetaCol)
    Dim Color As TORTERIOMetaCol = DirectCast(Cols(4), TORTERIOMetaCol)
    ' A fixed list needs no database, so Nothing is passed, and it has no IDs.
    Assert.Equal({"S", "M", "L", "XL"}, Size.PropValueListArr(Nothing))
    Assert.Null(Size.PropValueIDArr(TestDB()))
    Dim DB As ISHDBObject = TestDB()
    Assert.Equal({"Red", "Green", "Blue"}, Color.PropValueListArr(DB))
    Assert.Equal({1, 2, 3}, Color.PropValueIDArr(DB))
    DB.Close()
    DB.myFinalize()
    ' The connection is now closed and released, yet the same texts come back, so the SQL-built
    ' list must be kept from the first call.
    Assert.Equal({"Red", "Green", "Blue"}, Color.PropValueListArr(DB))
  End Sub

End Class
