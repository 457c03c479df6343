Option Explicit On 

Imports System
Imports System.IO
Imports System.Collections
Imports System.Drawing
Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.Serialization
Imports System.Text
Imports ObjectDumper

''' <summary>
''' Typed list of FixedColumnDefinition that serializes itself as a single string under the key
''' "FixedValues", built by ObjectDumper.ObjectToString.Serialize from the inner ArrayList and read
''' back by its Deserialize.
''' </summary>
<Serializable()> Public Class FixedColumnDefinitionList
    Inherits CollectionBase
    Implements ISerializable
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Expects a string that deserializes to an ArrayList; an element that is not a
    ''' FixedColumnDefinition makes the For Each cast throw, and the exception is rethrown
    ''' unchanged.
    ''' </summary>
    Public Sub New(ByVal SoapString As String)
        Try
            Dim MyList As ArrayList = CType(ObjectDumper.ObjectToString.Deserialize(SoapString), ArrayList)
            Me.Clear()
            For Each v As FixedColumnDefinition In MyList
                Me.Add(v)
            Next
        Catch e As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Called by the formatter during deserialization; the key read here must match the one written
    ''' by GetObjectData.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        Dim FixedValues As String = CStr(info.GetValue("FixedValues", GetType(String)))
        Dim MyList As ArrayList = CType(ObjectDumper.ObjectToString.Deserialize(FixedValues), ArrayList)
        Me.Clear()
        For Each v As FixedColumnDefinition In MyList
            Me.Add(v)
        Next
        FixedValues = Nothing
        MyList = Nothing
        System.GC.Collect()
    End Sub

    ''' <summary>
    ''' Writes the whole inner list as one string, so the elements' own GetObjectData runs inside
    ''' ObjectToString.Serialize rather than in the outer formatter.
    ''' </summary>
    Public Overridable Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
        info.AddValue("FixedValues", ObjectDumper.ObjectToString.Serialize(Me.InnerList))
        System.GC.Collect()
    End Sub

    ''' <summary>
    ''' The getter checks the range itself and throws IndexOutOfRangeException; the setter does no
    ''' check and leaves a bad index to the underlying list.
    ''' </summary>
    Default Public Property Item(ByVal ItemNumber As Integer) As FixedColumnDefinition
        Get
            If ItemNumber < 0 Or ItemNumber >= Me.List.Count Then
                Throw New System.IndexOutOfRangeException
            Else
                Return CType(Me.List.Item(ItemNumber), FixedColumnDefinition)
            End If
        End Get
        Set(ByVal Value As FixedColumnDefinition)
            Me.List.Item(ItemNumber) = Value
        End Set
    End Property

    ''' <summary>
    ''' With Count 3 only indexes 0 to 2 pass; anything else raises a plain Exception rather than an
    ''' index exception.
    ''' </summary>
    Public Sub Remove(ByVal index As Integer)
        If index > Count - 1 Or index < 0 Then
            Throw New System.Exception("Index not valid!")
        Else
            List.RemoveAt(index)
        End If
    End Sub

    ''' <summary>
    ''' Nothing is dropped without error, so Add never puts Nothing into the list.
    ''' </summary>
    Public Sub Add(ByVal Item As FixedColumnDefinition)
        If Item Is Nothing Then Exit Sub
        Me.List.Add(Item)
    End Sub

    ''' <summary>
    ''' The argument is ignored; the result is always the element count.
    ''' </summary>
    Public Function GetLength(ByVal i As Integer) As Integer
        Return Me.Count
    End Function
End Class

''' <summary>
''' Same typed-list pattern as FixedColumnDefinitionList, but it stores its data under "ItemValues"
''' and uses its own SOAP Serialize and Deserialize, which map bytes to characters one to one.
''' </summary>
<Serializable()> Public Class ItemColumnDefinitionList
    Inherits CollectionBase
    Implements ISerializable
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Deserialize takes its argument ByRef and sets it to Nothing, which clears only this ByVal
    ''' parameter, not the caller's string.
    ''' </summary>
    Public Sub New(ByVal SoapString As String)
        Dim MyList As ArrayList
        Dim v As ItemColumnDefinition
        Try
            MyList = CType(Deserialize(SoapString), ArrayList)
            Me.Clear()
            For Each v In MyList
                Me.Add(v)
            Next
        Catch e As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Reads the string that GetObjectData stored under "ItemValues" and rebuilds the list from it.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        Dim ItemValues As String = CStr(info.GetValue("ItemValues", GetType(String)))
        Dim MyList As ArrayList = CType(Deserialize(ItemValues), ArrayList)
        Me.Clear()
        Dim v As ItemColumnDefinition
        For Each v In MyList
            Me.Add(v)
        Next
    End Sub

    Public Overridable Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
        info.AddValue("ItemValues", Me.Serialize())
    End Sub

    ''' <summary>
    ''' SOAP-formats the inner list into memory, then turns each byte into one character with Chr;
    ''' Deserialize reverses this with Asc, and both use the system ANSI code page for values above
    ''' 127.
    ''' </summary>
    Public Function Serialize() As String
        Dim MyBytes As Byte()
        Dim MyFormatter As Formatters.Soap.SoapFormatter
        Dim MyStream As IO.MemoryStream
        Dim MyString As StringBuilder
        Dim MyIndex As Integer
        ' Only the starting capacity; the stream and the builder both grow past 64 KB when needed.
        Const Size As Integer = 65536
        MyStream = New IO.MemoryStream(Size)
        MyString = New StringBuilder(Size)
        MyFormatter = New Formatters.Soap.SoapFormatter
        MyFormatter.Serialize(MyStream, Me.InnerList)
        ' MemoryStream still allows ToArray after Close, so the bytes remain readable here.
        MyStream.Close()
        MyBytes = MyStream.ToArray()
        For MyIndex = 0 To MyBytes.Length - 1
            ' Zero bytes are left out of the string, and Deserialize adds just one zero back at
            ' the end.
            If MyBytes(MyIndex) <> 0 Then MyString.Append(Chr(MyBytes(MyIndex)))
        Next
        Serialize = MyString.ToString()
        MyBytes = Nothing
        MyString = Nothing
        System.GC.Collect()
    End Function

    ''' <summary>
    ''' Rebuilds the byte array from the characters of the string and hands it to a SoapFormatter;
    ''' for example, "abc" becomes the bytes 97, 98, 99 followed by one trailing 0.
    ''' </summary>
    Public Function Deserialize(ByRef s As String) As Object
        Dim MyBytes As Byte()
        Dim MyFormatter As Formatters.Soap.SoapFormatter
        Dim MyStream As IO.MemoryStream
        Dim MyIndex As Integer
        Dim MyObject As Object
        ' ReDim takes the upper bound, so the array has s.Length + 1 slots, one more than the
        ' string.
        ReDim MyBytes(s.Length)
        For MyIndex = 0 To s.Length - 1
            MyBytes(MyIndex) = Asc(s.Chars(MyIndex))
        Next
        ' After the loop MyIndex equals s.Length, so this fills the extra last slot with zero.
        MyBytes(MyIndex) = 0
        MyStream = New IO.MemoryStream(MyBytes)
        MyFormatter = New Formatters.Soap.SoapFormatter
        MyObject = MyFormatter.Deserialize(MyStream)
        MyStream.Close()
        MyBytes = Nothing
        ' Because s is ByRef, the variable the caller passed is set to Nothing.
        s = Nothing
        GC.Collect()
        Deserialize = MyObject
    End Function

    ''' <summary>
    ''' The getter throws IndexOutOfRangeException for an index outside 0 to Count - 1; the setter
    ''' relies on the inner list to reject a bad index.
    ''' </summary>
    Default Public Property Item(ByVal ItemNumber As Integer) As ItemColumnDefinition
        Get
            If ItemNumber < 0 Or ItemNumber >= Me.List.Count Then
                Throw New System.IndexOutOfRangeException
            Else
                Return CType(Me.List.Item(ItemNumber), ItemColumnDefinition)
            End If
        End Get
        Set(ByVal Value As ItemColumnDefinition)
            Me.List.Item(ItemNumber) = Value
        End Set
    End Property

    ''' <summary>
    ''' Accepts only 0 to Count - 1 and throws a plain Exception for any other index.
    ''' </summary>
    Public Sub Remove(ByVal index As Integer)
        If index > Count - 1 Or index < 0 Then
            Throw New System.Exception("Index not valid!")
        Else
            List.RemoveAt(index)
        End If
    End Sub

    ''' <summary>
    ''' Nothing is ignored, so Add never stores a Nothing element.
    ''' </summary>
    Public Sub Add(ByVal Item As ItemColumnDefinition)
        If Item Is Nothing Then Exit Sub
        Me.List.Add(Item)
    End Sub

    ''' <summary>
    ''' The parameter is not used; the result is the number of items.
    ''' </summary>
    Public Function GetLength(ByVal i As Integer) As Integer
        Return Me.Count
    End Function

End Class

''' <summary>
''' Base for both column kinds. GetObjectData writes the name, the type as an assembly-qualified
''' name, the hidden flag as an integer, the preferred width and the color as ARGB; the header
''' delegate is never written, so it is Nothing after deserialization.
''' </summary>
<Serializable()> Public MustInherit Class ColumnDefinition
    Implements ISerializable
    Protected privName As String 'the name of this column
    Protected privType As System.Type ' the type of the values in this column
    ''' <summary>
    ''' Stored as -1 or 0; any nonzero value reads as hidden.
    ''' </summary>
    Protected privHidden As Integer 'True if hidden
    Protected privColor As Color    'Background color of the column
    Protected privHeaderFunction As CreateHeaderText
    ''' <summary>
    ''' The parameterless constructor sets this to -1.
    ''' </summary>
    Protected privPreferredWidth As Integer

    ''' <summary>
    ''' Type.GetType returns Nothing for a name it cannot resolve rather than throwing, so Type may
    ''' come back Nothing; other read errors are logged and rethrown.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        Try
            privName = CStr(info.GetValue("privName", GetType(String)))
            privType = Type.GetType(CStr(info.GetValue("privType", GetType(String))))
            privHidden = info.GetInt32("privHidden")
            privPreferredWidth = info.GetInt32("privPreferredWidth")
            privColor = Color.FromArgb(CInt(info.GetValue("privColor", GetType(Integer))))
            privHeaderFunction = Nothing
        Catch e As Exception
            ' The log file is chosen by runtime type, so FixedColumnDefinition failures go to a
            ' different file from all others.
            Dim Log As FileDumper
            If TypeOf (Me) Is FixedColumnDefinition Then
                Log = New FileDumper("c:\log2.txt")
            Else
                Log = New FileDumper("c:\log.txt")
            End If
            Log.Dump("Deserialization Exception: " + e.Message())
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' privType.AssemblyQualifiedName throws a NullReferenceException when Type is Nothing.
    ''' </summary>
    Public Overridable Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
        info.AddValue("privName", privName)
        info.AddValue("privType", privType.AssemblyQualifiedName)
        info.AddValue("privHidden", privHidden)
        info.AddValue("privPreferredWidth", privPreferredWidth)
        info.AddValue("privColor", privColor.ToArgb())
    End Sub

    Public Sub New(ByVal Name As String, ByVal Type As System.Type, ByVal Hidden As Boolean, _
                   ByVal HeaderCreationFunction As CreateHeaderText, ByVal PreferredWidth As Integer)
        privName = Name
        privType = Type
        If Hidden = True Then privHidden = -1 Else privHidden = 0
        privColor = Color.White
        privHeaderFunction = HeaderCreationFunction
        privPreferredWidth = PreferredWidth
    End Sub

    ''' <summary>
    ''' Shared across instances, so each parameterless construction gets a name such as "ColumnName"
    ''' plus a number from 0 to Integer.MaxValue - 1; two columns can still get the same name.
    ''' </summary>
    Private Shared NameRandom As New Random
    Public Sub New()
        privName = "ColumnName" & CStr(NameRandom.Next(0, Integer.MaxValue))
        privType = GetType(String)
        privHidden = 0
        privPreferredWidth = -1
        privColor = Color.White
        privHeaderFunction = Nothing
    End Sub

    ''' <summary>
    ''' Copies the fields by name through Dumper.GetFieldValue; CInt turns a missing value into 0,
    ''' and the color assignment depends on late-bound conversion from Object.
    ''' </summary>
    Public Sub New(ByVal obj As Object)   'used for converting from old to new class type
        privName = CStr(Dumper.GetFieldValue(obj, "privName"))
        privType = CType(Dumper.GetFieldValue(obj, "privType"), System.Type)
        privHidden = CInt(Dumper.GetFieldValue(obj, "privHidden"))
        privPreferredWidth = CInt(Dumper.GetFieldValue(obj, "privPreferredWidth"))
        privColor = Dumper.GetFieldValue(obj, "privColor")
        privHeaderFunction = Nothing
    End Sub


    Public Property ColumnName() As String  'The column name
        Get
            Return privName
        End Get
        Set(ByVal Value As String)
            privName = Value
        End Set
    End Property

    Public Property Type() As System.Type         'The type of the values in this column
        Get
            Return privType
        End Get
        Set(ByVal Value As System.Type)
            privType = Value
        End Set
    End Property

    ''' <summary>
    ''' The flag is exposed as Boolean but kept as the -1 or 0 integer that is serialized.
    ''' </summary>
    Public Property Hidden() As Boolean
        Get
            If privHidden <> 0 Then Return True Else Return False
        End Get
        Set(ByVal Value As Boolean)
            If Value = True Then privHidden = -1 Else privHidden = 0
        End Set
    End Property

    Public Property Color() As Color
        Get
            Return privColor
        End Get
        Set(ByVal Value As Color)
            privColor = Value
        End Set
    End Property

    Public Property PreferredWidth() As Integer
        Get
            Return privPreferredWidth
        End Get
        Set(ByVal Value As Integer)
            privPreferredWidth = Value
        End Set
    End Property

    ''' <summary>
    ''' Without a header function it returns InitialText, or the column name when InitialText is
    ''' Nothing. For a column named "Start", HeaderText() gives "Start" and HeaderText("") gives "",
    ''' because an empty string is not Nothing. With a function, both values go to it unchanged.
    ''' </summary>
    Public Function HeaderText(ByVal InitialText As String) As String
        If privHeaderFunction Is Nothing Then
            If InitialText Is Nothing Then
                Return privName
            Else
                Return InitialText
            End If
        Else
            Return privHeaderFunction.Invoke(InitialText, privName)
        End If
    End Function

    Public Function HeaderText() As String
        Return HeaderText(Nothing)
    End Function

    ''' <summary>
    ''' Receives the caller's text, which may be Nothing, and the column name, and returns the
    ''' header to show.
    ''' </summary>
    Public Delegate Function CreateHeaderText(ByVal InitialText As String, ByVal ColumnName As String) As String
End Class

''' <summary>
''' Column holding per-item values, adding a nullability flag, a read-only flag and a default value
''' to the base fields.
''' </summary>
<Serializable(), TypeConverter(GetType(ItemColumnDefinitionConverter))> Public Class ItemColumnDefinition
    Inherits ColumnDefinition
    Protected privAllowDbNull As Boolean 'Is this column allowed to have null values
    Protected privReadOnly As Boolean 'is this column not changeable from inside the gantt chart
    Protected privDefaultValue As Object 'The initial value of this column

    ''' <summary>
    ''' The two flags are read back as integers, so CBool turns any nonzero value into True. The
    ''' default value is read with the type recorded under "privTypeName"; if that name cannot be
    ''' resolved, GetValue gets Nothing as its type and throws, and the error is logged and
    ''' rethrown.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)

        Try
            privAllowDbNull = CBool(info.GetValue("privAllowDbNull", GetType(System.Int32)))
            privReadOnly = CBool(info.GetValue("privReadOnly", GetType(System.Int32)))

            Dim TypeName As String = CStr(info.GetValue("privTypeName", GetType(String)))
            privDefaultValue = info.GetValue("privDefaultValue", Type.GetType(TypeName))
        Catch e As Exception
            Dim myLog As New FileDumper("c:\log.txt")
            myLog.Dump("Deserialization Exception: " + e.Message())
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Setting FullTypeName and AssemblyName makes the stream record GanttLib.ItemColumnDefinition
    ''' in assembly "GanttLib", whatever the runtime type of the instance.
    ''' </summary>
    Public Overrides Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        info.FullTypeName = "GanttLib.ItemColumnDefinition"
        info.AssemblyName = "GanttLib"

        MyBase.GetObjectData(info, context)

        ' Booleans are written as -1 or 0 to match what the deserialization constructor reads.
        info.AddValue("privAllowDbNull", If(privAllowDbNull = True, -1, 0))
        info.AddValue("privReadOnly", If(privReadOnly = True, -1, 0))
        ' A Nothing default is recorded as type Object, so reading it back requests an Object
        ' value.
        info.AddValue("privTypeName", If(privDefaultValue Is Nothing, GetType(Object), privDefaultValue.GetType).AssemblyQualifiedName)
        info.AddValue("privDefaultValue", privDefaultValue)
    End Sub

    Public Sub New(ByVal Name As String, ByVal Type As System.Type, ByVal Hidden As Boolean, _
                   ByVal HeaderCreationFunction As CreateHeaderText, ByVal AllowDbNull As Boolean, ByVal DefaultValue As Object, _
                         ByVal PreferredWidth As Integer, ByVal IsReadOnly As Boolean)
        MyBase.New(Name, Type, Hidden, HeaderCreationFunction, PreferredWidth)
        privAllowDbNull = AllowDbNull
        privDefaultValue = DefaultValue
        privReadOnly = IsReadOnly
    End Sub

    ''' <summary>
    ''' The implicit base call gives a random name and width -1; this then switches the type to
    ''' Boolean with a default of False.
    ''' </summary>
    Public Sub New()
        privType = GetType(Boolean)
        privDefaultValue = False
        privAllowDbNull = True
        privReadOnly = False
    End Sub

    ''' <summary>
    ''' CType of a missing field value (Nothing) to Boolean gives False.
    ''' </summary>
    Public Sub New(ByVal obj As Object)   'used for converting from old to new class type
        MyBase.New(obj)
        privDefaultValue = Dumper.GetFieldValue(obj, "privDefaultValue")
        privAllowDbNull = CType(Dumper.GetFieldValue(obj, "privAllowDbNull"), Boolean)
        privReadOnly = CType(Dumper.GetFieldValue(obj, "privReadOnly"), Boolean)
    End Sub

    Public Property AllowDbNull() As Boolean
        Get
            Return privAllowDbNull
        End Get
        Set(ByVal Value As Boolean)
            privAllowDbNull = Value
        End Set
    End Property

    ''' <summary>
    ''' Brackets are needed because ReadOnly is a keyword.
    ''' </summary>
    Public Property [ReadOnly]() As Boolean
        Get
            Return privReadOnly
        End Get
        Set(ByVal Value As Boolean)
            privReadOnly = Value
        End Set
    End Property

    Public Property DefaultValue() As Object
        Get
            Return privDefaultValue
        End Get
        Set(ByVal Value As Object)
            privDefaultValue = Value
        End Set
    End Property

End Class

''' <summary>
''' Column whose values are generated per element from InitialValue by EvaluateFunction. The
''' delegate and InitObject are never serialized, so after deserialization they fall back to
''' DefaultEvaluate and a new Object.
''' </summary>
<Serializable(), TypeConverter(GetType(FixedColumnDefinitionConverter))> Public Class FixedColumnDefinition
    Inherits ColumnDefinition
    Protected privNumberOfElements As Integer
    Protected privInitialValue As Object 'the first element 
    Protected privEvaluateFunction As EvaluateValue 'Dynamically evaluates a value
    Protected privInitObject As Object
    ''' <summary>
    ''' Kept as -1 or 0 and serialized as that integer.
    ''' </summary>
    Protected privIsTimeColumn As Integer

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)

        Try
            privNumberOfElements = info.GetInt32("privNumberOfElements")

            Dim TypeName As String = info.GetString("privTypeName")
            Dim Tmp As Integer

            ' The value is read with the type that GetObjectData recorded, which is Object when
            ' the initial value was Nothing.
            privInitialValue = info.GetValue("privInitialValue", Type.GetType(TypeName))

            ' Any stored nonzero value becomes -1, so later reads see only -1 or 0.
            Tmp = info.GetInt32("privIsTimeColumn")
            If Tmp <> 0 Then
                privIsTimeColumn = -1
            Else
                privIsTimeColumn = 0
            End If

            privEvaluateFunction = AddressOf DefaultEvaluate
            privInitObject = New Object
        Catch e As Exception
            Dim Log As New FileDumper("c:\log2.txt")
            Log.Dump("Deserialization Exception: " + e.Message())
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' As in ItemColumnDefinition, the stream records this type name and assembly regardless of the
    ''' actual runtime type.
    ''' </summary>
    Public Overrides Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        info.FullTypeName = "GanttLib.FixedColumnDefinition"
        info.AssemblyName = "GanttLib"

        MyBase.GetObjectData(info, context)

        info.AddValue("privNumberOfElements", privNumberOfElements)
        info.AddValue("privTypeName", If(privInitialValue Is Nothing, GetType(Object), privInitialValue.GetType).AssemblyQualifiedName)
        info.AddValue("privInitialValue", privInitialValue)
        info.AddValue("privIsTimeColumn", privIsTimeColumn)
    End Sub

    Public Sub New(ByVal Name As String, ByVal Type As System.Type, ByVal Hidden As Boolean, _
                   ByVal HeaderCreationFunction As CreateHeaderText, ByVal NumberOfElements As Integer, _
                   ByVal IsTimeColumn As Boolean, ByVal InitialValue As Object, _
                   ByVal EvaluateFunction As EvaluateValue, ByVal InitObject As Object, _
                   ByVal PreferredWidth As Integer)
        MyBase.New(Name, Type, Hidden, HeaderCreationFunction, PreferredWidth)
        privNumberOfElements = NumberOfElements
        privInitialValue = InitialValue
        privEvaluateFunction = AddressOf DefaultEvaluate
        ' A Nothing EvaluateFunction keeps DefaultEvaluate, so the delegate is never Nothing after
        ' this constructor.
        If Not EvaluateFunction Is Nothing Then privEvaluateFunction = EvaluateFunction

        privInitObject = InitObject
        If IsTimeColumn Then privIsTimeColumn = -1 Else privIsTimeColumn = 0

    End Sub

    ''' <summary>
    ''' Defaults: Integer values, 10 elements, starting at 1, flagged as a time column; the base
    ''' gives a random name.
    ''' </summary>
    Public Sub New()
        privType = GetType(Integer)
        privNumberOfElements = 10
        privInitialValue = 1
        privEvaluateFunction = AddressOf DefaultEvaluate
        privInitObject = New Object
        privIsTimeColumn = -1
    End Sub

    ''' <summary>
    ''' A missing initial value becomes 1 and a missing InitObject a new Object. The time flag is
    ''' copied without normalizing it, and the getter treats any nonzero value as True.
    ''' </summary>
    Public Sub New(ByVal obj As Object)   'used for converting from old to new class type
        MyBase.New(obj)
        privNumberOfElements = CInt(Dumper.GetFieldValue(obj, "privNumberOfElements"))
        privInitialValue = Dumper.GetFieldValue(obj, "privInitialValue")
        If privInitialValue Is Nothing Then privInitialValue = 1
        privEvaluateFunction = AddressOf DefaultEvaluate
        privInitObject = Dumper.GetFieldValue(obj, "privInitObject")
        If privInitObject Is Nothing Then privInitObject = New Object
        privIsTimeColumn = CInt(Dumper.GetFieldValue(obj, "privIsTimeColumn"))
    End Sub

    ''' <summary>
    ''' Only Initial and i are used. A DateTime initial value gets i days added and comes back as a
    ''' short-date String in the current culture. Any other initial value goes through CInt and gets
    ''' i added: Initial 1 with i 3 gives 4. A value that CInt cannot convert throws.
    ''' </summary>
    Private Function DefaultEvaluate(ByVal Initial As Object, ByVal InitObject As Object, _
                                     ByVal objGantt As GanttData, ByVal i As Integer, _
                                     ByVal curRow As DataRow) As Object
        If TypeOf (Initial) Is System.DateTime Then
            Dim d As DateTime = CType(Initial, System.DateTime).AddDays(i)
            Return d.ToShortDateString
        Else
            Return CInt(Initial) + i
        End If
    End Function

    ''' <summary>
    ''' Signature every evaluate function must match; i is the element position passed to it.
    ''' </summary>
    Public Delegate Function EvaluateValue(ByVal Initial As Object, ByVal InitObject As Object, ByVal objGantt As GanttData, ByVal i As Integer, ByVal curRow As DataRow) As Object


    ''' <summary>
    ''' The setter ignores zero and negative values without error and keeps the previous count.
    ''' </summary>
    Public Property NumberOfElements() As Integer     'Max number of elements in the row
        Get
            Return privNumberOfElements
        End Get
        Set(ByVal Value As Integer)
            If Value > 0 Then privNumberOfElements = Value
        End Set
    End Property

    Public Property InitialValue() As Object
        Get
            Return privInitialValue
        End Get
        Set(ByVal Value As Object)
            privInitialValue = Value
        End Set
    End Property

    Public Property EvaluateFunction() As EvaluateValue
        Get
            Return privEvaluateFunction
        End Get
        Set(ByVal Value As EvaluateValue)
            privEvaluateFunction = Value
        End Set
    End Property

    Public Property InitObject() As Object
        Get
            Return privInitObject
        End Get
        Set(ByVal Value As Object)
            privInitObject = Value
        End Set
    End Property

    ''' <summary>
    ''' Any nonzero stored value reads as True; the setter writes only -1 or 0.
    ''' </summary>
    Public Property IsTimeColumn() As Boolean
        Get
            If privIsTimeColumn <> 0 Then Return True Else Return False
        End Get
        Set(ByVal Value As Boolean)
            If Value = True Then
                privIsTimeColumn = -1
            Else
                privIsTimeColumn = 0
            End If
        End Set
    End Property
End Class
