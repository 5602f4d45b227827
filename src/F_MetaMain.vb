Imports System.Windows.Forms.DialogResult
Imports TORTERIO.TORTERIOTools.TORTERIOMessaging
Imports TORTERIO.TORTERIOTools.TORTERIOTypeDescriptor
Imports TORTERIO.TORTERIOTools.TORTERIOMeta

''' <summary>
''' Main form. It holds at most one config database, plus one test connection and its dataset, at a
''' time.
''' </summary>
Public Class F_MetaMain
    'Application Objects
    Private pConfigDB As ConfigDB
    'TestEnvironment
    Private pTestDBConn As ISHDBObject
    Private pTestDS As DataSet
    Private pTestTable As TORTERIOMetaTable

#Region "F_Main"

    Private Sub F_Main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call InitializeValues_StatusBar()
    End Sub

    Private Sub InitializeValues_StatusBar()
        '*******************************************************************************
        '* Function : Fill the panels of the Me.STB_Main statusbar with name,
        '*            version and copyright of the application.
        '*******************************************************************************
        Dim clsAssembly As Reflection.Assembly
        Dim FilePath As String
        ' Vers(2) declares three elements, indices 0 to 2.
        Dim Vers(2) As Integer

        clsAssembly = System.Reflection.Assembly.GetExecutingAssembly()
        FilePath = clsAssembly.Location
        Vers(0) = FileVersionInfo.GetVersionInfo(FilePath).FileMajorPart
        Vers(1) = FileVersionInfo.GetVersionInfo(FilePath).FileMinorPart
        Vers(2) = FileVersionInfo.GetVersionInfo(FilePath).FileBuildPart
        STB_Main_AppName.Text = FileVersionInfo.GetVersionInfo(FilePath).FileDescription
        ' Example: file version 2.5.37 shows as "Vers.: 2.05.0037".
        STB_Main_AppVer.Text = "Vers.: " & Vers(0) & "." & Microsoft.VisualBasic.Strings.Format(Vers(1), "00") & "." & Microsoft.VisualBasic.Strings.Format(Vers(2), "0000")
        STB_Main_AppCopyright.Text = FileVersionInfo.GetVersionInfo(FilePath).LegalCopyright
        STB_Main_Message.Text = ""
        STB_Main.Refresh()
    End Sub

    Private Sub F_Main_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        '*******************************************************************************
        '* Function : Just release every User-Form-Object that is maybe holding Database-Objects
        '*            (Sqls, Recordsets, Databases, ...) to release them before closing the app
        '*******************************************************************************

        Call FinalizeConfigDB()
        Call FinalizeTestDB()
    End Sub

    Private Sub FinalizeConfigDB()
        '*******************************************************************************
        '* Function : Just release Database-Object
        '*            (Sqls, Recordsets, Databases, ...) to release them before closing the app
        '*******************************************************************************
        On Error Resume Next

        If pConfigDB IsNot Nothing Then
            pConfigDB.myFinalize()
            pConfigDB = Nothing
        End If

        On Error GoTo 0
    End Sub

    Private Sub FinalizeTestDB()
        '*******************************************************************************
        '* Function : Just release Database-Object
        '*            (Sqls, Recordsets, Databases, ...) to release them before closing the app
        '*******************************************************************************
        On Error Resume Next

        'Dispose DataSet first
        Call FinalizeTestDS()

        If pTestDBConn IsNot Nothing Then
            ' The connection is closed before myFinalize is called on it.
            pTestDBConn.Close()
            pTestDBConn.myFinalize()
            pTestDBConn = Nothing
        End If

        On Error GoTo 0
    End Sub

    Private Sub FinalizeTestDS()
        '*******************************************************************************
        '* Function : Just release Database-Object
        '*            (Sqls, Recordsets, Databases, ...) to release them before closing the app
        '*******************************************************************************
        On Error Resume Next

        If pTestDS IsNot Nothing Then
            'Dispose pTestDS
            pTestDS.Dispose()
            pTestDS = Nothing
        End If

        On Error GoTo 0
    End Sub

#End Region

#Region "DBSelect"

    Private Sub CMD_DBSelect_Select_Click(ByVal sender As System.Object, _
                                          ByVal e As System.EventArgs) _
                                      Handles CMD_DBSelect_Select.Click
        Dim liAns As DialogResult

        ' The shared dialog starts at the file already typed. The text box is only replaced when
        ' the user confirms with OK.
        If TXT_DBSelect_FullName.Text.Trim.Length > 0 Then
            CMDG_DBSelect.FileName = TXT_DBSelect_FullName.Text.Trim
        End If
        liAns = CMDG_DBSelect.ShowDialog
        If liAns = Windows.Forms.DialogResult.OK Then
            TXT_DBSelect_FullName.Text = CMDG_DBSelect.FileName
        End If
    End Sub

    Private Sub CMD_DBSelect_OpenDatabase_Click(ByVal sender As System.Object, _
                                                ByVal e As System.EventArgs) _
                                            Handles CMD_DBSelect_OpenDatabase.Click
        '*******************************************************************************
        '* Function : Open Config MDB to Load Metadata
        '*******************************************************************************
        On Error Resume Next

        ' Under Resume Next every statement runs even after an error, so the cursor and layout are
        ' always restored below.
        Me.Cursor = Cursors.WaitCursor
        Me.SuspendLayout()
        ' This ID is passed to MessagesErrOccured and MessagesShow below, so the checks refer to
        ' the state at this point.
        Dim MsgID As Long = MessagesLastID(MsgTypes.All)
        Dim ConfigDB As String = TXT_DBSelect_FullName.Text.Trim()

        ' ToUpper makes the extension test case-insensitive. "a.mdb" and "A.Mdb" both pass, but
        ' the file must also exist.
        If ConfigDB.Length > 0 AndAlso ConfigDB.ToUpper.EndsWith(".MDB") _
        AndAlso My.Computer.FileSystem.FileExists(ConfigDB) Then
            ' The previous ConfigDB is released before a new one is built, so only one is held at
            ' a time.
            Call FinalizeConfigDB()
            pConfigDB = New TORTERIOMeta.ConfigDB(ConfigDB, TREE_Full.Nodes)
            ' If the constructor raises, Resume Next continues and pConfigDB stays Nothing,
            ' because FinalizeConfigDB cleared it just before. The Is Nothing test therefore also
            ' catches a failed constructor.
            If pConfigDB Is Nothing OrElse MessagesErrOccured(MsgID) Then
                Call MessageAdd("Error opening Database", _
                                "TORTERIO.TORTERIOTools.TORTERIOMeta.F_Main.CMD_DBSelect_OpenDatabase.Click", _
                                Err, MsgTypes.All, True, Nothing)
                'Set NULL -> Force to ReOpen Database
                Call FinalizeConfigDB()
            End If
        Else
            Call MessageAdd("No FileName defined to open", _
                            "TORTERIO.TORTERIOTools.TORTERIOMeta.F_Main.CMD_DBSelect_OpenDatabase.Click", _
                            Err, MsgTypes.All, True, Nothing)
        End If

        Me.ResumeLayout()
        Me.Cursor = Cursors.Default

        If MessagesErrOccured(MsgID) Then
            Call MessagesShow(MsgID, MsgTypes.All, Nothing, False, False, False)
        End If
        On Error GoTo 0
    End Sub

#End Region

#Region "TreeView"

    Private Sub TREE_Full_AfterSelect(ByVal sender As System.Object, _
                                      ByVal e As System.Windows.Forms.TreeViewEventArgs) _
                                  Handles TREE_Full.AfterSelect
        On Error Resume Next

        Me.SuspendLayout()
        ' All grids are cleared first, so no panel keeps showing an object from the previous
        ' selection.
        PG_Main_DB.SelectedObject = Nothing
        PG_Main_Table.SelectedObject = Nothing
        PG_Main_Row.SelectedObject = Nothing
        If TREE_Full.SelectedNode IsNot Nothing _
        AndAlso TREE_Full.SelectedNode.Tag IsNot Nothing Then
            ' Types are compared by full name, so only these exact types match. Derived types and
            ' any other Tag leave all three grids empty.
            Select Case TREE_Full.SelectedNode.Tag.GetType.ToString
                Case GetType(TORTERIOMetaDB).ToString
                    PG_Main_DB.SelectedObject = TREE_Full.SelectedNode.Tag
                Case GetType(TORTERIOMetaTable).ToString
                    ' Assumes the tree is DB > Table > Column. A table node's parent holds the DB,
                    ' and a column node's grandparent holds it.
                    PG_Main_DB.SelectedObject = TREE_Full.SelectedNode.Parent.Tag
                    PG_Main_Table.SelectedObject = TREE_Full.SelectedNode.Tag
                Case GetType(TORTERIOMetaCol).ToString
                    PG_Main_DB.SelectedObject = TREE_Full.SelectedNode.Parent.Parent.Tag
                    PG_Main_Table.SelectedObject = TREE_Full.SelectedNode.Parent.Tag
                    PG_Main_Row.SelectedObject = TREE_Full.SelectedNode.Tag
            End Select
        End If

        Me.ResumeLayout()

        On Error GoTo 0
    End Sub

    Private Sub TREE_Full_MouseUp(ByVal sender As System.Object, _
                                  ByVal e As System.Windows.Forms.MouseEventArgs _
                                  ) Handles TREE_Full.MouseUp
        '*******************************************************************************
        '* Function : Right-Mouse-Click on Treenode that holds a MetaObject 
        '*            -> Show Contextmenu for MetaClass-PropertyGrid
        '*******************************************************************************
        On Error Resume Next

        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' Selecting the node under the cursor raises AfterSelect, so the property grids follow
            ' the right-clicked node. The menu click handler reads SelectedNode, so it acts on
            ' this same node. A click on empty space sets SelectedNode to Nothing, and no menu is
            ' shown.
            TREE_Full.SelectedNode = TREE_Full.HitTest(e.X, e.Y).Node
            If TREE_Full.SelectedNode IsNot Nothing _
            AndAlso TREE_Full.SelectedNode.Tag IsNot Nothing Then
                Select Case TREE_Full.SelectedNode.Tag.GetType.ToString
                    Case GetType(TORTERIOMetaDB).ToString
                        CMEN_Tree_TestClass.Enabled = False
                    Case GetType(TORTERIOMetaTable).ToString
                        CMEN_Tree_TestClass.Enabled = True
                    Case GetType(TORTERIOMetaCol).ToString
                        CMEN_Tree_TestClass.Enabled = False
                End Select
                CMEN_Tree.Show(TREE_Full, e.X, e.Y)
            End If
        End If

        On Error GoTo 0
    End Sub

#End Region

#Region "TestClass"

    Private Sub CMD_TestClass_DBSelect_Click(ByVal sender As System.Object, _
                                          ByVal e As System.EventArgs) _
                                      Handles CMD_TestClass_DBSelect.Click
        Dim liAns As DialogResult

        If TXT_TestClass_DBFullName.Text.Trim.Length > 0 Then
            CMDG_DBSelect.FileName = TXT_TestClass_DBFullName.Text.Trim
        End If
        liAns = CMDG_DBSelect.ShowDialog
        If liAns = Windows.Forms.DialogResult.OK Then
            TXT_TestClass_DBFullName.Text = CMDG_DBSelect.FileName
        End If
    End Sub

    Private Sub CMD_TestClass_DBLoad_Click(ByVal sender As System.Object, _
                                           ByVal e As System.EventArgs _
                                           ) Handles CMD_TestClass_DBLoad.Click
        '*******************************************************************************
        '* Function : Open Test MDB to Load Values for the TestClass
        '*******************************************************************************
        On Error Resume Next

        Me.Cursor = Cursors.WaitCursor
        Me.SuspendLayout()
        Dim MsgID As Long = MessagesLastID(MsgTypes.All)
        Dim TestDB As String = TXT_TestClass_DBFullName.Text.Trim()

        If TestDB.Length > 0 AndAlso TestDB.ToUpper.EndsWith(".MDB") _
        AndAlso My.Computer.FileSystem.FileExists(TestDB) Then
            ' FinalizeTestDB also disposes pTestDS, so a dataset filled from the old connection
            ' never outlives it.
            Call FinalizeTestDB()
            pTestDBConn = New ISHDBObject(MDBFileToOLEConnectionString(TestDB))
            If pTestDBConn Is Nothing OrElse MessagesErrOccured(MsgID) Then
                Call MessageAdd("Error opening Database", _
                                "TORTERIO.TORTERIOTools.TORTERIOMeta.F_Main.CMD_DBSelect_OpenDatabase.Click", _
                                Err, MsgTypes.All, True, Nothing)
                'Set NULL -> Force to ReOpen Database
                Call FinalizeTestDB()
            End If
        Else
            Call MessageAdd("No FileName defined to open", _
                            "TORTERIO.TORTERIOTools.TORTERIOMeta.F_Main.CMD_TestClass_DBLoad.Click", _
                            Err, MsgTypes.All, True, Nothing)
        End If

        Me.ResumeLayout()
        Me.Cursor = Cursors.Default

        If MessagesErrOccured(MsgID) Then
            Call MessagesShow(MsgID, MsgTypes.All, Nothing, False, False, False)
        End If
        On Error GoTo 0
    End Sub

    Private Sub CMEN_Tree_TestClass_Click(ByVal sender As System.Object, _
                                          ByVal e As System.EventArgs _
                                       ) Handles CMEN_Tree_TestClass.Click
        '*******************************************************************************
        '* Context : SELECT optimal -> All Properties contained in Class can be selected here 
        '*           and cause a usage of the maybe moldable Class in the PG_TestClass
        '*******************************************************************************
        On Error Resume Next
        ' The scrollbar is disabled and reset to row 0 before loading, so the first fill reads row
        ' 0. It is only enabled again once a dataset exists.
        HS_TestClass_RecNr.Enabled = False
        HS_TestClass_RecNr.Value = 0
        Dim MsgID As Long = MessagesLastID(MsgTypes.All)
        Dim TD As TORTERIOTypeDesc = Nothing

        ' A Tag that is not a TORTERIOMetaTable makes CType raise. Resume Next then leaves
        ' TableHolder as Nothing and Err set, so the else branch reports it and clears Err.
        Dim TableHolder As TORTERIOMetaTable = CType(TREE_Full.SelectedNode.Tag, TORTERIOMetaTable)
        If Err.Number = 0 AndAlso TableHolder IsNot Nothing Then
            'Try to Create a new TORTERIOTypeDescriptor
            TD = New TORTERIOTypeDesc(Nothing)

            Call FinalizeTestDS()
            'Test if we can load Dataset
            If pTestDBConn IsNot Nothing Then
                'Get Contents out of the Database
                pTestDS = New DataSet("TestDB")
                ' The table name serves both in the SQL text and as the DataSet table name.
                ' PGTestClass_UpdateValues looks the rows up under that name. A negative result
                ' counts as failure, and the dataset is dropped, so all values stay Nothing.
                If DSFillFromSqlStr(pTestDBConn, pTestDS, "SELECT * FROM " & TableHolder.TableName, TableHolder.TableName, True) < 0 Then
                    Call FinalizeTestDS()
                End If
                If pTestDS IsNot Nothing Then
                    'Manage Scrollbar to Dataset Values
                    HS_TestClass_RecNr.Enabled = True
                    HS_TestClass_RecNr.Minimum = 0
                    ' Example: with 25 rows the range is 0 to 24, matching the zero-based Rows
                    ' index.
                    HS_TestClass_RecNr.Maximum = pTestDS.Tables(0).Rows.Count - 1
                    HS_TestClass_RecNr.LargeChange = 1
                End If
            End If

            Call PGTestClass_UpdateValues(TD, TableHolder)
        Else
            Call MessageAdd("TestClass could not be created", "TORTERIO.TORTERIOMeta.F_Main.CMEN_Tree_TestClass_Click", Err, MsgTypes.All, False, Nothing)
            Err.Clear()
        End If

        ' Or evaluates both sides, so the message list is checked even when Err is 0. The grid is
        ' bound to TD only when no error was raised.
        If Err.Number <> 0 Or MessagesErrOccured(MsgID) Then
            Call MessageAdd("Error creating TestClass", "TORTERIO.TORTERIOMeta.F_Main.CMEN_Tree_TestClass_Click", Err, MsgTypes.All, False, Nothing)
        Else
            'Connect Propertygrid to created Typedescriptor
            PG_TestClass.SelectedObject = TD
            pTestTable = TableHolder
        End If
    End Sub

    Private Sub HS_TestClass_RecNr_Scroll(ByVal sender As Object, _
                                          ByVal e As System.Windows.Forms.ScrollEventArgs _
                                          ) Handles HS_TestClass_RecNr.Scroll
        '*******************************************************************************
        '* Function : Scroll HScrollBar -> Set new Values of same Row of DB
        '* Setting TestClassValues will automatically cause propertyrefreshing in PG 
        '*******************************************************************************
        Dim TestClass As TORTERIOTypeDesc
        ' The scroll handler takes the test class back from the grid, and the table it was built
        ' from, whatever tree node is selected now.
        TestClass = CType(PG_TestClass.SelectedObject, TORTERIOTypeDesc)

        Call PGTestClass_UpdateValues(TestClass, _
                                      pTestTable _
                                     )
    End Sub

    ''' <summary>
    ''' Fills TestClass from Table's column metadata, using the row selected in HS_TestClass_RecNr.
    ''' </summary>
    Private Sub PGTestClass_UpdateValues(ByVal TestClass As TORTERIOTypeDesc, ByVal Table As TORTERIOMetaTable)
        Dim MetaCol As TORTERIOMetaCol
        Dim Value As Object

        ' A freshly created TORTERIOTypeDesc has no properties, so this branch builds one property
        ' per MetaCol. Later calls find properties present and only overwrite their values by
        ' PropName. Property order follows MetaColColl.
        If TestClass.GetProperties.Count = 0 Then
            'Create all new Parameters
            For Each MetaCol In Table.MetaColColl
                'Get Value of DB-Row selected in HScrollbar
                Value = Nothing
                ' Without a test dataset holding rows of this table, properties are still created,
                ' but with Nothing as value.
                If pTestDS IsNot Nothing AndAlso pTestDS.Tables.Contains(Table.TableName) AndAlso pTestDS.Tables(Table.TableName).Rows.Count > 0 Then
                    ' The scrollbar value is used directly as the row index. This relies on
                    ' Minimum 0 and Maximum Rows.Count - 1 set when the dataset was loaded.
                    Value = pTestDS.Tables(Table.TableName).Rows(HS_TestClass_RecNr.Value)(MetaCol.ColName)
                End If

                'Add Property
                Call TestClass.AddProperty(MetaCol.PropName, _
                                           MetaCol.PropDisplayName, _
                                           MetaCol.PropSystemType, _
                                           MetaCol.PropDescription, Value, _
                                           MetaCol.PropCategory, _
                                           MetaCol.PropValueListArr(pTestDBConn), _
                                           MetaCol.PropValueIDArr(pTestDBConn), _
                                           False _
                                           )
            Next
        Else
            'Only update all Values of already added Properties
            For Each MetaCol In Table.MetaColColl
                'Get Value of DB-Row selected in HScrollbar
                Value = Nothing
                If pTestDS IsNot Nothing AndAlso pTestDS.Tables.Contains(Table.TableName) AndAlso pTestDS.Tables(Table.TableName).Rows.Count > 0 Then
                    Value = pTestDS.Tables(Table.TableName).Rows(HS_TestClass_RecNr.Value)(MetaCol.ColName)
                End If

                TestClass(MetaCol.PropName) = Value
            Next
            ' Refresh makes the grid re-read the changed values; Mono ignores the same object assigned again.
            PG_TestClass.SelectedObject = TestClass
            PG_TestClass.Refresh()
        End If
    End Sub

#End Region

End Class
