Imports System.IO

''' <summary>
''' Writes a Win32 resource file (.res) holding one resource of type 0xEBB, name 101, language
''' neutral: the bytes of the given text file, the string resource that an ASP.NET page's
''' generated class reads its literal markup from.
''' Usage: ResWriter input.txt output.res
''' </summary>
Module ResWriter
    Function Main(ByVal args() As String) As Integer
        Dim data() As Byte = File.ReadAllBytes(args(0))
        Using writer As New BinaryWriter(File.Create(args(1)))
            ' A .res file starts with an empty entry that marks the 32-bit format.
            WriteHeader(writer, 0, 0, 0)
            WriteHeader(writer, data.Length, &HEBB, 101)
            writer.Write(data)
            writer.Write(New Byte(3) {}, 0, (4 - data.Length Mod 4) Mod 4)
        End Using
        Return 0
    End Function

    Private Sub WriteHeader(ByVal writer As BinaryWriter, ByVal dataSize As Integer, ByVal type As UShort, ByVal name As UShort)
        writer.Write(dataSize)
        writer.Write(32)
        writer.Write(&HFFFFUS) : writer.Write(type)
        writer.Write(&HFFFFUS) : writer.Write(name)
        writer.Write(0)
        writer.Write(If(dataSize = 0, 0US, &H1030US))
        writer.Write(0US)
        writer.Write(0)
        writer.Write(0)
    End Sub
End Module
