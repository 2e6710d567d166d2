''' <summary>The BSB header section: calibration in, one header per chart out, through mc2bsbh.</summary>
Public Class HeaderTests
    Inherits SectionTest


    ''' <summary>
    ''' GraphicsMagick is removed so the form asks its start question, which No answers; clearing
    ''' Messages keeps that box out of the later Messages.Single() checks.
    ''' </summary>
    Public Sub New()
        UI.ForgetGraphicsMagick()
        Ui = New UI(DialogResult.No)
        Ui.Form.rbtnHeader.Checked = True
        Ui.Messages.Clear()
    End Sub

    ''' <summary>
    ''' Writes one .png section per chart name with NA, SC and two REF lines; with no names the file
    ''' is empty.
    ''' </summary>
    Private Function Calibration(ParamArray charts As String()) As String
        Dim file = Path.Combine(Folder, "CHARTCAL.DIR")
        Dim text As New Text.StringBuilder
        For Each chart In charts
            text.AppendLine("[" & chart & ".png]").AppendLine("NA=Harbour " & chart).AppendLine("SC=25000")
            text.AppendLine("REF1=0,0,50.5,-1.5").AppendLine("REF2=99,49,50.4,-1.4")
        Next
        IO.File.WriteAllText(file, text.ToString())
        Return file
    End Function

    Private Function Output(name As String) As String
        Return Path.Combine(Folder, name)
    End Function

    <Fact>
    Public Sub OneChartWritesItsHeaderBesideTheCalibration()
        ' The string answers the open dialog; the output is the chart name with .hdr beside the
        ' calibration, and Panel1 stays hidden for a single chart.
        Ui.Click("btnHeaderInputFileDiag_Click", Calibration("12345"))
        Assert.Equal(Output("12345.hdr"), Ui.Form.tbOutputFile.Text)
        Assert.False(Ui.Form.Panel1.Visible)
        Ui.Click("btnSaveFile_Click")
        Dim header = File.ReadAllLines(Output("12345.hdr"))
        Assert.Contains("BSB/NA=Harbour 12345,NU=12345", header)
        Assert.Contains("KNP/SC=25000,GD=WGS84,PR=MERCATOR", header)
        Assert.Contains("REF/2,99,49,50.4,-1.4", header)
        Assert.Contains("wrote", Ui.Form.tbLog.Text)
    End Sub

    <Fact>
    Public Sub AChosenChartWritesOnlyItsHeaderWithCustomFolderNameAndExtension()
        Ui.Click("btnHeaderInputFileDiag_Click", Calibration("111", "222", "333"))
        Assert.True(Ui.Form.Panel1.Visible)
        Assert.Equal({"All charts", "111", "222", "333"}, Ui.Form.cobMCC.Items.Cast(Of String)())
        Ui.Form.cobMCC.SelectedIndex = 2
        Assert.Equal(Output("222.hdr"), Ui.Form.tbOutputFile.Text)

        Dim custom = Directory.CreateDirectory(Output("custom")).FullName
        ' A folder dialog is answered with a DialogResult, so its path is set beforehand.
        Ui.Form.FolderBrowserDialog1.SelectedPath = custom
        Ui.Click("btnSelectNewPath_Click", DialogResult.OK)
        ' Setting Checked does not run the Click handlers, so each one is called after it.
        Ui.Form.chkbCustomFileName.Checked = True
        Ui.Click("chkbCustomFilename_Click")
        Ui.Form.tbCustomFileName.Text = "harbour"
        Ui.Form.chkbCustomFileExtension.Checked = True
        Ui.Click("chkbCustomFileExtension_Click")
        Ui.Form.tbCustomFileExtension.Text = "txt"
        ' Focus leaves the text boxes, and Pump runs their events before tbOutputFile is read.
        Ui.Form.panHeader.Focus()
        UI.Pump()
        Assert.Equal(Path.Combine(custom, "harbour.txt"), Ui.Form.tbOutputFile.Text)

        Ui.Click("btnSaveFile_Click")
        Assert.Contains("BSB/NA=Harbour 222,NU=222", File.ReadAllLines(Path.Combine(custom, "harbour.txt")))
        Assert.Single(Directory.GetFiles(custom))

        ' The next file (the header of one chart counts as unsaved), with the options not kept, is named .hdr again.
        File.WriteAllText(Output("CHARTCAL.DIR"), "[444.png]" & vbCrLf)
        ' Yes must come first in the queue, because the message box opens before the file dialog;
        ' swapped, the box would stay unanswered.
        Ui.Click("btnHeaderInputFileDiag_Click", DialogResult.Yes, Output("CHARTCAL.DIR"))
        Assert.Equal(Output("444.hdr"), Ui.Form.tbOutputFile.Text)
    End Sub

    <Fact>
    Public Sub AllChartsWritesOneHeaderPerChartAndNoLeavesAnExistingOne()
        Ui.Click("btnHeaderInputFileDiag_Click", Calibration("111", "222", "333"))
        File.WriteAllText(Output("222.hdr"), "keep")
        ' No answers the overwrite question for 222.hdr, the only one asked; 111 and 333 are still
        ' written.
        Ui.Click("btnSaveFile_Click", DialogResult.No)
        Assert.Contains("222.hdr", Ui.Messages.Single())
        Assert.Contains("BSB/NA=Harbour 111,NU=111", File.ReadAllLines(Output("111.hdr")))
        Assert.Equal("keep", File.ReadAllText(Output("222.hdr")))
        Assert.Contains("BSB/NA=Harbour 333,NU=333", File.ReadAllLines(Output("333.hdr")))
        Assert.Equal(0, Ui.Form.cobMCC.SelectedIndex)
    End Sub

    <Fact>
    Public Sub AForbiddenCharacterInTheCustomNameShowsTheWarning()
        Ui.Click("btnHeaderInputFileDiag_Click", Calibration("12345"))
        Ui.Form.chkbCustomFileName.Checked = True
        Ui.Click("chkbCustomFilename_Click")
        Ui.Form.tbCustomFileName.Text = "a:b"
        ' UI.Click passes a new CancelEventArgs; OK closes the warning, and the output keeps its
        ' default name.
        Ui.Click("tbCustomFileName_Validating", DialogResult.OK)
        Assert.Contains("Invalid file name", Ui.Messages.Single())
        Assert.Equal(Output("12345.hdr"), Ui.Form.tbOutputFile.Text)
    End Sub

    <Fact>
    Public Sub AFileWithoutChartsShowsTheErrorAndWritesNothing()
        ' With no sections, OK closes the error, saving stays disabled, and no header is written.
        Ui.Click("btnHeaderInputFileDiag_Click", Calibration(), DialogResult.OK)
        Assert.Contains("no chart section", Ui.Messages.Single())
        Assert.False(Ui.Form.btnSaveFile.Enabled)
        Assert.Empty(Directory.GetFiles(Folder, "*.hdr"))
    End Sub
End Class
