''' <summary>
''' Message log of the application: every message is recorded with an ID that grows by one, so a
''' caller notes MessagesLastID before a piece of work and asks afterwards what was recorded since.
''' </summary>
Public Module TORTERIOMessaging

  <Flags()> _
  Public Enum MsgTypes
    ERR = 1
    MsgBox = 2
    All = ERR Or MsgBox
  End Enum

  Private Class Message
    Friend ID As Long
    Friend Text As String
    Friend Source As String
    Friend MsgType As MsgTypes
    Friend ErrNumber As Integer
    Friend ErrDescription As String
    Friend Tag As Object
  End Class

  Private pMessages As New List(Of Message)

  '===================================================================================================================
  '||                Methods
  '===================================================================================================================
  ''' <summary>
  ''' Records a message. ErrorInfo is an ErrObject, an Exception or Nothing; its number and
  ''' description are kept. WriteTrace also writes the message to the trace output, and Tag is any
  ''' object the caller attaches to the message.
  ''' </summary>
  Public Sub MessageAdd(ByVal Text As String, ByVal Source As String, ByVal ErrorInfo As Object, _
                        ByVal MsgType As MsgTypes, ByVal WriteTrace As Boolean, ByVal Tag As Object)
    Dim Msg As New Message
    Msg.ID = pMessages.Count + 1
    Msg.Text = Text
    Msg.Source = Source
    Msg.MsgType = MsgType
    Msg.Tag = Tag
    If TypeOf ErrorInfo Is ErrObject Then
      Msg.ErrNumber = DirectCast(ErrorInfo, ErrObject).Number
      Msg.ErrDescription = DirectCast(ErrorInfo, ErrObject).Description
    ElseIf TypeOf ErrorInfo Is Exception Then
      Msg.ErrNumber = DirectCast(ErrorInfo, Exception).HResult
      Msg.ErrDescription = DirectCast(ErrorInfo, Exception).Message
    End If
    pMessages.Add(Msg)
    If WriteTrace Then Trace.WriteLine(MessageText(Msg, True, True, True))
  End Sub

  ''' <summary>The ID of the last message recorded of those types (0 when there is none).</summary>
  Public Function MessagesLastID(ByVal MsgType As MsgTypes) As Long
    Dim Msg As Message = pMessages.FindLast(Function(m) (m.MsgType And MsgType) <> 0)
    If Msg Is Nothing Then Return 0
    Return Msg.ID
  End Function

  ''' <summary>True when a message of type ERR (All includes it) was recorded after ID.</summary>
  Public Function MessagesErrOccured(ByVal ID As Long) As Boolean
    Return MessagesLastID(MsgTypes.ERR) > ID
  End Function

  ''' <summary>
  ''' Shows the messages of those types recorded after ID in one message box, owned by Owner (a
  ''' window, or Nothing). ShowID, ShowSource and ShowErrInfo add those details to each line.
  ''' </summary>
  Public Sub MessagesShow(ByVal ID As Long, ByVal MsgType As MsgTypes, ByVal Owner As Object, _
                          ByVal ShowID As Boolean, ByVal ShowSource As Boolean, ByVal ShowErrInfo As Boolean)
    Dim Lines As New List(Of String)
    For Each Msg As Message In pMessages
      If Msg.ID > ID AndAlso (Msg.MsgType And MsgType) <> 0 Then
        Lines.Add(MessageText(Msg, ShowID, ShowSource, ShowErrInfo))
      End If
    Next
    If Lines.Count > 0 Then
      MessageBox.Show(TryCast(Owner, IWin32Window), String.Join(vbCrLf, Lines.ToArray()), Application.ProductName)
    End If
  End Sub

  Private Function MessageText(ByVal Msg As Message, ByVal ShowID As Boolean, ByVal ShowSource As Boolean, ByVal ShowErrInfo As Boolean) As String
    Dim Text As String = Msg.Text
    If ShowID Then Text = "#" & Msg.ID & " " & Text
    If ShowSource Then Text &= " (" & Msg.Source & ")"
    If ShowErrInfo AndAlso Msg.ErrNumber <> 0 Then Text &= " [" & Msg.ErrNumber & ": " & Msg.ErrDescription & "]"
    Return Text
  End Function

End Module
