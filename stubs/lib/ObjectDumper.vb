' Stand-in for the outside ObjectDumper utility library: a debug file log, object graphs to SOAP
' text or bytes and back, and a reflection listing of an object's fields.
Imports System.IO
Imports System.Reflection
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.Text

Namespace ObjectDumper

    Public Class FileDumper
        Private privPath As String

        Public Sub New(ByVal Path As String)
            privPath = Path
        End Sub

        ' A debug log: a path that can't be written is ignored.
        Public Sub Dump(ByVal Text As String)
            Try
                File.AppendAllText(privPath, Text & Environment.NewLine)
            Catch e As Exception
            End Try
        End Sub
    End Class

    Public Class ObjectToString
        ' The SOAP text is kept one character a byte, so any byte comes back unchanged.
        Public Shared Function Serialize(ByVal Obj As Object) As String
            Return Serialize(Obj, 4096)
        End Function

        Public Shared Function Serialize(ByVal Obj As Object, ByVal Size As Integer) As String
            Dim Bytes As Byte() = SerializeToByteArray(Obj, Size)
            Dim Chars(Bytes.Length - 1) As Char
            For i As Integer = 0 To Bytes.Length - 1
                Chars(i) = ChrW(Bytes(i))
            Next
            Return New String(Chars)
        End Function

        Public Shared Function Deserialize(ByVal Text As String) As Object
            Dim Bytes(Text.Length - 1) As Byte
            For i As Integer = 0 To Text.Length - 1
                Bytes(i) = CByte(AscW(Text.Chars(i)) And &HFF)
            Next
            Return DeserializeFromByteArray(Bytes)
        End Function

        ' Size is the starting capacity of the buffer; it grows as the object needs.
        Public Shared Function SerializeToByteArray(ByVal Obj As Object, ByVal Size As Integer) As Byte()
            Using Stream As New MemoryStream(Size)
                Dim Formatter As New SoapFormatter
                Formatter.Serialize(Stream, Obj)
                Return Stream.ToArray()
            End Using
        End Function

        Public Shared Function DeserializeFromByteArray(ByVal Bytes As Byte()) As Object
            Using Stream As New MemoryStream(Bytes)
                Dim Formatter As New SoapFormatter
                Return Formatter.Deserialize(Stream)
            End Using
        End Function
    End Class

    Public Class Dumper
        ' Every instance field of the object's type and its base types, one "name = value" a line.
        Public Shared Function DumpObject(ByVal Obj As Object) As String
            If Obj Is Nothing Then Return "Nothing"
            Dim Result As New StringBuilder(Obj.GetType().FullName & Environment.NewLine)
            Dim T As Type = Obj.GetType()
            While T IsNot Nothing
                For Each F As FieldInfo In T.GetFields(Flags)
                    Dim V As Object = F.GetValue(Obj)
                    Result.AppendLine("  " & F.Name & " = " & If(V Is Nothing, "Nothing", V.ToString()))
                Next
                T = T.BaseType
            End While
            Return Result.ToString()
        End Function

        ' The value of the named field, private and inherited fields included; Nothing where there
        ' is none.
        Public Shared Function GetFieldValue(ByVal Obj As Object, ByVal Name As String) As Object
            If Obj Is Nothing Then Return Nothing
            Dim T As Type = Obj.GetType()
            While T IsNot Nothing
                Dim F As FieldInfo = T.GetField(Name, Flags)
                If F IsNot Nothing Then Return F.GetValue(Obj)
                T = T.BaseType
            End While
            Return Nothing
        End Function

        Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly
    End Class
End Namespace
