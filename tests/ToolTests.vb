''' <summary>The Tools section: KAP to TIFF and PNG, and the repair of a KAP's row offsets.</summary>
Public Class ToolTests
    Inherits SectionTest

    Private ReadOnly Image As String = Path.Combine(Folder, "chart.png")
    Private ReadOnly Kap As String = Path.Combine(Folder, "chart.kap")

    Public Sub New()
        UI.InstallGraphicsMagick()
        KapTests.MakeImage(Image)
        File.WriteAllLines(Path.Combine(Folder, "chart.hdr"), {"VER/3.0", "BSB/NA=Tool chart,NU=1"})
        KapTests.Tool(Path.Combine("Resources", "tif2bsb.exe"), "-c 4 """ & Path.Combine(Folder, "chart.hdr") & """ """ & Image & """ """ & Kap & """")
        Ui = New UI()
        Ui.Form.rbtnBatch.Checked = True
    End Sub

    Private Sub AssertSamePixels(file As String)
        Using expected As New Bitmap(Image), actual As New Bitmap(file)
            Assert.Equal(expected.Size, actual.Size)
            For y = 0 To expected.Height - 1
                For x = 0 To expected.Width - 1
                    Assert.Equal(expected.GetPixel(x, y).ToArgb(), actual.GetPixel(x, y).ToArgb())
                Next
            Next
        End Using
    End Sub

    <Fact>
    Public Sub BothWritesATiffAndThenAPngWithTheKapsPixels()
        Assert.False(Ui.Form.btnToolSaveImage.Enabled)
        Ui.Click("btnToolKapFile_Click", Kap)
        Assert.True(Ui.Form.btnToolSaveImage.Enabled)
        Ui.Form.rbtnToolBoth.Checked = True
        ' Both takes two save-dialog answers: the TIFF name first, then the PNG name.
        Ui.Click("btnToolSaveImage_Click", Path.Combine(Folder, "out.tif"), Path.Combine(Folder, "out.png"))
        AssertSamePixels(Path.Combine(Folder, "out.tif"))
        AssertSamePixels(Path.Combine(Folder, "out.png"))
        Assert.Contains("Input file size is 200, 150", Ui.Form.tbToolLog.Text)
    End Sub

    <Fact>
    Public Sub FixRebuildsADamagedRowTable()
        Dim bytes = File.ReadAllBytes(Kap)
        ' The row table is 151 entries of 4 bytes (150 rows plus its own offset), or 604 bytes, so
        ' the last 100 bytes hit only the table and leave the rows intact.
        For i = bytes.Length - 100 To bytes.Length - 1
            bytes(i) = &HFF
        Next
        File.WriteAllBytes(Kap, bytes)
        Assert.DoesNotContain("Size is", KapTests.Tool("gdalinfo", """" & Kap & """"))

        ' The string answers the open dialog; OK then closes the box that reports the fix.
        Ui.Click("btnToolKapFix_Click", Kap)
        Ui.Click("btnToolFixBSB_Click", DialogResult.OK)
        Assert.Contains("table of row offsets rebuilt", Ui.Messages.Single())
        Assert.Equal("", Ui.Form.tbToolFixKapFile.Text)
        Assert.False(Ui.Form.btnToolFixBSB.Enabled)
        Assert.Contains("Size is 200, 150", KapTests.Tool("gdalinfo", """" & Kap & """"))
    End Sub
End Class
