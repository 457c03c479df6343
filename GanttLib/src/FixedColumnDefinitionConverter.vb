Option Strict On
Imports System.ComponentModel
Imports System.Globalization
Imports System.Windows.Forms
Imports ObjectDumper
Imports System.Runtime.Serialization.Formatters
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Runtime.Serialization.Formatters.Soap


''' <summary>
''' Type converter that lets FixedColumnDefinition values round-trip through a string or a byte
''' array, for example when a designer or property grid persists them; each conversion writes trace
''' lines to a log file through ObjectDumper.FileDumper.
''' </summary>
Public Class FixedColumnDefinitionConverter
    Inherits ComponentConverter
    Public Sub New()
        ' Hands FixedColumnDefinition to ComponentConverter as the type this converter works with.
        MyBase.New(GetType(FixedColumnDefinition))
    End Sub
    ''' <summary>
    ''' String, Byte() and FixedColumnDefinition are the three source types that ConvertFrom handles
    ''' itself, so they are reported as convertible; any other type gets the base converter's
    ''' answer.
    ''' </summary>
    Public Overloads Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal sourceType As Type) As Boolean
        Dim d As New ObjectDumper.FileDumper("c:\log2.txt")
        d.Dump("CanConvertFrom: " & sourceType.ToString())
        If (sourceType Is GetType(String)) Then Return True
        If (sourceType Is GetType(Byte())) Then Return True
        If (sourceType Is GetType(FixedColumnDefinition)) Then
            Return True
        End If
        Return MyBase.CanConvertFrom(context, sourceType)
    End Function
    ''' <summary>
    ''' Returns Nothing for Nothing, deserializes a string or byte array and wraps the result in a
    ''' new FixedColumnDefinition, returns an existing FixedColumnDefinition unchanged, and passes
    ''' anything else to the base converter.
    ''' </summary>
    Public Overloads Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object) As Object
        Dim d As New ObjectDumper.FileDumper("c:\log2.txt")
        If value Is Nothing Then
            d.Dump("ConvertFrom: Nothing")
        Else
            d.Dump("ConvertFrom: " & value.GetType().ToString())
        End If
        ' The null check comes after the logging so that a Nothing input is still recorded before
        ' the early return.
        If value Is Nothing Then
            Return Nothing
        End If
        Try
            If TypeOf (value) Is String Then
                d.Dump(value.ToString())
                ' The string is read back with ObjectToString.Deserialize, the counterpart of the
                ' Serialize call in ConvertTo, so the two conversions must be changed together.
                Dim x As Object = ObjectToString.Deserialize(CType(value, String))

                d.Dump("ConvertFrom Deserialization Output Type: " & x.GetType.ToString)
                d.Dump("ConvertFrom Cast Type: GanttLib.FixedColumnDefinition")
                d.Dump("Deserialized Object: " & ObjectDumper.Dumper.DumpObject(x))
                ' The deserialized object is not cast; it goes to the FixedColumnDefinition
                ' constructor, which decides what it accepts and how to read it.
                x = New FixedColumnDefinition(x)
                d.Dump("Returned Object: " & ObjectDumper.Dumper.DumpObject(x))
                Return x
            End If
            ' Mirrors the string branch, pairing DeserializeFromByteArray with the
            ' SerializeToByteArray call in ConvertTo.
            If TypeOf (value) Is Byte() Then
                Dim x As Object = ObjectToString.DeserializeFromByteArray(CType(value, Byte()))
                d.Dump("ConvertFrom Deserialization Output Type: " & x.GetType.ToString)
                d.Dump("ConvertFrom Cast Type: GanttLib.FixedColumnDefinition")
                d.Dump("Deserialized Object: " & ObjectDumper.Dumper.DumpObject(x))
                x = New FixedColumnDefinition(x)
                d.Dump("Returned Object: " & ObjectDumper.Dumper.DumpObject(x))
                Return x
            End If
            ' A value that is already a FixedColumnDefinition needs no conversion and is returned
            ' as the same reference.
            If TypeOf (value) Is FixedColumnDefinition Then
                Return value
            End If
        Catch ex As Exception
            ' The exception is logged and then rethrown with a bare Throw, which keeps the
            ' original stack trace for the caller.
            d.Dump("ConvertFrom (Exception): " & ex.ToString)
            Throw
        End Try
        ' Reached only for value types other than the three handled above.
        Return MyBase.ConvertFrom(context, culture, value)
    End Function
    ''' <summary>
    ''' Returns Nothing for a Nothing value before anything is logged; otherwise it serializes value
    ''' with ObjectToString, passing 2048 to either the String or the Byte() serializer, and sends
    ''' any other destination type to the base converter.
    ''' </summary>
    Public Overloads Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
        If value Is Nothing Then Return Nothing
        Dim d As New ObjectDumper.FileDumper("c:\log2.txt")
        d.Dump("ConvertTo: " & destinationType.ToString())
        If (destinationType Is GetType(String)) Then
            If value Is Nothing Then
                Return Nothing
            Else
                Dim str As String
                Try
                    str = ObjectToString.Serialize(value, 2048)
                Catch ex As Exception
                    d.Dump("ConvertTo (Exception): " & ex.ToString)
                    Throw
                End Try
                Return str
            End If
        Else
            If (destinationType Is GetType(Byte())) Then
                If value Is Nothing Then
                    Return Nothing
                Else
                    Dim bytes As Byte()
                    Try

                        bytes = ObjectToString.SerializeToByteArray(value, 2048)

                    Catch ex As Exception
                        d.Dump("ConvertTo (Exception): " & ex.ToString)
                        Throw
                    End Try
                    Return bytes
                End If
            Else
                ' Only destination types other than String and Byte() reach the base
                ' ComponentConverter.
                Return MyBase.ConvertTo(context, culture, value, destinationType)
            End If
        End If
    End Function
End Class
