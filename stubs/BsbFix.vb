' Stand-in for bsbfix, the tool that repairs a KAP file: it rebuilds the table of row offsets at the
' end of the file from the raster rows. Usage: bsbfix "<kap>"
Imports System.Text.RegularExpressions

Module BsbFix

    Function Run(args As String()) As Integer
        Dim kap = args(0)
        Dim bytes = File.ReadAllBytes(kap)
        Dim start = Array.IndexOf(bytes, CByte(&H1A))
        Dim size = Regex.Match(Text.Encoding.ASCII.GetString(bytes, 0, Math.Max(start, 0)), "RA=(\d+),(\d+)")
        If start < 0 OrElse start + 2 >= bytes.Length OrElse bytes(start + 1) <> 0 OrElse Not size.Success Then
            Console.WriteLine("bsbfix: " & kap & " holds no BSB raster; left as it was")
            Return 1
        End If
        Dim height = CInt(size.Groups(2).Value)

        ' Each row: its number, then runs up to a 0 byte; a byte with bit 7 set is followed by another.
        Dim offsets As New List(Of Integer)
        Dim p = start + 3
        While offsets.Count < height AndAlso p < bytes.Length
            offsets.Add(p)
            p = SkipNumber(bytes, p)
            While p < bytes.Length AndAlso bytes(p) <> 0
                p = SkipNumber(bytes, p)
            End While
            p += 1
        End While
        If offsets.Count < height OrElse p > bytes.Length Then
            Console.WriteLine("bsbfix: " & kap & " holds " & offsets.Count & " of " & height & " rows; left as it was")
            Return 1
        End If

        Using out As New MemoryStream()
            out.Write(bytes, 0, p)
            WriteRowTable(out, offsets)
            File.WriteAllBytes(kap, out.ToArray())
        End Using
        Console.WriteLine("bsbfix: " & kap & ": " & height & " rows found, table of row offsets rebuilt")
        Return 0
    End Function

    ''' <summary>Returns the position after the number that starts at p.</summary>
    Private Function SkipNumber(bytes As Byte(), p As Integer) As Integer
        While p < bytes.Length AndAlso bytes(p) >= &H80
            p += 1
        End While
        Return p + 1
    End Function

    ''' <summary>
    ''' Writes the table that ends a KAP at the stream's end: each row's offset, then the table's
    ''' own offset, each as 4 bytes, high byte first.
    ''' </summary>
    Friend Sub WriteRowTable(out As Stream, offsets As List(Of Integer))
        Dim table = CInt(out.Position)
        For Each offset In offsets.Concat({table})
            out.Write({CByte(offset >> 24 And 255), CByte(offset >> 16 And 255), CByte(offset >> 8 And 255), CByte(offset And 255)}, 0, 4)
        Next
    End Sub
End Module
