''' <summary>The KAP file section: calibration or header and an image in, a KAP out.</summary>
Public Class KapTests
    Inherits SectionTest


    Public Sub New()
        UI.InstallGraphicsMagick()
        Ui = New UI()
        Ui.Form.rbtnKap.Checked = True
    End Sub

    ''' <summary>A 200x150 image of three colours, written by GraphicsMagick in the given format.</summary>
    Friend Shared Sub MakeImage(file As String, ParamArray options As String())
        ' Both rectangles lie inside the 200x150 canvas, and +antialias turns off antialiasing, so
        ' their edges add no blended colours; this is what keeps the image at exactly three
        ' colours.
        Dim args = String.Join(" ", options) & " -size 200x150 xc:#F0E0D0 +antialias -fill #C86432 -draw ""rectangle 10,10 90,120"" -fill #1E5A8C -draw ""rectangle 110,20 180,140"" """ & file & """"
        Tool("gm", "convert " & args)
    End Sub

    ''' <summary>
    ''' Returns only the program's standard output. It is read to the end before WaitForExit, so a
    ''' full pipe cannot block the child. The exit code is ignored, so callers check the output
    ''' text.
    ''' </summary>
    Friend Shared Function Tool(program As String, args As String) As String
        Dim info As New ProcessStartInfo(program, args) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using run = Process.Start(info)
            Dim output = run.StandardOutput.ReadToEnd()
            run.WaitForExit()
            Return output
        End Using
    End Function

    ''' <summary>
    ''' Each section is named chart.image, with image being the extension, and gets an image file of
    ''' that name; REF2 at 199,149 is the image's bottom-right pixel.
    ''' </summary>
    Private Function Calibration(image As String, ParamArray charts As String()) As String
        Dim text As New Text.StringBuilder
        For Each chart In charts
            text.AppendLine("[" & chart & "." & image & "]").AppendLine("NA=Harbour " & chart).AppendLine("REF1=0,0,50.5,-1.5").AppendLine("REF2=199,149,50.4,-1.4")
            MakeImage(Path.Combine(Folder, chart & "." & image))
        Next
        File.WriteAllText(Path.Combine(Folder, "CHARTCAL.DIR"), text.ToString())
        Return Path.Combine(Folder, "CHARTCAL.DIR")
    End Function

    Private Sub WaitForColours()
        ' Joining the form's CountColors waits for the colour count, so UniqueColors is final when
        ' it is read.
        Ui.Form.CountColors.Join()
    End Sub

    Private Function Kap(name As String) As String
        Return Path.Combine(Folder, name & ".kap")
    End Function

    <Fact>
    Public Sub OneChartLoadsItsImageAndCreatesTheKap()
        Ui.Click("btnOpenCal_Click", Calibration("png", "12345"))
        Assert.Equal(Path.Combine(Folder, "12345.png"), Ui.Form.tbImageFile.Text)
        Assert.True(Ui.Form.TabControl1.Visible)
        Assert.Equal(New Size(200, 150), Ui.Form.PictureBox2.Image.Size)
        Assert.Contains("Format: PNG", Ui.Form.tbKapImgInfo.Text)
        WaitForColours()
        Assert.Equal(3, Ui.Form.UniqueColors)

        ' The string answers the save dialog. gdalinfo must read the result as a BSB/Maptech
        ' raster of the image's size, and the temporary .hdr and .tif must be gone, because
        ' keeping them was not asked for.
        Ui.Click("btnCreateKapFile_Click", Kap("12345"))
        Dim info = Tool("gdalinfo", """" & Kap("12345") & """")
        Assert.Contains("Size is 200, 150", info)
        Assert.Contains("BSB/Maptech", info)
        Assert.True(Ui.Form.Enabled)
        Assert.DoesNotContain(Application.OpenForms.Cast(Of Form)(), Function(f) TypeOf f Is KFU_PGB AndAlso f.Visible)
        Assert.False(File.Exists(Path.Combine(Folder, "12345.hdr")))
        Assert.False(File.Exists(Path.Combine(Folder, "12345.tif")))
    End Sub

    <Fact>
    Public Sub AChosenChartLoadsItsImageAndKeepsTheTemporaryFilesWhenAsked()
        Ui.Click("btnOpenCal_Click", Calibration("png", "111", "222"))
        Assert.Equal({"Choose a chart", "111", "222"}, Ui.Form.cobMultiKap.Items.Cast(Of String)())
        ' Index 2 is 222, after the Choose a chart entry; Pump lets the selection handler load the
        ' image.
        Ui.Form.cobMultiKap.SelectedIndex = 2
        UI.Pump()
        Assert.Equal("222", Ui.Form.cobMultiKap.SelectedItem)
        Assert.Equal(Path.Combine(Folder, "222.png"), Ui.Form.tbImageFile.Text)
        WaitForColours()

        Ui.Form.chkbSaveTmpHdr.Checked = True
        Ui.Form.chkbSaveTmpImage.Checked = True
        Ui.Click("btnCreateKapFile_Click", Kap("222"))
        Assert.Contains("BSB/NA=Harbour 222,NU=222", File.ReadAllLines(Path.Combine(Folder, "222.hdr")))
        ' The kept temporaries are the header built from the calibration and a palette TIFF; the
        ' KAP itself begins with the header's text lines.
        Assert.Contains("Type: palette", Tool("gm", "identify -verbose """ & Path.Combine(Folder, "222.tif") & """"))
        Assert.Contains("Size is 200, 150", Tool("gdalinfo", """" & Kap("222") & """"))
        Assert.Contains("BSB/NA=Harbour 222,NU=222", File.ReadAllText(Kap("222")))
    End Sub

    <Fact>
    Public Sub AnImageOfManyColoursMakesAKapOfAtMost127Colours()
        Dim chartcal = Calibration("png", "many")
        ' Calibration first writes a three-colour many.png, which is then overwritten; R=x, G=y,
        ' B=(x+y)\2 gives each of the 30000 pixels a colour of its own.
        Using gradient As New Bitmap(200, 150)
            For y = 0 To 149
                For x = 0 To 199
                    gradient.SetPixel(x, y, Color.FromArgb(x, y, (x + y) \ 2))
                Next
            Next
            gradient.Save(Path.Combine(Folder, "many.png"), Imaging.ImageFormat.Png)
        End Using
        Ui.Click("btnOpenCal_Click", chartcal)
        WaitForColours()
        Assert.True(Ui.Form.UniqueColors > 128)

        Ui.Form.chkbSaveTmpImage.Checked = True
        Ui.Click("btnCreateKapFile_Click", Kap("many"))
        Dim info = Tool("gdalinfo", """" & Kap("many") & """")
        Assert.Contains("Size is 200, 150", info)
        ' At most 127 entries: BSB palette indices start at 1, so 7 bits hold 127 colours.
        Assert.InRange(CInt(Text.RegularExpressions.Regex.Match(info, "RGB with (\d+) entries").Groups(1).Value), 1, 127)
        ' The KAP is turned back into a PNG so that its pixels can be compared with the kept
        ' converted TIFF.
        Tool("gdal_translate", "-of PNG """ & Kap("many") & """ """ & Path.Combine(Folder, "kap.png") & """")
        ' Only the least used of the converted image's 128 colours may move, onto a near one.
        Using converted As New Bitmap(Path.Combine(Folder, "many.tif")), written As New Bitmap(Path.Combine(Folder, "kap.png"))
            Dim moved = 0
            For y = 0 To 149
                For x = 0 To 199
                    Dim a = converted.GetPixel(x, y), b = written.GetPixel(x, y)
                    If a <> b Then moved += 1
                    ' For each pixel, the R, G and B differences may add up to 48 at most, and at
                    ' most 300 of the 30000 pixels may differ at all.
                    Assert.InRange(Math.Abs(CInt(a.R) - b.R) + Math.Abs(CInt(a.G) - b.G) + Math.Abs(CInt(a.B) - b.B), 0, 48)
                Next
            Next
            Assert.InRange(moved, 0, 300)
        End Using
    End Sub

    <Fact>
    Public Sub AHeaderAndAPaletteTiffMakeTheKapWithoutConversion()
        Dim header = Path.Combine(Folder, "chart.hdr")
        File.WriteAllLines(header, {"VER/3.0", "BSB/NA=From header,NU=7", "REF/1,0,0,50.5,-1.5", "REF/2,59,39,50.4,-1.4"})
        Dim image = Path.Combine(Folder, "chart.tif")
        MakeImage(image, "-type Palette -depth 8 -compress LZW")
        ' The open dialog's FilterIndex is set to 3 before the click, and the test expects the
        ' file to be taken as a BSB header.
        Ui.Form.OpenFileDialog1.FilterIndex = 3
        Ui.Click("btnOpenCal_Click", header)
        Assert.Equal("BSB", Ui.Form.HeaderType)
        Assert.Contains("BSB/NA=From header", Ui.Form.tbKapCal.Text)
        Ui.Click("btnOpenImage_Click", image)
        WaitForColours()
        ' The box for keeping the temporary image is disabled, and the unchanged write time below
        ' shows that the TIFF is not rewritten.
        Assert.False(Ui.Form.chkbSaveTmpImage.Enabled)

        Dim before = File.GetLastWriteTimeUtc(image)
        Ui.Click("btnCreateKapFile_Click", Kap("chart"))
        Assert.Equal(before, File.GetLastWriteTimeUtc(image))
        Assert.Contains("Size is 200, 150", Tool("gdalinfo", """" & Kap("chart") & """"))
        Assert.Contains("BSB/NA=From header,NU=7", File.ReadAllText(Kap("chart")))
    End Sub

    <Fact>
    Public Sub AnImageThatGraphicsMagickCannotReadIsShownWithNoColourCount()
        Ui.Click("btnOpenCal_Click", Calibration("png", "cut"))
        WaitForColours()
        Assert.Equal(3, Ui.Form.UniqueColors)
        ' Without its end chunk the PNG still shows, but GraphicsMagick reads no image from it.
        Dim bytes = File.ReadAllBytes(Path.Combine(Folder, "cut.png"))
        Dim broken = Path.Combine(Folder, "broken.png")
        ' Dropping 12 bytes removes exactly the IEND chunk: its length, type and CRC, with no
        ' data.
        File.WriteAllBytes(broken, bytes.Take(bytes.Length - 12).ToArray())
        Ui.Click("btnOpenImage_Click", broken)
        WaitForColours()
        Assert.Equal(broken, Ui.Form.tbImageFile.Text)
        Assert.Equal(0, Ui.Form.UniqueColors)
    End Sub

    <Fact>
    Public Sub ACalibrationWithoutChartsShowsTheError()
        File.WriteAllText(Path.Combine(Folder, "CHARTCAL.DIR"), "no charts here" & vbCrLf)
        Ui.Click("btnOpenCal_Click", Path.Combine(Folder, "CHARTCAL.DIR"), DialogResult.OK)
        Assert.Contains("no chart section", Ui.Messages.Single())
        Assert.False(Ui.Form.grpbImgFileKap.Enabled)
    End Sub
End Class
