' Stand-in for mc2bsbh, the tool that turns a MapCal calibration (CHARTCAL.DIR) into a BSB header.
' Usage: mc2bsbh "<CHARTCAL.DIR>" [-s <chart>] -o "<out.hdr>". The keys it reads are listed in README.md.
Imports System.Text.RegularExpressions

''' <summary>
''' Reads the file given first and collects the key=value lines of one section: the one whose name
''' before the dot equals the -s value, or the first section when -s is absent. From these it writes
''' VER, BSB and KNP lines, filling missing keys with fixed fallbacks. REF1, REF2, … and then PLY1,
''' PLY2, … follow, each run stopping at its first missing number. A missing -o, an unreadable input
''' or no matching section returns 1.
''' </summary>
Module Mc2Bsbh

    Function Run(args As String()) As Integer
        Dim input As String = args(0)
        Dim chart As String = Nothing
        Dim output As String = Nothing
        For i = 1 To args.Length - 2
            If args(i) = "-s" Then chart = args(i + 1)
            If args(i) = "-o" Then output = args(i + 1)
        Next
        If output Is Nothing Then
            Console.WriteLine("mc2bsbh: no output file given (-o)")
            Return 1
        End If
        Dim lines As String()
        Try
            lines = File.ReadAllLines(input)
        Catch ex As Exception
            Console.WriteLine("mc2bsbh: cannot read " & input & ": " & ex.Message)
            Return 1
        End Try

        ' The chart's section: from its [<chart>.<extension>] line to the next section.
        Dim keys As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Dim found As String = Nothing
        For Each line In lines
            Dim head = Regex.Match(line.Trim(), "^\[(.*)\.(.*)\]$")
            If head.Success Then
                If found IsNot Nothing Then Exit For
                If chart Is Nothing OrElse head.Groups(1).Value = chart Then found = head.Groups(1).Value
            ElseIf found IsNot Nothing AndAlso line.Contains("=") Then
                keys(line.Substring(0, line.IndexOf("="c)).Trim()) = line.Substring(line.IndexOf("="c) + 1).Trim()
            End If
        Next
        If found Is Nothing Then
            Console.WriteLine("mc2bsbh: chart " & If(chart, "(any)") & " not found in " & input)
            Return 1
        End If

        Dim header As New List(Of String) From {
            "VER/3.0",
            "BSB/NA=" & Value(keys, "NA", found) & ",NU=" & Value(keys, "NU", found),
            "KNP/SC=" & Value(keys, "SC", "") & ",GD=" & Value(keys, "GD", "WGS84") & ",PR=" & Value(keys, "PR", "MERCATOR")}
        For Each kind In {"REF", "PLY"}
            Dim n = 1
            While keys.ContainsKey(kind & n)
                header.Add(kind & "/" & n & "," & keys(kind & n))
                n += 1
            End While
        Next
        File.WriteAllLines(output, header)
        Console.WriteLine("mc2bsbh: wrote " & output & " for chart " & found)
        Return 0
    End Function

    Private Function Value(keys As Dictionary(Of String, String), key As String, fallback As String) As String
        Return If(keys.ContainsKey(key), keys(key), fallback)
    End Function
End Module
