<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_MetaMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_MetaMain))
        Me.STB_Main = New System.Windows.Forms.StatusBar
        Me.STB_Main_AppName = New System.Windows.Forms.StatusBarPanel
        Me.STB_Main_AppVer = New System.Windows.Forms.StatusBarPanel
        Me.STB_Main_Message = New System.Windows.Forms.StatusBarPanel
        Me.STB_Main_AppCopyright = New System.Windows.Forms.StatusBarPanel
        Me.PAN_DBSelect = New System.Windows.Forms.Panel
        Me.CMD_DBSelect_OpenDatabase = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.CMD_DBSelect_Select = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.TXT_DBSelect_FullName = New System.Windows.Forms.TextBox
        Me.CMDG_DBSelect = New System.Windows.Forms.OpenFileDialog
        Me.PAN_Main_ObjectTree = New System.Windows.Forms.Panel
        Me.TREE_Full = New System.Windows.Forms.TreeView
        Me.Label3 = New System.Windows.Forms.Label
        Me.PAN_Main_Datenbank = New System.Windows.Forms.Panel
        Me.PG_Main_DB = New System.Windows.Forms.PropertyGrid
        Me.Label4 = New System.Windows.Forms.Label
        Me.PAN_Main_Table = New System.Windows.Forms.Panel
        Me.PG_Main_Table = New System.Windows.Forms.PropertyGrid
        Me.Label5 = New System.Windows.Forms.Label
        Me.PAN_Main_Row = New System.Windows.Forms.Panel
        Me.PG_Main_Row = New System.Windows.Forms.PropertyGrid
        Me.Label6 = New System.Windows.Forms.Label
        Me.PAN_Main_ClassTest = New System.Windows.Forms.Panel
        Me.PG_TestClass = New System.Windows.Forms.PropertyGrid
        Me.Label7 = New System.Windows.Forms.Label
        Me.PAN_Main = New System.Windows.Forms.Panel
        Me.PAN_Main_Properties = New System.Windows.Forms.Panel
        Me.Splitter4 = New System.Windows.Forms.Splitter
        Me.Splitter3 = New System.Windows.Forms.Splitter
        Me.Splitter2 = New System.Windows.Forms.Splitter
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.PAN_DummyDist = New System.Windows.Forms.Panel
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.CMEN_Tree = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CMEN_Tree_TestClass = New System.Windows.Forms.ToolStripMenuItem
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.CMD_TestClass_DBSelect = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.TXT_TestClass_DBFullName = New System.Windows.Forms.TextBox
        Me.CMD_TestClass_DBLoad = New System.Windows.Forms.Button
        Me.HS_TestClass_RecNr = New System.Windows.Forms.HScrollBar
        CType(Me.STB_Main_AppName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.STB_Main_AppVer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.STB_Main_Message, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.STB_Main_AppCopyright, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PAN_DBSelect.SuspendLayout()
        Me.PAN_Main_ObjectTree.SuspendLayout()
        Me.PAN_Main_Datenbank.SuspendLayout()
        Me.PAN_Main_Table.SuspendLayout()
        Me.PAN_Main_Row.SuspendLayout()
        Me.PAN_Main_ClassTest.SuspendLayout()
        Me.PAN_Main.SuspendLayout()
        Me.PAN_Main_Properties.SuspendLayout()
        Me.CMEN_Tree.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'STB_Main
        '
        Me.STB_Main.Location = New System.Drawing.Point(0, 576)
        Me.STB_Main.Name = "STB_Main"
        Me.STB_Main.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.STB_Main_AppName, Me.STB_Main_AppVer, Me.STB_Main_Message, Me.STB_Main_AppCopyright})
        Me.STB_Main.ShowPanels = True
        Me.STB_Main.Size = New System.Drawing.Size(984, 16)
        Me.STB_Main.TabIndex = 1
        '
        'STB_Main_AppName
        '
        Me.STB_Main_AppName.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.STB_Main_AppName.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.STB_Main_AppName.Name = "STB_Main_AppName"
        Me.STB_Main_AppName.Width = 10
        '
        'STB_Main_AppVer
        '
        Me.STB_Main_AppVer.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.STB_Main_AppVer.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.STB_Main_AppVer.Name = "STB_Main_AppVer"
        Me.STB_Main_AppVer.Width = 10
        '
        'STB_Main_Message
        '
        Me.STB_Main_Message.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.STB_Main_Message.Name = "STB_Main_Message"
        Me.STB_Main_Message.Width = 938
        '
        'STB_Main_AppCopyright
        '
        Me.STB_Main_AppCopyright.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.STB_Main_AppCopyright.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.STB_Main_AppCopyright.Name = "STB_Main_AppCopyright"
        Me.STB_Main_AppCopyright.Width = 10
        '
        'PAN_DBSelect
        '
        Me.PAN_DBSelect.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PAN_DBSelect.Controls.Add(Me.CMD_DBSelect_OpenDatabase)
        Me.PAN_DBSelect.Controls.Add(Me.Label2)
        Me.PAN_DBSelect.Controls.Add(Me.CMD_DBSelect_Select)
        Me.PAN_DBSelect.Controls.Add(Me.Label1)
        Me.PAN_DBSelect.Controls.Add(Me.TXT_DBSelect_FullName)
        Me.PAN_DBSelect.Dock = System.Windows.Forms.DockStyle.Top
        Me.PAN_DBSelect.Location = New System.Drawing.Point(0, 0)
        Me.PAN_DBSelect.Margin = New System.Windows.Forms.Padding(1)
        Me.PAN_DBSelect.Name = "PAN_DBSelect"
        Me.PAN_DBSelect.Size = New System.Drawing.Size(984, 50)
        Me.PAN_DBSelect.TabIndex = 2
        '
        'CMD_DBSelect_OpenDatabase
        '
        Me.CMD_DBSelect_OpenDatabase.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CMD_DBSelect_OpenDatabase.Location = New System.Drawing.Point(875, 26)
        Me.CMD_DBSelect_OpenDatabase.Margin = New System.Windows.Forms.Padding(1)
        Me.CMD_DBSelect_OpenDatabase.Name = "CMD_DBSelect_OpenDatabase"
        Me.CMD_DBSelect_OpenDatabase.Size = New System.Drawing.Size(106, 20)
        Me.CMD_DBSelect_OpenDatabase.TabIndex = 4
        Me.CMD_DBSelect_OpenDatabase.Text = "LOAD"
        Me.ToolTip.SetToolTip(Me.CMD_DBSelect_OpenDatabase, "Load Configuration-Data from Database")
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.ButtonShadow
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label2.Font = New System.Drawing.Font("Arial Black", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label2.Location = New System.Drawing.Point(0, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(982, 25)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "MetaDB - Konfigurationsdatenbank"
        '
        'CMD_DBSelect_Select
        '
        Me.CMD_DBSelect_Select.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CMD_DBSelect_Select.Image = CType(resources.GetObject("CMD_DBSelect_Select.Image"), System.Drawing.Image)
        Me.CMD_DBSelect_Select.Location = New System.Drawing.Point(843, 26)
        Me.CMD_DBSelect_Select.Margin = New System.Windows.Forms.Padding(1)
        Me.CMD_DBSelect_Select.Name = "CMD_DBSelect_Select"
        Me.CMD_DBSelect_Select.Size = New System.Drawing.Size(30, 20)
        Me.CMD_DBSelect_Select.TabIndex = 2
        Me.ToolTip.SetToolTip(Me.CMD_DBSelect_Select, "Select Database")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "DB-Pos./Name:"
        '
        'TXT_DBSelect_FullName
        '
        Me.TXT_DBSelect_FullName.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TXT_DBSelect_FullName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_DBSelect_FullName.Location = New System.Drawing.Point(92, 26)
        Me.TXT_DBSelect_FullName.Margin = New System.Windows.Forms.Padding(1)
        Me.TXT_DBSelect_FullName.Name = "TXT_DBSelect_FullName"
        Me.TXT_DBSelect_FullName.Size = New System.Drawing.Size(748, 20)
        Me.TXT_DBSelect_FullName.TabIndex = 0
        Me.TXT_DBSelect_FullName.Text = "C:\WORK\DEVELOPMENT\ISHOOC\ConfigDB\OOCConfigMeta.mdb"
        Me.ToolTip.SetToolTip(Me.TXT_DBSelect_FullName, "Select Database that holds the" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Configuration of the" & _
                " Meta-Definitions")
        '
        'CMDG_DBSelect
        '
        Me.CMDG_DBSelect.DefaultExt = "mdb"
        Me.CMDG_DBSelect.Filter = "TORTERIOMetaConfigFile|*.mdb"
        Me.CMDG_DBSelect.RestoreDirectory = True
        Me.CMDG_DBSelect.Title = "Meta-Datenbank auswählen"
        '
        'PAN_Main_ObjectTree
        '
        Me.PAN_Main_ObjectTree.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PAN_Main_ObjectTree.Controls.Add(Me.TREE_Full)
        Me.PAN_Main_ObjectTree.Controls.Add(Me.Label3)
        Me.PAN_Main_ObjectTree.Dock = System.Windows.Forms.DockStyle.Left
        Me.PAN_Main_ObjectTree.Location = New System.Drawing.Point(0, 0)
        Me.PAN_Main_ObjectTree.Margin = New System.Windows.Forms.Padding(1)
        Me.PAN_Main_ObjectTree.Name = "PAN_Main_ObjectTree"
        Me.PAN_Main_ObjectTree.Size = New System.Drawing.Size(216, 524)
        Me.PAN_Main_ObjectTree.TabIndex = 5
        '
        'TREE_Full
        '
        Me.TREE_Full.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TREE_Full.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TREE_Full.Location = New System.Drawing.Point(0, 20)
        Me.TREE_Full.Margin = New System.Windows.Forms.Padding(1)
        Me.TREE_Full.Name = "TREE_Full"
        Me.TREE_Full.Size = New System.Drawing.Size(214, 502)
        Me.TREE_Full.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.ButtonShadow
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label3.Font = New System.Drawing.Font("Arial Black", 10.0!)
        Me.Label3.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label3.Location = New System.Drawing.Point(0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(214, 20)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "DB/Table/Row"
        '
        'PAN_Main_Datenbank
        '
        Me.PAN_Main_Datenbank.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PAN_Main_Datenbank.Controls.Add(Me.PG_Main_DB)
        Me.PAN_Main_Datenbank.Controls.Add(Me.Label4)
        Me.PAN_Main_Datenbank.Dock = System.Windows.Forms.DockStyle.Top
        Me.PAN_Main_Datenbank.Location = New System.Drawing.Point(0, 0)
        Me.PAN_Main_Datenbank.Margin = New System.Windows.Forms.Padding(1)
        Me.PAN_Main_Datenbank.Name = "PAN_Main_Datenbank"
        Me.PAN_Main_Datenbank.Size = New System.Drawing.Size(457, 176)
        Me.PAN_Main_Datenbank.TabIndex = 6
        '
        'PG_Main_DB
        '
        Me.PG_Main_DB.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PG_Main_DB.HelpVisible = False
        Me.PG_Main_DB.Location = New System.Drawing.Point(0, 20)
        Me.PG_Main_DB.Margin = New System.Windows.Forms.Padding(1)
        Me.PG_Main_DB.Name = "PG_Main_DB"
        Me.PG_Main_DB.PropertySort = System.Windows.Forms.PropertySort.NoSort
        Me.PG_Main_DB.Size = New System.Drawing.Size(455, 154)
        Me.PG_Main_DB.TabIndex = 5
        Me.PG_Main_DB.ToolbarVisible = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.ButtonShadow
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label4.Font = New System.Drawing.Font("Arial Black", 10.0!)
        Me.Label4.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label4.Location = New System.Drawing.Point(0, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(455, 20)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Datenbank"
        '
        'PAN_Main_Table
        '
        Me.PAN_Main_Table.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PAN_Main_Table.Controls.Add(Me.PG_Main_Table)
        Me.PAN_Main_Table.Controls.Add(Me.Label5)
        Me.PAN_Main_Table.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PAN_Main_Table.Location = New System.Drawing.Point(0, 178)
        Me.PAN_Main_Table.Margin = New System.Windows.Forms.Padding(1)
        Me.PAN_Main_Table.Name = "PAN_Main_Table"
        Me.PAN_Main_Table.Size = New System.Drawing.Size(457, 168)
        Me.PAN_Main_Table.TabIndex = 7
        '
        'PG_Main_Table
        '
        Me.PG_Main_Table.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PG_Main_Table.HelpVisible = False
        Me.PG_Main_Table.Location = New System.Drawing.Point(0, 20)
        Me.PG_Main_Table.Margin = New System.Windows.Forms.Padding(1)
        Me.PG_Main_Table.Name = "PG_Main_Table"
        Me.PG_Main_Table.PropertySort = System.Windows.Forms.PropertySort.NoSort
        Me.PG_Main_Table.Size = New System.Drawing.Size(455, 146)
        Me.PG_Main_Table.TabIndex = 6
        Me.PG_Main_Table.ToolbarVisible = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.ButtonShadow
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label5.Font = New System.Drawing.Font("Arial Black", 10.0!)
        Me.Label5.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label5.Location = New System.Drawing.Point(0, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(455, 20)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Table"
        '
        'PAN_Main_Row
        '
        Me.PAN_Main_Row.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PAN_Main_Row.Controls.Add(Me.PG_Main_Row)
        Me.PAN_Main_Row.Controls.Add(Me.Label6)
        Me.PAN_Main_Row.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PAN_Main_Row.Location = New System.Drawing.Point(0, 348)
        Me.PAN_Main_Row.Margin = New System.Windows.Forms.Padding(1)
        Me.PAN_Main_Row.Name = "PAN_Main_Row"
        Me.PAN_Main_Row.Size = New System.Drawing.Size(457, 176)
        Me.PAN_Main_Row.TabIndex = 8
        '
        'PG_Main_Row
        '
        Me.PG_Main_Row.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PG_Main_Row.HelpVisible = False
        Me.PG_Main_Row.Location = New System.Drawing.Point(0, 20)
        Me.PG_Main_Row.Margin = New System.Windows.Forms.Padding(1)
        Me.PG_Main_Row.Name = "PG_Main_Row"
        Me.PG_Main_Row.PropertySort = System.Windows.Forms.PropertySort.NoSort
        Me.PG_Main_Row.Size = New System.Drawing.Size(455, 154)
        Me.PG_Main_Row.TabIndex = 7
        Me.PG_Main_Row.ToolbarVisible = False
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.ButtonShadow
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label6.Font = New System.Drawing.Font("Arial Black", 10.0!)
        Me.Label6.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label6.Location = New System.Drawing.Point(0, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(455, 20)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Row"
        '
        'PAN_Main_ClassTest
        '
        Me.PAN_Main_ClassTest.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PAN_Main_ClassTest.Controls.Add(Me.PG_TestClass)
        Me.PAN_Main_ClassTest.Controls.Add(Me.HS_TestClass_RecNr)
        Me.PAN_Main_ClassTest.Controls.Add(Me.Panel1)
        Me.PAN_Main_ClassTest.Controls.Add(Me.Label7)
        Me.PAN_Main_ClassTest.Dock = System.Windows.Forms.DockStyle.Right
        Me.PAN_Main_ClassTest.Location = New System.Drawing.Point(677, 0)
        Me.PAN_Main_ClassTest.Margin = New System.Windows.Forms.Padding(1)
        Me.PAN_Main_ClassTest.Name = "PAN_Main_ClassTest"
        Me.PAN_Main_ClassTest.Size = New System.Drawing.Size(307, 524)
        Me.PAN_Main_ClassTest.TabIndex = 9
        '
        'PG_TestClass
        '
        Me.PG_TestClass.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PG_TestClass.Location = New System.Drawing.Point(0, 60)
        Me.PG_TestClass.Margin = New System.Windows.Forms.Padding(1)
        Me.PG_TestClass.Name = "PG_TestClass"
        Me.PG_TestClass.PropertySort = System.Windows.Forms.PropertySort.NoSort
        Me.PG_TestClass.Size = New System.Drawing.Size(305, 462)
        Me.PG_TestClass.TabIndex = 6
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.ButtonShadow
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label7.Font = New System.Drawing.Font("Arial Black", 10.0!)
        Me.Label7.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label7.Location = New System.Drawing.Point(0, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(305, 20)
        Me.Label7.TabIndex = 4
        Me.Label7.Text = "ClassTest"
        '
        'PAN_Main
        '
        Me.PAN_Main.Controls.Add(Me.PAN_Main_Properties)
        Me.PAN_Main.Controls.Add(Me.Splitter2)
        Me.PAN_Main.Controls.Add(Me.PAN_Main_ClassTest)
        Me.PAN_Main.Controls.Add(Me.Splitter1)
        Me.PAN_Main.Controls.Add(Me.PAN_Main_ObjectTree)
        Me.PAN_Main.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PAN_Main.Location = New System.Drawing.Point(0, 52)
        Me.PAN_Main.Margin = New System.Windows.Forms.Padding(1)
        Me.PAN_Main.Name = "PAN_Main"
        Me.PAN_Main.Size = New System.Drawing.Size(984, 524)
        Me.PAN_Main.TabIndex = 4
        '
        'PAN_Main_Properties
        '
        Me.PAN_Main_Properties.Controls.Add(Me.PAN_Main_Table)
        Me.PAN_Main_Properties.Controls.Add(Me.Splitter4)
        Me.PAN_Main_Properties.Controls.Add(Me.PAN_Main_Row)
        Me.PAN_Main_Properties.Controls.Add(Me.Splitter3)
        Me.PAN_Main_Properties.Controls.Add(Me.PAN_Main_Datenbank)
        Me.PAN_Main_Properties.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PAN_Main_Properties.Location = New System.Drawing.Point(218, 0)
        Me.PAN_Main_Properties.Name = "PAN_Main_Properties"
        Me.PAN_Main_Properties.Size = New System.Drawing.Size(457, 524)
        Me.PAN_Main_Properties.TabIndex = 7
        '
        'Splitter4
        '
        Me.Splitter4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter4.Location = New System.Drawing.Point(0, 346)
        Me.Splitter4.Name = "Splitter4"
        Me.Splitter4.Size = New System.Drawing.Size(457, 2)
        Me.Splitter4.TabIndex = 10
        Me.Splitter4.TabStop = False
        '
        'Splitter3
        '
        Me.Splitter3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter3.Location = New System.Drawing.Point(0, 176)
        Me.Splitter3.Name = "Splitter3"
        Me.Splitter3.Size = New System.Drawing.Size(457, 2)
        Me.Splitter3.TabIndex = 9
        Me.Splitter3.TabStop = False
        '
        'Splitter2
        '
        Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Right
        Me.Splitter2.Location = New System.Drawing.Point(675, 0)
        Me.Splitter2.Margin = New System.Windows.Forms.Padding(1)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(2, 524)
        Me.Splitter2.TabIndex = 10
        Me.Splitter2.TabStop = False
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(216, 0)
        Me.Splitter1.Margin = New System.Windows.Forms.Padding(1)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(2, 524)
        Me.Splitter1.TabIndex = 6
        Me.Splitter1.TabStop = False
        '
        'PAN_DummyDist
        '
        Me.PAN_DummyDist.Dock = System.Windows.Forms.DockStyle.Top
        Me.PAN_DummyDist.Location = New System.Drawing.Point(0, 50)
        Me.PAN_DummyDist.Name = "PAN_DummyDist"
        Me.PAN_DummyDist.Size = New System.Drawing.Size(984, 2)
        Me.PAN_DummyDist.TabIndex = 5
        '
        'CMEN_Tree
        '
        Me.CMEN_Tree.Enabled = True
        Me.CMEN_Tree.GripMargin = New System.Windows.Forms.Padding(2)
        Me.CMEN_Tree.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CMEN_Tree_TestClass})
        Me.CMEN_Tree.Location = New System.Drawing.Point(25, 113)
        Me.CMEN_Tree.Name = "CMEN_Tree"
        Me.CMEN_Tree.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMEN_Tree.Size = New System.Drawing.Size(113, 26)
        '
        'CMEN_Tree_TestClass
        '
        Me.CMEN_Tree_TestClass.Name = "CMEN_Tree_TestClass"
        Me.CMEN_Tree_TestClass.Text = "Test Class"
        Me.CMEN_Tree_TestClass.ToolTipText = "Show selected Table as Class in PropertyGrid"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.CMD_TestClass_DBLoad)
        Me.Panel1.Controls.Add(Me.CMD_TestClass_DBSelect)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.TXT_TestClass_DBFullName)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 20)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(1)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(305, 23)
        Me.Panel1.TabIndex = 10
        '
        'CMD_TestClass_DBSelect
        '
        Me.CMD_TestClass_DBSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CMD_TestClass_DBSelect.Image = CType(resources.GetObject("CMD_TestClass_DBSelect.Image"), System.Drawing.Image)
        Me.CMD_TestClass_DBSelect.Location = New System.Drawing.Point(198, 1)
        Me.CMD_TestClass_DBSelect.Margin = New System.Windows.Forms.Padding(1)
        Me.CMD_TestClass_DBSelect.Name = "CMD_TestClass_DBSelect"
        Me.CMD_TestClass_DBSelect.Size = New System.Drawing.Size(28, 20)
        Me.CMD_TestClass_DBSelect.TabIndex = 12
        Me.ToolTip.SetToolTip(Me.CMD_TestClass_DBSelect, "Select Database")
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(1, 5)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(42, 13)
        Me.Label8.TabIndex = 11
        Me.Label8.Text = "TestDB:"
        '
        'TXT_TestClass_DBFullName
        '
        Me.TXT_TestClass_DBFullName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TXT_TestClass_DBFullName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_TestClass_DBFullName.Location = New System.Drawing.Point(46, 1)
        Me.TXT_TestClass_DBFullName.Margin = New System.Windows.Forms.Padding(1)
        Me.TXT_TestClass_DBFullName.Name = "TXT_TestClass_DBFullName"
        Me.TXT_TestClass_DBFullName.Size = New System.Drawing.Size(150, 20)
        Me.TXT_TestClass_DBFullName.TabIndex = 10
        Me.TXT_TestClass_DBFullName.Text = "C:\WORK\DEVELOPMENT\ISHOOC\ConfigDB\OOC_Config_DevTest.mdb"
        Me.ToolTip.SetToolTip(Me.TXT_TestClass_DBFullName, "Select Database to test Properties")
        '
        'CMD_TestClass_DBLoad
        '
        Me.CMD_TestClass_DBLoad.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CMD_TestClass_DBLoad.Location = New System.Drawing.Point(229, 1)
        Me.CMD_TestClass_DBLoad.Margin = New System.Windows.Forms.Padding(1)
        Me.CMD_TestClass_DBLoad.Name = "CMD_TestClass_DBLoad"
        Me.CMD_TestClass_DBLoad.Size = New System.Drawing.Size(75, 20)
        Me.CMD_TestClass_DBLoad.TabIndex = 13
        Me.CMD_TestClass_DBLoad.Text = "LOAD"
        Me.ToolTip.SetToolTip(Me.CMD_TestClass_DBLoad, "Load Configuration-Data from Database")
        '
        'HS_TestClass_RecNr
        '
        Me.HS_TestClass_RecNr.Dock = System.Windows.Forms.DockStyle.Top
        Me.HS_TestClass_RecNr.Enabled = False
        Me.HS_TestClass_RecNr.Location = New System.Drawing.Point(0, 43)
        Me.HS_TestClass_RecNr.Name = "HS_TestClass_RecNr"
        Me.HS_TestClass_RecNr.Size = New System.Drawing.Size(305, 17)
        Me.HS_TestClass_RecNr.TabIndex = 11
        '
        'F_Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(984, 592)
        Me.Controls.Add(Me.PAN_Main)
        Me.Controls.Add(Me.PAN_DummyDist)
        Me.Controls.Add(Me.PAN_DBSelect)
        Me.Controls.Add(Me.STB_Main)
        Me.Name = "F_Main"
        Me.Text = "TORTERIO Meta Editor"
        CType(Me.STB_Main_AppName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.STB_Main_AppVer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.STB_Main_Message, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.STB_Main_AppCopyright, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PAN_DBSelect.ResumeLayout(False)
        Me.PAN_DBSelect.PerformLayout()
        Me.PAN_Main_ObjectTree.ResumeLayout(False)
        Me.PAN_Main_Datenbank.ResumeLayout(False)
        Me.PAN_Main_Table.ResumeLayout(False)
        Me.PAN_Main_Row.ResumeLayout(False)
        Me.PAN_Main_ClassTest.ResumeLayout(False)
        Me.PAN_Main.ResumeLayout(False)
        Me.PAN_Main_Properties.ResumeLayout(False)
        Me.CMEN_Tree.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents STB_Main As System.Windows.Forms.StatusBar
    Friend WithEvents STB_Main_AppName As System.Windows.Forms.StatusBarPanel
    Friend WithEvents STB_Main_AppVer As System.Windows.Forms.StatusBarPanel
    Friend WithEvents STB_Main_Message As System.Windows.Forms.StatusBarPanel
    Friend WithEvents STB_Main_AppCopyright As System.Windows.Forms.StatusBarPanel
    Friend WithEvents PAN_DBSelect As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TXT_DBSelect_FullName As System.Windows.Forms.TextBox
    Friend WithEvents CMD_DBSelect_Select As System.Windows.Forms.Button
    Friend WithEvents CMDG_DBSelect As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents PAN_Main_ObjectTree As System.Windows.Forms.Panel
    Friend WithEvents PAN_Main_Datenbank As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents PAN_Main_Table As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents PAN_Main_Row As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents PAN_Main_ClassTest As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TREE_Full As System.Windows.Forms.TreeView
    Friend WithEvents PG_Main_DB As System.Windows.Forms.PropertyGrid
    Friend WithEvents PAN_Main As System.Windows.Forms.Panel
    Friend WithEvents PAN_Main_Properties As System.Windows.Forms.Panel
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents Splitter4 As System.Windows.Forms.Splitter
    Friend WithEvents Splitter3 As System.Windows.Forms.Splitter
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents PG_Main_Table As System.Windows.Forms.PropertyGrid
    Friend WithEvents PG_Main_Row As System.Windows.Forms.PropertyGrid
    Friend WithEvents PAN_DummyDist As System.Windows.Forms.Panel
    Friend WithEvents CMD_DBSelect_OpenDatabase As System.Windows.Forms.Button
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents CMEN_Tree As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CMEN_Tree_TestClass As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PG_TestClass As System.Windows.Forms.PropertyGrid
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents CMD_TestClass_DBSelect As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TXT_TestClass_DBFullName As System.Windows.Forms.TextBox
    Friend WithEvents CMD_TestClass_DBLoad As System.Windows.Forms.Button
    Friend WithEvents HS_TestClass_RecNr As System.Windows.Forms.HScrollBar

End Class
