' Builds the page's Win32 string resource (TYPE 101) from the plain page text.
' Usage: PageRes designer.vb page.txt out.res
' The page text holds each piece after a line "#piece OFFSET"; the newline before a marker line
' ends the piece. Each piece is laid at its offset and padded with spaces to the size that the
' designer gives it: the spaces go in at the start of the piece's last line, so that its last
' characters stay next to the value the page writes after it. A piece longer than its size, or one
' the designer does not name, fails the build.
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

Module Program

    Function Main(args As String()) As Integer
        Dim sizes As New SortedDictionary(Of Integer, Integer)
        For Each m As Match In Regex.Matches(File.ReadAllText(args(0)), "(?:CreateResourceBasedLiteralControl\(|WriteUTF8ResourceString\(writer, )(\d+), (\d+), True\)")
            sizes(CInt(m.Groups(1).Value)) = CInt(m.Groups(2).Value)
        Next
        Dim total As Integer = 0
        For Each piece In sizes
            total = Math.Max(total, piece.Key + piece.Value)
        Next
        Dim data(total - 1) As Byte
        For i = 0 To total - 1
            data(i) = AscW(" "c)
        Next

        Dim pieces = Regex.Split(File.ReadAllText(args(1)).Replace(vbCrLf, vbLf), "(?:^|\n)#piece (\d+)\n")
        Dim errors As Integer = 0
        For i = 1 To pieces.Length - 2 Step 2
            Dim offset = CInt(pieces(i))
            Dim piece = pieces(i + 1)
            Dim text = Encoding.ASCII.GetBytes(piece)
            If Not sizes.ContainsKey(offset) Then
                Console.Error.WriteLine("error: the designer has no piece at offset " & offset)
                errors += 1
            ElseIf text.Length > sizes(offset) Then
                Console.Error.WriteLine("error: piece " & offset & " is " & text.Length & " bytes, more than its size " & sizes(offset))
                errors += 1
            Else
                text = Encoding.ASCII.GetBytes(piece.Insert(piece.LastIndexOf(vbLf) + 1, New String(" "c, sizes(offset) - text.Length)))
                Array.Copy(text, 0, data, offset, text.Length)
            End If
        Next
        If errors > 0 Then Return 1

        Using output As New BinaryWriter(File.Create(args(2)))
            output.Write(0) : output.Write(32)
            output.Write(&HFFFF) : output.Write(&HFFFF)
            output.Write(0) : output.Write(0) : output.Write(0) : output.Write(0)
            output.Write(data.Length) : output.Write(32)
            output.Write(CUShort(&HFFFF)) : output.Write(CUShort(101))
            output.Write(CUShort(&HFFFF)) : output.Write(CUShort(101))
            output.Write(0) : output.Write(CUShort(&H30)) : output.Write(CUShort(0))
            output.Write(0) : output.Write(0)
            output.Write(data)
            For i = 1 To (4 - data.Length Mod 4) Mod 4
                output.Write(CByte(0))
            Next
        End Using
        Return 0
    End Function

End Module
