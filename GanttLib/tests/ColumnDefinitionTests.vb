Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Soap
Imports GanttLib
Imports Xunit

''' <summary>
''' Round-trips both kinds of column definition through their type converters, and both definition
''' lists through SOAP, checking that each stored property comes back.
''' </summary>
Public Class ColumnDefinitionTests

    <Fact>
    Public Sub FixedDefinitionConvertsToTextAndBytesAndBack()
        ' Mono's SoapFormatter can't read back a DateTime inside an ISerializable object, so the
        ' round trips use the Hour column, whose initial value is an Integer.
        Dim Definition As FixedColumnDefinition = Fixed()(1)
        ' The shared Hour definition is built with a width of -1, so the 40 checked after the
        ' round trip can only come from this setting.
        Definition.Color = Color.Khaki
        Definition.Hidden = True
        Definition.PreferredWidth = 40
        ' The converter is looked up from the definition's type, so this IsType check confirms
        ' that the type is tied to FixedColumnDefinitionConverter.
        Dim Converter As TypeConverter = TypeDescriptor.GetConverter(Definition)
        Assert.IsType(Of FixedColumnDefinitionConverter)(Converter)
        Assert.True(Converter.CanConvertFrom(GetType(String)))
        Assert.True(Converter.CanConvertFrom(GetType(Byte())))
        ' Each target format is tried in turn: ConvertTo must return exactly the requested type,
        ' and ConvertFrom must accept that value back.
        For Each Target As Type In New Type() {GetType(String), GetType(Byte())}
            Dim Stored As Object = Converter.ConvertTo(Definition, Target)
            Assert.IsType(Target, Stored)
            Dim Back As FixedColumnDefinition = CType(Converter.ConvertFrom(Stored), FixedColumnDefinition)
            Assert.Equal("Hour", Back.ColumnName)
            Assert.Equal(GetType(Integer), Back.Type)
            Assert.True(Back.Hidden)
            ' Colors are compared by ARGB value because a Color that is read back need not equal
            ' Color.Khaki as a named colour.
            Assert.Equal(Color.Khaki.ToArgb(), Back.Color.ToArgb())
            Assert.Equal(40, Back.PreferredWidth)
            ' NumberOfElements, InitialValue and IsTimeColumn are the Hour constructor values 4, 9
            ' and True, which GanttData uses to build its rows.
            Assert.Equal(4, Back.NumberOfElements)
            Assert.Equal(9, Back.InitialValue)
            Assert.True(Back.IsTimeColumn)
            Assert.NotNull(Back.EvaluateFunction)
        Next
    End Sub

    <Fact>
    Public Sub ItemDefinitionConvertsToTextAndBytesAndBack()
        ' Items()(2) is Note, the shared definition with Hidden, AllowDbNull and ReadOnly all
        ' True, a "-" default and a width of 30, so each flag is checked in its True state.
        Dim Definition As ItemColumnDefinition = Items()(2)
        Dim Converter As TypeConverter = TypeDescriptor.GetConverter(Definition)
        Assert.IsType(Of ItemColumnDefinitionConverter)(Converter)
        For Each Target As Type In New Type() {GetType(String), GetType(Byte())}
            Dim Back As ItemColumnDefinition = CType(Converter.ConvertFrom(Converter.ConvertTo(Definition, Target)), ItemColumnDefinition)
            Assert.Equal("Note", Back.ColumnName)
            Assert.Equal(GetType(String), Back.Type)
            Assert.True(Back.Hidden)
            Assert.Equal(30, Back.PreferredWidth)
            Assert.True(Back.AllowDbNull)
            Assert.True(Back.ReadOnly)
            Assert.Equal("-", Back.DefaultValue)
        Next
        ' A converter hands a definition through and turns Nothing into Nothing.
        Assert.Null(Converter.ConvertTo(Nothing, GetType(String)))
        ' The three-argument overload is called with no context, no culture and a Nothing value.
        Assert.Null(Converter.ConvertFrom(Nothing, Nothing, Nothing))
    End Sub

    ''' <summary>
    ''' Serializes whole definition lists with SoapFormatter and checks that the count, the order
    ''' and each entry's values survive.
    ''' </summary>
    <Fact>
    Public Sub DefinitionListsSerializeWithTheirItems()
        Dim FixedList As FixedColumnDefinitionList = Fixed()
        ' Remove(0) drops Day, so with the two additions the list holds Hour, a second Hour with
        ' width -1, and Slot; the count of 3 below confirms this.
        FixedList.Remove(0)
        FixedList.Add(New FixedColumnDefinition("Hour", GetType(Integer), False, Nothing, 4, True, 9, Nothing, Nothing, -1))
        ' A column that is not a time column stays one.
        FixedList.Add(New FixedColumnDefinition("Slot", GetType(Integer), False, Nothing, 2, False, 0, Nothing, Nothing, -1))
        ' FixedBack(1) is the added Hour, so its values are checked there.
        Dim FixedBack As FixedColumnDefinitionList = CType(RoundTrip(FixedList), FixedColumnDefinitionList)
        Assert.Equal(3, FixedBack.Count)
        Assert.Equal("Hour", FixedBack(1).ColumnName)
        Assert.Equal(4, FixedBack(1).NumberOfElements)
        Assert.Equal(9, FixedBack(1).InitialValue)
        Assert.True(FixedBack(1).IsTimeColumn)
        Assert.False(FixedBack(2).IsTimeColumn)

        Dim ItemList As ItemColumnDefinitionList = Items()
        ' Memo has a Nothing default, which must come back as Nothing.
        ItemList.Add(New ItemColumnDefinition("Memo", GetType(String), False, Nothing, True, Nothing, -1, False))
        Dim ItemsBack As ItemColumnDefinitionList = CType(RoundTrip(ItemList), ItemColumnDefinitionList)
        Assert.Equal(4, ItemsBack.Count)
        Assert.Equal("Busy", ItemsBack(0).ColumnName)
        Assert.Equal(False, ItemsBack(0).DefaultValue)
        Assert.True(ItemsBack(2).ReadOnly)
        Assert.Null(ItemsBack(3).DefaultValue)

        ' The list's own SOAP text builds an equal list.
        Dim Text As String = Items().Serialize()
        ' The String constructor reads the text that Serialize wrote, a second path besides
        ' RoundTrip.
        Dim FromText As New ItemColumnDefinitionList(Text)
        Assert.Equal("Task", FromText(1).ColumnName)
    End Sub

    ''' <summary>
    ''' Writes the object into memory with SoapFormatter and reads it straight back.
    ''' </summary>
    Private Function RoundTrip(ByVal List As Object) As Object
        Dim Formatter As New SoapFormatter
        Using Stream As New MemoryStream
            Formatter.Serialize(Stream, List)
            ' Serializing leaves the stream at its end, so without this reset Deserialize would
            ' find nothing to read.
            Stream.Position = 0
            Return Formatter.Deserialize(Stream)
        End Using
    End Function
End Class
