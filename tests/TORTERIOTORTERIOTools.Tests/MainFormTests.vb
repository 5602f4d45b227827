Imports System.ComponentModel
Imports System.Reflection

''' <summary>The jobs of the main window, driven through its controls.</summary>
Public Class MainFormTests

  ''' <summary>
  ''' Recursive. Each node gives its text, followed by its children in parentheses. For example:
  ''' "Shop(Article(Art_ID,...),Color(...)),Archive(OldOrder(Ord_ID))".
  ''' </summary>
  Private Shared Function Outline(ByVal Nodes As TreeNodeCollection) As String
    Dim Parts As New List(Of String)
    For Each N As TreeNode In Nodes
      Parts.Add(N.Text & If(N.Nodes.Count > 0, "(" & Outline(N.Nodes) & ")", ""))
    Next
    Return String.Join(",", Parts)
  End Function

  ''' <summary>Name=shown value [display name/category/type] of each property, in order.</summary>
  Private Shared Function Shown(ByVal TD As TORTERIOTypeDesc) As String
    Dim Parts As New List(Of String)
    For Each P As PropertyDescriptor In TD.GetProperties()
      ' Goes through the converter, so value-list IDs print as their texts, and a Nothing value
      ' prints as "".
      Parts.Add(P.Name & "=" & P.Converter.ConvertToString(P.GetValue(TD)) & " [" & P.DisplayName & "/" & P.Category & "/" & P.PropertyType.Name & "]")
    Next
    Return String.Join("; ", Parts)
  End Function

  Private Shared Function Choices(ByVal TD As TORTERIOTypeDesc, ByVal Name As String) As String
    Dim P As PropertyDescriptor = TD.GetProperties()(Name)
    Dim Texts As New List(Of String)
    For Each V As Object In P.Converter.GetStandardValues()
      ' With IDs, the standard values are Integers, and ConvertToString maps each one to its text.
      Texts.Add(P.Converter.ConvertToString(V))
    Next
    Return String.Join(",", Texts)
  End Function

  Private Shared Function ShowTestClass(ByVal F As F_MetaMain, ByVal N As TreeNode) As TORTERIOTypeDesc
    ' The menu item acts on the selected node, so the node is selected first. TryCast gives
    ' Nothing if the grid shows anything else.
    F.TREE_Full.SelectedNode = N
    F.CMEN_Tree_TestClass.PerformClick()
    Return TryCast(F.PG_TestClass.SelectedObject, TORTERIOTypeDesc)
  End Function

  <Fact()> Public Sub Start_StatusBarShowsNameVersionAndCopyright()
    Dim App As New Global.TORTERIO.TORTERIOTools.My.MyApplication()
    ' OnCreateMainForm and MainForm are not public in the application framework, so reflection
    ' builds the form the way the application would, without starting its message loop.
    App.GetType().GetMethod("OnCreateMainForm", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(App, Nothing)
    Dim F As F_MetaMain = DirectCast(App.GetType().GetProperty("MainForm", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(App), F_MetaMain)
    F.Show()
    Assert.Equal("TORTERIO Meta Editor", F.STB_Main_AppName.Text)
    Assert.Equal("Vers.: 1.00.0000", F.STB_Main_AppVer.Text)
    Assert.Equal("Copyright © TORTERIO 2026", F.STB_Main_AppCopyright.Text)
    F.Close()
  End Sub

  Private Shared Sub PickThroughDialog(ByVal F As F_MetaMain, ByVal Browse As Button, ByVal Box As TextBox)
    ' The box is preset to another file, so the final assertion proves that the dialog's choice
    ' replaced it.
    Box.Text = Sample("Config.mdb")
    ' The dialog is modal, so its handler reaches the private file-name box and open button by
    ' reflection to type a name and confirm it.
    OnModal(AddressOf Browse.PerformClick, Sub(Dialog)
                                             DirectCast(Field(F.CMDG_DBSelect, "fileNameComboBox"), ComboBox).Text = Sample("TestData.mdb")
                                             DirectCast(Field(F.CMDG_DBSelect, "openSaveButton"), Button).PerformClick()
                                           End Sub)
    Assert.Equal(Sample("TestData.mdb"), Box.Text)
  End Sub

  <Fact()> Public Sub BrowseConfig_DialogOKPutsFileIntoBox()
    Using F As F_MetaMain = OpenMain()
      PickThroughDialog(F, F.CMD_DBSelect_Select, F.TXT_DBSelect_FullName)
    End Using
  End Sub

  <Fact()> Public Sub BrowseTestDB_DialogOKPutsFileIntoBox()
    Using F As F_MetaMain = OpenMain()
      PickThroughDialog(F, F.CMD_TestClass_DBSelect, F.TXT_TestClass_DBFullName)
    End Using
  End Sub

  <Fact()> Public Sub Load_FillsTreeWithDatabasesTablesAndColumns()
    Using F As F_MetaMain = OpenMain()
      ' LoadConfig returns the text shown to the user; "" means nothing was shown.
      Assert.Equal("", LoadConfig(F, Sample("Config.mdb")))
      Assert.Equal("Shop(Article(Art_ID,Art_Name,Art_Price,Art_ColorID,Art_Size),Color(Color_ID,Color_Name)),Archive(OldOrder(Ord_ID))", _
                   Outline(F.TREE_Full.Nodes))
    End Using
  End Sub

  <Fact()> Public Sub Load_MissingFileOrNoConfigDatabase_ShowsWhy()
    Using F As F_MetaMain = OpenMain()
      Assert.Equal("No FileName defined to open", LoadConfig(F, Sample("Missing.mdb")))
      ' TestData.mdb has no configuration tables. The shown text is expected to name the failed
      ' query and end with the open error, while the tree and pConfigDB stay empty.
      Dim Shown As String = LoadConfig(F, Sample("TestData.mdb"))
      Assert.Contains("SELECT * FROM T_MetaDB", Shown)
      Assert.EndsWith("Error opening Database", Shown)
      Assert.Equal(0, F.TREE_Full.Nodes.Count)
      Assert.Null(Field(F, "pConfigDB"))
    End Using
  End Sub

  <Fact()> Public Sub SelectingNode_FillsGridsWithItsObjectAndParents()
    Using F As F_MetaMain = OpenMain()
      LoadConfig(F, Sample("Config.mdb"))
      ' The path is given by indexes. Database 0 is Shop, table 0 is Article, and column 3 is
      ' Art_ColorID.
      F.TREE_Full.SelectedNode = Node(F, 0, 0, 3)
      Assert.Equal("Shop", DirectCast(F.PG_Main_DB.SelectedObject, TORTERIOMetaDB).Name)
      Assert.Equal("Article", DirectCast(F.PG_Main_Table.SelectedObject, TORTERIOMetaTable).ClassName)
      Assert.Equal("Art_ColorID", DirectCast(F.PG_Main_Row.SelectedObject, TORTERIOMetaCol).ColName)
      ' Selecting a database node is expected to clear the table and column grids.
      F.TREE_Full.SelectedNode = Node(F, 1)
      Assert.Equal("Archive", DirectCast(F.PG_Main_DB.SelectedObject, TORTERIOMetaDB).Name)
      Assert.Null(F.PG_Main_Table.SelectedObject)
      Assert.Null(F.PG_Main_Row.SelectedObject)
      Dim Props As PropertyDescriptorCollection = TypeDescriptor.GetProperties(F.PG_Main_DB.SelectedObject)
      For Each Name As String In {"Name", "Description", "Access", "DBConnStr"}
        Assert.False(Props(Name).IsReadOnly, Name)
      Next
    End Using
  End Sub

  <Fact()> Public Sub RightClick_ShowsMenuWithTestClassOnTablesOnly()
    Using F As F_MetaMain = OpenMain()
      LoadConfig(F, Sample("Config.mdb"))
      F.TREE_Full.ExpandAll()
      ' The paths are one database, one table and one column node; only the table (path length 2)
      ' enables TestClass.
      For Each Path As Integer() In {New Integer() {0}, New Integer() {0, 0}, New Integer() {0, 0, 0}}
        RightClick(F, Node(F, Path))
        Assert.True(F.CMEN_Tree.Visible)
        ' A right-click is expected to select the node under it as well as open the menu.
        Assert.Same(Node(F, Path), F.TREE_Full.SelectedNode)
        Assert.Equal(Path.Length = 2, F.CMEN_Tree_TestClass.Enabled)
        F.CMEN_Tree.Close()
      Next
    End Using
  End Sub

  <Fact()> Public Sub LoadTestDB_OpensTestConnection()
    Using F As F_MetaMain = OpenMain()
      LoadTestDB(F, Sample("TestData.mdb"))
      Assert.Equal(ConnectionState.Open, DirectCast(Field(F, "pTestDBConn"), ISHDBObject).State)
    End Using
  End Sub

  <Fact()> Public Sub TestClass_ShowsTableAsClassWithRow0AndValueLists()
    Using F As F_MetaMain = OpenMain()
      LoadBoth(F)
      Dim TD As TORTERIOTypeDesc = ShowTestClass(F, Node(F, 0, 0))
      ' Row 0 of T_Article is shown. Color holds its ID and prints as Green through the value
      ' list.
      Assert.Equal("ArticleID=1001 [Article No./Keys/Int32]; ArticleName=Chair [Name/General/String]; " & _
                   "Price=49.5 [Price/General/Double]; Color=Green [Colour/Look/Int32]; Size=M [Size/Look/String]", Shown(TD))
      Assert.Equal("Red,Green,Blue", Choices(TD, "Color"))
      Assert.Equal("S,M,L,XL", Choices(TD, "Size"))
      Assert.Equal("Colour of the article", TD.GetProperties()("Color").Description)
    End Using
  End Sub

  <Fact()> Public Sub TestClass_WithoutTestDBIsEmpty_MissingTableIsNotBound()
    Using F As F_MetaMain = OpenMain()
      LoadConfig(F, Sample("Config.mdb"))
      Dim TD As TORTERIOTypeDesc = ShowTestClass(F, Node(F, 0, 0))
      ' With no test database loaded, the class shows its properties with empty values.
      Assert.Equal("ArticleID= [Article No./Keys/Int32]; ArticleName= [Name/General/String]; " & _
                   "Price= [Price/General/Double]; Color= [Colour/Look/Int32]; Size= [Size/Look/String]", Shown(TD))
      LoadTestDB(F, Sample("TestData.mdb"))
      Dim MsgID As Long = MessagesLastID(MsgTypes.All)
      ' Archive's OldOrder table is expected to be missing from TestData.mdb. The grid keeps the
      ' previous TD and records an error.
      Assert.Same(TD, ShowTestClass(F, Node(F, 1, 0)))
      Assert.True(MessagesErrOccured(MsgID))
    End Using
  End Sub

  <Fact()> Public Sub ScrollBar_ShowsValuesOfRowN()
    Using F As F_MetaMain = OpenMain()
      LoadBoth(F)
      Dim TD As TORTERIOTypeDesc = ShowTestClass(F, Node(F, 0, 0))
      F.TREE_Full.SelectedNode = Node(F, 0, 0, 0)
      Dim Bar As HScrollBar = F.HS_TestClass_RecNr
      ' The point is 3 pixels from the bar's right end, inside its right arrow, so each press and
      ' release moves one row.
      Dim RightArrow As New MouseEventArgs(MouseButtons.Left, 1, Bar.Width - 3, Bar.Height \ 2, 0)
      ' T_Article has 3 rows, so the third press cannot pass the last row and stays at 1003.
      For Each Expected As Integer In {1002, 1003, 1003}
        Dim Item As GridItem = F.PG_TestClass.SelectedGridItem
        Raise(Bar, "OnMouseDown", RightArrow)
        Raise(Bar, "OnMouseUp", RightArrow)
        ' The grid is expected to be refreshed on each move, which replaces its selected item.
        Assert.NotSame(Item, F.PG_TestClass.SelectedGridItem)
        Assert.Equal(Expected, CInt(TD("ArticleID")))
      Next
      Assert.Equal("Lamp", CStr(TD("ArticleName")))
    End Using
  End Sub

  <Fact()> Public Sub Closing_ReleasesBothDatabases()
    Dim F As F_MetaMain = OpenMain()
    LoadBoth(F)
    ' Both connections are read before Close, because Close is expected to set these fields to
    ' Nothing.
    Dim ConfigConn As ISHDBObject = DirectCast(Field(Field(F, "pConfigDB"), "pDBConn"), ISHDBObject)
    Dim TestConn As ISHDBObject = DirectCast(Field(F, "pTestDBConn"), ISHDBObject)
    F.Close()
    Assert.Null(Field(F, "pConfigDB"))
    Assert.Null(Field(F, "pTestDBConn"))
    ' ISHDBObject.State reports Closed when its connection is Nothing as well as when it is
    ' closed, so these checks hold whether the connection was closed or released.
    Assert.Equal(ConnectionState.Closed, ConfigConn.State)
    Assert.Equal(ConnectionState.Closed, TestConn.State)
  End Sub

End Class
