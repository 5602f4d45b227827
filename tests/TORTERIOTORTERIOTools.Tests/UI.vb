Imports System.IO
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Drives F_MetaMain as a user would, under Mono's Windows Forms.</summary>
Friend Module UI

  Friend Function Sample(ByVal Name As String) As String
    Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, Name)
  End Function

  ''' <summary>A private field of Obj, declared on its class or a base class.</summary>
  Friend Function Field(ByVal Obj As Object, ByVal Name As String) As Object
    Dim T As Type = Obj.GetType()
    While T.GetField(Name, BindingFlags.NonPublic Or BindingFlags.Instance) Is Nothing
      T = T.BaseType
    End While
    Return T.GetField(Name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Obj)
  End Function

  ''' <summary>Calls a control's protected OnXxx method, which raises the event as a user would.</summary>
  Friend Sub Raise(ByVal Ctl As Object, ByVal Method As String, ByVal e As EventArgs)
    Ctl.GetType().GetMethod(Method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Ctl, New Object() {e})
  End Sub

  Friend Function OpenMain() As F_MetaMain
    Dim F As New F_MetaMain()
    F.Show()
    Application.DoEvents()
    Return F
  End Function

  ''' <summary>Types File into the config box and clicks LOAD; returns the message box's text ("" for none).</summary>
  Friend Function LoadConfig(ByVal F As F_MetaMain, ByVal File As String) As String
    F.TXT_DBSelect_FullName.Text = File
    Return MessageOf(AddressOf F.CMD_DBSelect_OpenDatabase.PerformClick)
  End Function

  Friend Sub LoadTestDB(ByVal F As F_MetaMain, ByVal File As String)
    F.TXT_TestClass_DBFullName.Text = File
    F.CMD_TestClass_DBLoad.PerformClick()
  End Sub

  Friend Sub LoadBoth(ByVal F As F_MetaMain)
    LoadConfig(F, Sample("Config.mdb"))
    LoadTestDB(F, Sample("TestData.mdb"))
  End Sub

  Friend Function Node(ByVal F As F_MetaMain, ByVal ParamArray Path() As Integer) As TreeNode
    Dim Nodes As TreeNodeCollection = F.TREE_Full.Nodes
    Dim Found As TreeNode = Nothing
    For Each i As Integer In Path
      Found = Nodes(i)
      Nodes = Found.Nodes
    Next
    Return Found
  End Function

  ''' <summary>Right-clicks a tree node, as the user opens the context menu.</summary>
  Friend Sub RightClick(ByVal F As F_MetaMain, ByVal N As TreeNode)
    Raise(F.TREE_Full, "OnMouseUp", New MouseEventArgs(MouseButtons.Right, 1, N.Bounds.X + 2, N.Bounds.Y + 2, 0))
    Application.DoEvents()
  End Sub

  ''' <summary>Runs Click; a modal window it opens is handed to Answer, which must close it.</summary>
  Friend Sub OnModal(ByVal Click As Action, ByVal Answer As Action(Of Form))
    Dim Ticker As New Timer()
    Ticker.Interval = 50
    AddHandler Ticker.Tick, Sub()
                              For Each Open As Form In Application.OpenForms
                                If Open.Modal Then
                                  Ticker.Stop()
                                  Answer(Open)
                                  Exit For
                                End If
                              Next
                            End Sub
    Ticker.Start()
    Click()
    Ticker.Dispose()
  End Sub

  Friend Function MessageOf(ByVal Click As Action) As String
    Dim Text As String = ""
    OnModal(Click, Sub(Box)
                     Text = CStr(Field(Box, "msgbox_text"))
                     Box.Close()
                   End Sub)
    Return Text
  End Function

End Module
