' Stand-in for tif2bsb, the tool that writes a BSB/KAP chart from a BSB header and an image.
' Usage: tif2bsb [-c <colours>] "<header>" "<image>" "<out.kap>"
Imports System.Drawing
Imports System.Drawing.Imaging

''' <summary>
''' Reads the image as 32-bit ARGB and numbers each distinct colour from 1 in order of first
''' appearance. It picks the smallest depth from 1 to 7 bits whose 2^depth − 1 slots hold the -c
''' count or the palette. When the palette is larger, only the most used colours are kept, and the
''' others map to the nearest kept colour by squared RGB distance. The header file is copied without
''' its RGB, IFM and blank lines, and RA= is appended to its BSB line. Then come the palette, IFM,
''' run-length rows and BsbFix.WriteRowTable's offset table.
''' </summary>
Module Tif2Bsb

    Function Run(args As String()) As Integer
        Dim colours As Integer = 0
        Dim rest As New List(Of String)(args)
        If rest(0) = "-c" Then
            colours = CInt(rest(1))
            rest.RemoveRange(0, 2)
        End If
        Dim headerFile = rest(0), imageFile = rest(1), kapFile = rest(2)

        Dim width, height As Integer
        Dim argb As Integer()
        Using image As New Bitmap(imageFile)
            width = image.Width
            height = image.Height
            Dim data = image.LockBits(New Rectangle(0, 0, width, height), ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb)
            argb = New Integer(width * height - 1) {}
            For y = 0 To height - 1
                Runtime.InteropServices.Marshal.Copy(data.Scan0 + y * data.Stride, argb, y * width, width)
            Next
            image.UnlockBits(data)
        End Using

        ' Palette indices start at 1: a depth of n bits holds 2^n - 1 colours.
        Dim palette As New List(Of Integer)
        Dim index As New Dictionary(Of Integer, Integer)
        Dim pixels(argb.Length - 1) As Integer
        For i = 0 To argb.Length - 1
            If Not index.ContainsKey(argb(i)) Then
                palette.Add(argb(i))
                index(argb(i)) = palette.Count
            End If
            pixels(i) = index(argb(i))
        Next
        Dim depth = 1
        While depth < 7 AndAlso (1 << depth) < If(colours > 0, colours, palette.Count + 1)
            depth += 1
        End While
        If palette.Count > (1 << depth) - 1 Then
            ' Keeps the colours that the most pixels use; every other colour takes the nearest kept one.
            Dim used(palette.Count) As Integer
            For Each p In pixels
                used(p) += 1
            Next
            Dim kept = Enumerable.Range(1, palette.Count).OrderByDescending(Function(i) used(i)).Take((1 << depth) - 1).Select(Function(i) Color.FromArgb(palette(i - 1))).ToList()
            Dim map(palette.Count) As Integer
            For i = 1 To palette.Count
                Dim c = Color.FromArgb(palette(i - 1))
                map(i) = Enumerable.Range(1, kept.Count).OrderBy(Function(k) Distance(c, kept(k - 1))).First()
            Next
            Console.WriteLine("tif2bsb: " & imageFile & " has " & palette.Count & " colours, more than " & depth & " bits hold; the " & kept.Count & " most used are kept")
            palette = kept.Select(Function(k) k.ToArgb()).ToList()
            For i = 0 To pixels.Length - 1
                pixels(i) = map(pixels(i))
            Next
        End If

        Dim header As New List(Of String)
        Dim sized = False
        For Each line In File.ReadAllLines(headerFile)
            If line.StartsWith("RGB/") OrElse line.StartsWith("IFM/") OrElse line.Trim() = "" Then Continue For
            If line.StartsWith("BSB/") Then
                line &= ",RA=" & width & "," & height
                sized = True
            End If
            header.Add(line)
        Next
        If Not sized Then header.Insert(0, "BSB/RA=" & width & "," & height)
        For i = 0 To palette.Count - 1
            Dim c = Color.FromArgb(palette(i))
            header.Add("RGB/" & (i + 1) & "," & c.R & "," & c.G & "," & c.B)
        Next
        header.Add("IFM/" & depth)

        Using out As New MemoryStream()
            Dim lines = System.Text.Encoding.ASCII.GetBytes(String.Join(vbCrLf, header) & vbCrLf)
            out.Write(lines, 0, lines.Length)
            out.Write({&H1A, 0, CByte(depth)}, 0, 3)
            Dim offsets As New List(Of Integer)
            For y = 0 To height - 1
                offsets.Add(CInt(out.Position))
                WriteNumber(out, y + 1, 0, 0)
                Dim x = 0
                While x < width
                    Dim colour = pixels(y * width + x)
                    Dim count = 1
                    While x + count < width AndAlso pixels(y * width + x + count) = colour
                        count += 1
                    End While
                    WriteNumber(out, count - 1, colour << (7 - depth), 7 - depth)
                    x += count
                End While
                out.WriteByte(0)
            Next
            BsbFix.WriteRowTable(out, offsets)
            File.WriteAllBytes(kapFile, out.ToArray())
        End Using
        Console.WriteLine("tif2bsb: wrote " & kapFile & ", " & width & "x" & height & ", " & palette.Count & " colours, " & depth & " bits")
        Return 0
    End Function

    ''' <summary>The squared RGB distance of two colours.</summary>
    Private Function Distance(a As Color, b As Color) As Integer
        Return (CInt(a.R) - b.R) ^ 2 + (CInt(a.G) - b.G) ^ 2 + (CInt(a.B) - b.B) ^ 2
    End Function

    ''' <summary>
    ''' Writes a number as BSB does: the first byte holds its top part in its low `bits` bits (beside
    ''' `high`), every further byte 7 bits; bit 7 of a byte says that another one follows.
    ''' </summary>
    Private Sub WriteNumber(out As Stream, value As Integer, high As Integer, bits As Integer)
        Dim more = 0
        While value >> (7 * more) >= (1 << bits)
            more += 1
        End While
        out.WriteByte(CByte(If(more > 0, &H80, 0) Or high Or (value >> (7 * more))))
        For j = more - 1 To 0 Step -1
            out.WriteByte(CByte(If(j > 0, &H80, 0) Or (value >> (7 * j) And &H7F)))
        Next
    End Sub
End Module
