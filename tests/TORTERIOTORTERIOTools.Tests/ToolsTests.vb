Imports System.ComponentModel

''' <summary>The message log and the run-time class that the jobs rest on.</summary>
Public Class ToolsTests

  ''' <summary>
  ''' IDs run in sequence: the MsgBox message takes ID+1 and adds no error, while the All message
  ''' with an exception takes ID+2 and counts under both ERR and MsgBox.
  ''' </summary>
  <Fact()> Public Sub Messages_ErrOccuredCountsErrAndAllAfterID_NotMsgBox()
    Dim ID As Long = MessagesLastID(MsgTypes.All)
    MessageAdd("no connection string", "test", Nothing, MsgTypes.MsgBox, False, Nothing)
    Assert.False(MessagesErrOccured(ID))
    Assert.Equal(ID + 1, MessagesLastID(MsgTypes.MsgBox))
    Assert.True(MessagesLastID(MsgTypes.ERR) <= ID)
    MessageAdd("failed", "test", New InvalidOperationException("why"), MsgTypes.All, False, Nothing)
    Assert.True(MessagesErrOccured(ID))
    Assert.Equal(ID + 2, MessagesLastID(MsgTypes.ERR))
    Assert.Equal(ID + 2, MessagesLastID(MsgTypes.MsgBox))
    ' MessagesErrOccured looks only past the given ID, so the error at ID+2 is not found from
    ' ID+2.
    Assert.False(MessagesErrOccured(ID + 2))
  End Sub

  <Fact()> Public Sub TypeDesc_MapsIDsAndTextsBothWays_SetsValuesByName()
    Dim TD As New TORTERIOTypeDesc(Nothing)
    ' Texts pair with values by position, so the default 2 reads as Green and Blue stores 3.
    TD.AddProperty("Color", "Colour", GetType(Integer), "", 2, "Look", {"Red", "Green", "Blue"}, {1, 2, 3}, False)
    ' A Nothing type is exposed as Object, and the DBNull default converts to an empty string.
    TD.AddProperty("Unknown", "Unknown", Nothing, "", DBNull.Value, "", Nothing, Nothing, True)
    Dim Color As PropertyDescriptor = TD.GetProperties()("Color")
    Assert.Equal("Green", Color.Converter.ConvertToString(TD("Color")))
    Color.SetValue(TD, Color.Converter.ConvertFromString("Blue"))
    Assert.Equal(3, CInt(TD("Color")))
    TD("Color") = 1
    Assert.Equal("Red", Color.Converter.ConvertToString(Color.GetValue(TD)))
    Dim Unknown As PropertyDescriptor = TD.GetProperties()("Unknown")
    Assert.Equal(GetType(Object), Unknown.PropertyType)
    Assert.True(Unknown.IsReadOnly)
    Assert.Equal("", Unknown.Converter.ConvertToString(TD("Unknown")))
  End Sub

End Class
