Imports System.ComponentModel

Namespace TORTERIOTypeDescriptor

  ''' <summary>
  ''' A class built at run time: properties are added by name and shown by a PropertyGrid in the
  ''' order added, with their display name, description, category, type and value list.
  ''' </summary>
  Public Class TORTERIOTypeDesc
    Implements ICustomTypeDescriptor

    ''' <summary>
    ''' Returned to the grid by GetPropertyOwner as the component; the descriptors never read values
    ''' from it, because each descriptor keeps its own value.
    ''' </summary>
    Private pOwner As Object
    ''' <summary>
    ''' Starts empty. Both GetProperties overloads return this same collection, so the grid lists
    ''' the properties in the order AddProperty added them.
    ''' </summary>
    Private pProperties As New PropertyDescriptorCollection(Nothing)

    ''' <summary>Owner is the object that holds the values for the grid; Nothing means this one.</summary>
    Public Sub New(ByVal Owner As Object)
      pOwner = Owner
    End Sub

    ''' <summary>
    ''' Adds a property. With ValueList the grid offers those texts; with ValueIDs too (same index)
    ''' the value kept is the ID and the grid shows and takes the text at the ID's index.
    ''' </summary>
    Public Sub AddProperty(ByVal Name As String, ByVal DisplayName As String, ByVal Type As System.Type, _
                           ByVal Description As String, ByVal Value As Object, ByVal Category As String, _
                           ByVal ValueList() As String, ByVal ValueIDs() As Integer, ByVal IsReadOnly As Boolean)
      ' The descriptor copies Value and builds its converter now. Later changes to ValueList or
      ' ValueIDs are not seen, except through the shared array references.
      pProperties.Add(New TORTERIOPropDesc(Name, DisplayName, Type, Description, Value, Category, ValueList, ValueIDs, IsReadOnly))
    End Sub

    ''' <summary>
    ''' Reads and writes the descriptor's stored value directly, with no converter in between. A
    ''' value-list property therefore gives its ID here, for example 3, not its text "Blue". A name
    ''' that was never added makes the cast give Nothing, and the pValue access then throws
    ''' NullReferenceException.
    ''' </summary>
    Default Public Property Item(ByVal Name As String) As Object
      Get
        Return DirectCast(pProperties(Name), TORTERIOPropDesc).pValue
      End Get
      Set(ByVal Value As Object)
        ' Unlike TORTERIOPropDesc.SetValue, this assignment raises no ValueChanged notification.
        DirectCast(pProperties(Name), TORTERIOPropDesc).pValue = Value
      End Set
    End Property

    Public Function GetProperties() As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
      Return pProperties
    End Function

    ''' <summary>
    ''' The attribute filter is ignored, so every added property is listed whatever attributes the
    ''' caller asks for.
    ''' </summary>
    Public Function GetProperties(ByVal Attributes() As Attribute) As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
      Return pProperties
    End Function

    Public Function GetPropertyOwner(ByVal PD As PropertyDescriptor) As Object Implements ICustomTypeDescriptor.GetPropertyOwner
      ' The component the grid passes back to GetValue and SetValue is whatever this returns, and
      ' the descriptors ignore it.
      If pOwner Is Nothing Then Return Me
      Return pOwner
    End Function

    Public Function GetAttributes() As AttributeCollection Implements ICustomTypeDescriptor.GetAttributes
      ' This and the following members pass True as noCustomTypeDescriptor. That makes
      ' TypeDescriptor describe the class itself instead of calling back into this
      ' ICustomTypeDescriptor, which would otherwise recurse.
      Return TypeDescriptor.GetAttributes(Me, True)
    End Function

    Public Function GetClassName() As String Implements ICustomTypeDescriptor.GetClassName
      Return TypeDescriptor.GetClassName(Me, True)
    End Function

    Public Function GetComponentName() As String Implements ICustomTypeDescriptor.GetComponentName
      Return TypeDescriptor.GetComponentName(Me, True)
    End Function

    Public Function GetConverter() As TypeConverter Implements ICustomTypeDescriptor.GetConverter
      Return TypeDescriptor.GetConverter(Me, True)
    End Function

    Public Function GetDefaultEvent() As EventDescriptor Implements ICustomTypeDescriptor.GetDefaultEvent
      Return TypeDescriptor.GetDefaultEvent(Me, True)
    End Function

    Public Function GetDefaultProperty() As PropertyDescriptor Implements ICustomTypeDescriptor.GetDefaultProperty
      ' No property is marked as the default one.
      Return Nothing
    End Function

    Public Function GetEditor(ByVal EditorBaseType As System.Type) As Object Implements ICustomTypeDescriptor.GetEditor
      Return TypeDescriptor.GetEditor(Me, EditorBaseType, True)
    End Function

    Public Function GetEvents() As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
      Return TypeDescriptor.GetEvents(Me, True)
    End Function

    Public Function GetEvents(ByVal Attributes() As Attribute) As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
      Return TypeDescriptor.GetEvents(Me, Attributes, True)
    End Function

    ' ******************************************************************************************************************
    ' *                One added property, holding its own value
    ' ******************************************************************************************************************
    Private Class TORTERIOPropDesc
      Inherits PropertyDescriptor

      Friend pValue As Object
      Private pType As System.Type
      Private pReadOnly As Boolean
      Private pConverter As TypeConverter

      Friend Sub New(ByVal Name As String, ByVal DisplayName As String, ByVal Type As System.Type, _
                     ByVal Description As String, ByVal Value As Object, ByVal Category As String, _
                     ByVal ValueList() As String, ByVal ValueIDs() As Integer, ByVal IsReadOnly As Boolean)
        ' These three attributes give the grid's label, help text and group. For example, display
        ' name "Article No." and category "Keys".
        MyBase.New(Name, New Attribute() {New DisplayNameAttribute(DisplayName), _
          New DescriptionAttribute(Description), New CategoryAttribute(Category)})
        pValue = Value
        ' A type that System.Type.GetType did not find is shown as Object.
        pType = If(Type, GetType(Object))
        pReadOnly = IsReadOnly
        ' A value list gets its own converter. Otherwise the standard converter of the type parses
        ' the grid's text, for example Int32Converter for Integer. The converter is fixed for the
        ' life of the descriptor.
        If ValueList IsNot Nothing Then
          pConverter = New ValueListConverter(ValueList, ValueIDs)
        Else
          pConverter = TypeDescriptor.GetConverter(pType)
        End If
      End Sub

      Public Overrides ReadOnly Property Converter() As TypeConverter
        Get
          Return pConverter
        End Get
      End Property

      Public Overrides ReadOnly Property ComponentType() As System.Type
        Get
          Return GetType(TORTERIOTypeDesc)
        End Get
      End Property

      Public Overrides ReadOnly Property IsReadOnly() As Boolean
        Get
          Return pReadOnly
        End Get
      End Property

      Public Overrides ReadOnly Property PropertyType() As System.Type
        Get
          Return pType
        End Get
      End Property

      Public Overrides Function GetValue(ByVal Component As Object) As Object
        ' The value lives in the descriptor, not in Component, so every object handed to the grid
        ' for this descriptor sees the same value.
        Return pValue
      End Function

      Public Overrides Sub SetValue(ByVal Component As Object, ByVal Value As Object)
        pValue = Value
        ' Notifies handlers registered through AddValueChanged for this component.
        OnValueChanged(Component, EventArgs.Empty)
      End Sub

      Public Overrides Function CanResetValue(ByVal Component As Object) As Boolean
        ' With no reset and ShouldSerializeValue False, the grid offers no Reset and does not show
        ' the value as changed from a default.
        Return False
      End Function

      Public Overrides Sub ResetValue(ByVal Component As Object)
      End Sub

      Public Overrides Function ShouldSerializeValue(ByVal Component As Object) As Boolean
        Return False
      End Function
    End Class

    ' ******************************************************************************************************************
    ' *                The choices of a property with a value list
    ' ******************************************************************************************************************
    Private Class ValueListConverter
      Inherits TypeConverter

      ''' <summary>
      ''' Parallel arrays. The ID at index i stands for the text at index i. pValueIDs may be
      ''' Nothing, and then the texts themselves are the values.
      ''' </summary>
      Private pValueList() As String
      Private pValueIDs() As Integer

      Friend Sub New(ByVal ValueList() As String, ByVal ValueIDs() As Integer)
        pValueList = ValueList
        pValueIDs = ValueIDs
      End Sub

      ''' <summary>
      ''' Makes the grid show a drop-down. GetStandardValuesExclusive is not overridden, so it stays
      ''' False, and text outside the list can still be typed.
      ''' </summary>
      Public Overrides Function GetStandardValuesSupported(ByVal Context As ITypeDescriptorContext) As Boolean
        Return True
      End Function

      ''' <summary>The IDs where there are any (shown as their texts), else the texts.</summary>
      Public Overrides Function GetStandardValues(ByVal Context As ITypeDescriptorContext) As StandardValuesCollection
        ' With IDs, the drop-down holds Integers that the grid renders through ConvertTo. For
        ' example, IDs {1,2,3} with texts {"Red","Green","Blue"} show as Red, Green and Blue.
        If pValueIDs IsNot Nothing Then Return New StandardValuesCollection(pValueIDs)
        Return New StandardValuesCollection(pValueList)
      End Function

      Public Overrides Function CanConvertFrom(ByVal Context As ITypeDescriptorContext, ByVal SourceType As System.Type) As Boolean
        Return SourceType Is GetType(String) OrElse MyBase.CanConvertFrom(Context, SourceType)
      End Function

      ''' <summary>A text of the list becomes the ID at its index; any other value stays as it is.</summary>
      Public Overrides Function ConvertFrom(ByVal Context As ITypeDescriptorContext, ByVal Culture As Globalization.CultureInfo, ByVal Value As Object) As Object
        ' The match is exact and case-sensitive, through Equals. "Blue" at index 2 becomes ID 3.
        ' Without IDs, or for a text not in the list (Index -1), the string is returned as typed,
        ' even for an Integer property.
        Dim Index As Integer = Array.IndexOf(pValueList, Value)
        If pValueIDs IsNot Nothing AndAlso Index >= 0 AndAlso Index < pValueIDs.Length Then Return pValueIDs(Index)
        Return Value
      End Function

      ''' <summary>An ID of the list shows as the text at its index.</summary>
      Public Overrides Function ConvertTo(ByVal Context As ITypeDescriptorContext, ByVal Culture As Globalization.CultureInfo, ByVal Value As Object, ByVal DestinationType As System.Type) As Object
        If pValueIDs IsNot Nothing AndAlso DestinationType Is GetType(String) AndAlso TypeOf Value Is Integer Then
          ' Only Integer values are looked up. An ID that is not in pValueIDs, such as 7, gets
          ' Index -1 and falls through to the base conversion, which shows "7".
          Dim Index As Integer = Array.IndexOf(pValueIDs, CInt(Value))
          If Index >= 0 AndAlso Index < pValueList.Length Then Return pValueList(Index)
        End If
        ' Also covers a list without IDs, where the value is already its text.
        Return MyBase.ConvertTo(Context, Culture, Value, DestinationType)
      End Function
    End Class

  End Class

End Namespace
