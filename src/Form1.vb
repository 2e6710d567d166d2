' Drives a Windows Forms window for three chart jobs: turning calibration directory files into
' header files with the bundled mc2bsbh.exe, building a KAP chart from a header and an image, and
' turning a KAP file into TIFF or PNG or passing it to bsbfix.exe. Event handlers read the user's
' choices from the controls and keep them in shared public fields such as FullPath, TextMatch,
' Extension and the image flags. GetActualValues rebuilds the output path from those fields
' whenever a choice changes. Every external tool runs as a hidden process whose standard output is
' read to the end and then logged or returned. Image inspection and conversion need
' GraphicsMagick's gm.exe; when it is not found, the KAP menu entry is disabled and the embedded
' installer can be started.
Option Explicit On
Imports System.Text.RegularExpressions
Imports System.Text
Imports System.IO
Imports System.Reflection
Imports System.Resources
Imports System.ComponentModel
Imports System.Threading

''' <summary>
''' Keeps all window state in public fields, so the order in which the handlers run decides which
''' values GetActualValues and btnCreateKapFile_Click see.
''' </summary>
Public Class Form1
    ''' <summary>
    ''' While True, rbtnMenu_CheckedChanged switches no panel.
    ''' </summary>
    Public Busy As Boolean = False
    ''' <summary>
    ''' Gets a trailing separator in Form1_Load, because file names are appended to it by plain
    ''' concatenation, as the installer path in InstallGM is.
    ''' </summary>
    Public TEMP As String = Path.GetTempPath
    ''' <summary>
    ''' Output folder for header conversion. GetActualValues replaces it with the custom path when
    ''' that box is checked and gives it a trailing separator; unchecking the custom path restores
    ''' FullPathOrg.
    ''' </summary>
    Public FullPath As String
    ''' <summary>
    ''' Folder of the opened calibration file, kept so that unchecking the custom path can restore
    ''' FullPath.
    ''' </summary>
    Public FullPathOrg As String
    ''' <summary>
    ''' Base name of the header output file: the last chart number found on load, the selected
    ''' cobMCC entry when there are several sets, or the custom name.
    ''' </summary>
    Public TextMatch As String
    ''' <summary>
    ''' Chart number saved when the file holds a single set; clearing the custom name restores
    ''' TextMatch from it.
    ''' </summary>
    Public TextMatchOrg As String
    ''' <summary>
    ''' Header file extension; every handler that drops the custom extension resets it to "hdr".
    ''' </summary>
    Public Extension As String = "hdr"
    Public IsFileLoaded As Boolean = False
    ''' <summary>
    ''' An empty result is taken in Form1_Load to mean that GraphicsMagick is absent; otherwise
    ''' gm.exe is joined to this folder with Path.Combine.
    ''' </summary>
    Public GMPath As String = KFU_Header.SearchGraphicsMagick()
    Public GMInstalled As Boolean = False
    Public OwnAppPath = (Path.GetDirectoryName(Application.ExecutablePath))
    Public UnsavedData As Boolean = False
    Public ScaleFactor As Decimal = 1
    ''' <summary>
    ''' The four image flags are cleared before each image load, and GetImageInfo sets them from the
    ''' gm identify report. The image is passed to tif2bsb.exe unchanged only when all four are
    ''' True; any False flag makes btnCreateKapFile_Click convert it first.
    ''' </summary>
    Public IsTiff As Boolean = False
    Public IsDepth As Boolean = False
    Public IsPalette As Boolean = False
    Public IsPseudoClass As Boolean = False
    ''' <summary>
    ''' "MC" after a calibration directory is opened on the KAP panel, which makes KAP creation run
    ''' mc2bsbh.exe first; "BSB" when the file is used as a header directly.
    ''' </summary>
    Public HeaderType As String = ""
    ''' <summary>
    ''' True while cobMultiKap still lists the prompt followed by chart numbers; cleared once its
    ''' entries are replaced by image names.
    ''' </summary>
    Public IsInitialSelection As Boolean = True
    ''' <summary>
    ''' Colour count written by the CountUniqueColors thread. It stays 0 when the count cannot be
    ''' parsed, and btnCreateKapFile_Click rewrites it before choosing the palette size.
    ''' </summary>
    Public UniqueColors As Integer = 0
    ''' <summary>
    ''' Thread started for each image load; btnCreateKapFile_Click joins it before reading
    ''' UniqueColors.
    ''' </summary>
    Public CountColors As Thread
    ''' <summary>
    ''' Looks up a localised text in the KFU_Strings resources of the running assembly; a new
    ''' ResourceManager is built on each call. For a name that is not in the resources,
    ''' ResourceManager returns Nothing.
    ''' </summary>
    Public Function GetString(ByVal name As String)
        Dim rm As New ResourceManager("KAP_File_Utility.KFU_Strings", Assembly.GetExecutingAssembly)
        Return rm.GetString(name)
    End Function

    ''' <summary>
    ''' Resets all three panels to their empty state, then records whether gm.exe was found or
    ''' offers to install it.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' A trailing separator is needed because file names are appended to TEMP with plain string
        ' concatenation.
        If TEMP.Substring(TEMP.Length - 1) <> Path.DirectorySeparatorChar Then
            TEMP = TEMP + Path.DirectorySeparatorChar
        End If

        ' Panel1 holds the set selector shown only for files with several sets. Panel2 stays
        ' disabled until a file loads, and the Validated handlers use that state as their "file
        ' loaded" test.
        Panel1.Visible = False
        Panel2.Enabled = False
        btnSaveFile.Enabled = False
        ClearPanHeader()
        ClearPanKap()
        ClearPanTool()
        ' A non-empty GMPath counts as installed; otherwise the user is asked, and GMInstalled
        ' stays False even if the installer is started.
        If GMPath <> "" Then
            GMInstalled = True
            Return
        Else
            InstallGM()
        End If
    End Sub

    ''' <summary>
    ''' On Yes, writes the embedded installer to TEMP, starts it and closes this window; on No,
    ''' nothing changes and the program runs without GraphicsMagick features.
    ''' </summary>
    Private Sub InstallGM()
        Dim message As DialogResult = MessageBox.Show(GetString("String2") & vbCrLf & vbCrLf & GetString("String3"), "GraphicsMagick", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
        If message = vbYes Then
            ' A copy left in TEMP by an earlier run is reused rather than rewritten.
            If Not File.Exists(TEMP + "GraphicsMagick-1.3.12-Q8-windows-dll.exe") Then
                File.WriteAllBytes(TEMP + "GraphicsMagick-1.3.12-Q8-windows-dll.exe", My.Resources.GraphicsMagick_1_3_12_Q8_windows_dll)
            End If

            Dim GMSetup As New Process
            GMSetup.StartInfo.FileName = TEMP + "GraphicsMagick-1.3.12-Q8-windows-dll.exe"
            GMSetup.StartInfo.WindowStyle = ProcessWindowStyle.Normal
            GMSetup.StartInfo.CreateNoWindow = False
            GMSetup.StartInfo.RedirectStandardInput = False
            GMSetup.StartInfo.RedirectStandardOutput = False
            GMSetup.StartInfo.RedirectStandardError = False
            ' Started through the shell with no redirected streams, so the installer shows its own
            ' window and runs on after this window closes.
            GMSetup.StartInfo.UseShellExecute = True
            GMSetup.Start()
            Close()
        End If
    End Sub


    ''' <summary>
    ''' Runs once the window is on screen, so the menu reset acts on controls that are already laid
    ''' out.
    ''' </summary>
    Private Sub Form1_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        InitialzeMainMenu()
    End Sub

    ''' <summary>
    ''' Unchecks every radio button in panMenu, so no work panel is chosen, and brings the intro
    ''' panel to the front. Without GraphicsMagick it also disables the KAP entry and shows the
    ''' install notice. PictureBox1_Click calls it too, to return to this start view.
    ''' </summary>
    Private Sub InitialzeMainMenu()
        For Each radbut As Control In panMenu.Controls
            If TypeOf radbut Is RadioButton Then
                DirectCast(radbut, RadioButton).Checked = False
            End If
            If Not GMInstalled Then
                rbtnKap.Enabled = False
                panNoGM.Visible = True
            End If

        Next
        panIntro.BringToFront()
    End Sub

    ''' <summary>
    ''' A click whose screen position falls inside rbtnKap's rectangle shows the GraphicsMagick
    ''' notice. Any other click toggles the menu width: a splitter at 149 goes to 12, and any other
    ''' value goes to 149.
    ''' </summary>
    Private Sub panMenu_Click(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles panMenu.Click
        Dim MenuPos As Point = PointToScreen(rbtnKap.Location)
        If (sender.MousePosition.X >= MenuPos.X And _
            sender.MousePosition.X <= MenuPos.X + rbtnKap.Width) And _
            (sender.MousePosition.Y >= MenuPos.Y And _
            sender.MousePosition.Y <= MenuPos.Y + rbtnKap.Height) Then
            MessageBox.Show(GetString("String4"), "GraphicsMagick", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        If spcMain.SplitterDistance = 149 Then
            spcMain.SplitterDistance = 12
        Else
            spcMain.SplitterDistance = 149
        End If

    End Sub

    ''' <summary>
    ''' Each menu button raises this event both when it is checked and when it is unchecked. Select
    ''' Case True brings forward the panel of whichever button is checked at that moment, so the
    ''' unchecked button's event changes nothing.
    ''' </summary>
    Private Sub rbtnMenu_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rbtnHeader.CheckedChanged, rbtnBatch.CheckedChanged, rbtnKap.CheckedChanged
        If Busy Then
            Return
        End If
        Select Case True
            Case rbtnHeader.Checked
                panHeader.BringToFront()
            Case rbtnBatch.Checked
                panTool.BringToFront()
            Case rbtnKap.Checked
                panKap.BringToFront()
        End Select
    End Sub

    ''' <summary>
    ''' Loads a calibration directory for header conversion. It reads the text, finds each bracketed
    ''' "[name.ext]" section, fills cobMCC with an entry at index 0 followed by one name per set,
    ''' and computes the first output path.
    ''' </summary>
    Private Sub btnHeaderInputFileDiag_Click(sender As System.Object, e As System.EventArgs) Handles btnHeaderInputFileDiag.Click
        ' Unsaved data warning
        If UnsavedData Then
            ' Answering No keeps the current file and settings untouched.
            Dim message As DialogResult = MessageBox.Show(GetString("String5") & vbCrLf & vbCrLf & GetString("String6"), GetString("String7"), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If message = vbNo Then
                Return
            End If
        End If

        With OpenFileDialog1
            .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            .Filter = GetString("String8")
            .FileName = "CHARTCAL.DIR"

            If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                ' The old state is cleared only after a file is picked, so cancelling the dialog
                ' keeps the current file.
                ClearPanHeader()
                Dim filename As String = .FileName
                FullPath = Path.GetDirectoryName(filename)
                FullPathOrg = FullPath
                Dim ChartcalFile As New StreamReader(filename)
                Dim ChartCalFileContent As String = ""
                Me.Cursor = Cursors.WaitCursor
                tbLog.AppendText("read file " & filename & " ")
                Try
                    ' Reads line by line and rejoins the lines with CRLF, writing one dot to the
                    ' log per line as progress.
                    While ChartcalFile.Peek() <> -1
                        ChartCalFileContent += ChartcalFile.ReadLine() + vbCrLf
                        tbLog.AppendText(".")
                    End While
                Catch
                    MessageBox.Show(GetString("String9"))
                    Me.Cursor = Cursors.Default
                    Exit Sub
                Finally
                    ChartcalFile.Close()
                End Try

                ' evaluate chart numbers
                Dim hash_matches As Regex = New Regex("\[(.*)\.(.*)\]")
                ' Greedy groups split at the last dot: "[1234.TIF]" gives group 1 "1234", and
                ' "[A.B.C]" gives group 1 "A.B". Replacing the whole match with "$1" keeps only
                ' the name.
                Dim matches As MatchCollection = hash_matches.Matches(ChartCalFileContent)
                Dim numMcc As Integer = 0
                cobMCC.Items.Add(GetString("String10"))
                cobMCC.SelectedIndex = 0
                For Each Match As Match In matches
                    numMcc += 1
                    ' TextMatch is overwritten on each pass, so after the loop it holds the last
                    ' set's name; with one set that is the only name.
                    TextMatch = hash_matches.Replace(Match.ToString, "$1")
                    cobMCC.Items.Add(TextMatch)
                Next

                ' With no sections the load stops here, leaving only the index-0 entry in cobMCC
                ' and the input and output boxes empty.
                If numMcc <= 0 Then
                    tbLog.AppendText("-> Error: Found no valid calibration data" & vbCrLf)
                    MessageBox.Show(GetString("String11"), GetString("Str_Error"))
                    Me.Cursor = Cursors.Default
                    Return
                End If

                ' show file contents and file information
                tbFileContent.Text = ChartCalFileContent
                tbInputFile.Text = filename
                ' With one set, cobMCC has two entries and GetActualValues uses TextMatch: a file
                ' in "C:\charts" holding "[1234.TIF]" gives "C:\charts\1234.hdr". With several
                ' sets it uses the selected entry, which here is the index-0 text.
                Dim OutputFilePath As String = GetActualValues()
                Panel2.Enabled = True
                ' Makes the next file open ask before discarding this one; a save clears it.
                UnsavedData = True
                btnSaveFile.Enabled = True

                ' A single set allows a custom file name right away. TextMatchOrg keeps the number
                ' so that unchecking the custom name can restore it.
                If numMcc = 1 Then
                    Panel1.Visible = False
                    chkbCustomFileName.Enabled = True
                    tbLog.AppendText("-> OK" & vbCrLf)
                    tbOutputFile.Text = OutputFilePath
                    TextMatchOrg = TextMatch

                ElseIf numMcc > 1 Then
                    cobMCC.SelectedIndex = 0
                    ' With several sets the selector is shown. The custom file name stays disabled
                    ' until cobMCC_SelectedIndexChanged sees a specific set chosen.
                    Panel1.Visible = True
                    tbLog.AppendText("-> OK" & vbCrLf)
                    tbOutputFile.Text = OutputFilePath
                End If

                Me.Cursor = Cursors.Default
            End If
        End With
    End Sub

    ''' <summary>
    ''' Index 0 stands for all sets, where each output is named after its set, so a custom name is
    ''' not allowed there. Any selection drops a custom name already typed and recomputes the output
    ''' path. The convert-all loop in btnSaveFile_Click also raises this event for each set.
    ''' </summary>
    Private Sub cobMCC_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cobMCC.SelectedIndexChanged
        If cobMCC.SelectedIndex = 0 Then
            chkbCustomFileName.Checked = False
            chkbCustomFileName.Enabled = False
            tbCustomFileName.ReadOnly = True
            tbCustomFileName.Clear()
        Else
            chkbCustomFileName.Checked = False
            chkbCustomFileName.Enabled = True
            tbCustomFileName.ReadOnly = True
            tbCustomFileName.Clear()
        End If

        ' Moving focus to the panel takes it off the custom text boxes, which raises their
        ' validation events.
        panHeader.Focus()
        tbOutputFile.Text = GetActualValues()
    End Sub

    ''' <summary>
    ''' Choosing a folder here also ticks the custom path box. Setting Checked in code raises no
    ''' Click event, so chkbCustomPath_Click does not open a second dialog.
    ''' </summary>
    Private Sub btnSelectNewPath_Click(sender As System.Object, e As System.EventArgs) Handles btnSelectNewPath.Click
        With FolderBrowserDialog1
            .Description = GetString("String12")
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                If chkbCustomPath.Checked = False Then
                    chkbCustomPath.Checked = True
                End If
                tbCustomPath.Text = .SelectedPath
                tbOutputFile.Text = GetActualValues()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Click arrives after the box has already toggled, so Checked is the new state. Cancelling the
    ''' folder dialog unticks the box again; unticking drops the custom folder and returns to the
    ''' input file's folder.
    ''' </summary>
    Private Sub chkbCustomPath_Click(sender As System.Object, e As System.EventArgs) Handles chkbCustomPath.Click
        If chkbCustomPath.Checked = True Then
            With FolderBrowserDialog1
                .Description = GetString("String12")
                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    tbCustomPath.Text = .SelectedPath
                    tbOutputFile.Text = GetActualValues()
                Else
                    chkbCustomPath.Checked = False
                End If
            End With
        Else
            tbCustomPath.Clear()
            FullPath = FullPathOrg
            tbOutputFile.Text = GetActualValues()
        End If
    End Sub

    ''' <summary>
    ''' Ticking only makes the box editable; the name is applied when the box validates. Unticking
    ''' restores TextMatchOrg. With several sets GetActualValues then uses the selected set's name,
    ''' so a TextMatchOrg of Nothing does no harm there.
    ''' </summary>
    Private Sub chkbCustomFilename_Click(sender As System.Object, e As System.EventArgs) Handles chkbCustomFileName.Click
        If chkbCustomFileName.Checked = True Then
            tbCustomFileName.ReadOnly = False
            tbCustomFileName.Focus()
        Else
            tbCustomFileName.ReadOnly = True
            tbCustomFileName.Clear()
            TextMatch = TextMatchOrg
            tbOutputFile.Text = GetActualValues()
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the custom name: the typed extension applies on validation, and unticking
    ''' restores "hdr".
    ''' </summary>
    Private Sub chkbCustomFileExtension_Click(sender As System.Object, e As System.EventArgs) Handles chkbCustomFileExtension.Click
        If chkbCustomFileExtension.Checked = True Then
            tbCustomFileExtension.ReadOnly = False
            tbCustomFileExtension.Focus()
        Else
            tbCustomFileExtension.ReadOnly = True
            tbCustomFileExtension.Clear()
            Extension = "hdr"
            tbOutputFile.Text = GetActualValues()
        End If
    End Sub

    ''' <summary>
    ''' An empty box counts as "no custom name": the tick is removed and the chart number comes
    ''' back. Invalid characters bring a warning and return focus to the box rather than cancelling
    ''' the event, so the text is kept.
    ''' </summary>
    Private Sub tbCustomFileName_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles tbCustomFileName.Validating
        If tbCustomFileName.Text = "" Then
            chkbCustomFileName.Checked = False
            tbCustomFileName.ReadOnly = True
            TextMatch = TextMatchOrg
        ElseIf Not IsValidFilename(tbCustomFileName.Text) Then
            MessageBox.Show(GetString("String13") & vbCrLf & GetString("String14") & vbCrLf & vbCrLf & GetString("String15") & vbCrLf & GetString("String16") & ControlChars.Quote & GetString("String17"), GetString("String18"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            tbCustomFileName.Focus()
        End If
    End Sub

    Private Sub tbCustomFileName_Validated(sender As Object, e As System.EventArgs) Handles tbCustomFileName.Validated
        ' Mono also validates this box when the form closes, before any file is open.
        If IsValidFilename(tbCustomFileName.Text) And Panel2.Enabled Then
            tbOutputFile.Text = GetActualValues()
        End If
    End Sub

    ''' <summary>
    ''' Mirrors tbCustomFileName_Validating. SelectAll marks the bad text so that typing replaces
    ''' it.
    ''' </summary>
    Private Sub tbCustomFileExtension_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles tbCustomFileExtension.Validating
        If tbCustomFileExtension.Text.Length = 0 Then
            chkbCustomFileExtension.Checked = False
            tbCustomFileExtension.ReadOnly = True
        ElseIf Not IsValidFilename(tbCustomFileExtension.Text) Then
            MessageBox.Show(GetString("String13") & vbCrLf & GetString("String14") & vbCrLf & vbCrLf & GetString("String15") & vbCrLf & GetString("String16") & ControlChars.Quote & GetString("String17"), GetString("String18"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            tbCustomFileExtension.SelectAll()
            tbCustomFileExtension.Focus()
        End If
    End Sub

    Private Sub tbCustomFileExtension_Validated(sender As Object, e As System.EventArgs) Handles tbCustomFileExtension.Validated
        ' Mono also validates this box when the form closes, before any file is open.
        If IsValidFilename(tbCustomFileExtension.Text) And Panel2.Enabled Then
            tbOutputFile.Text = GetActualValues()
        End If
    End Sub

    ''' <summary>
    ''' Converts the loaded calibration file with mc2bsbh.exe in one of three modes. More than two
    ''' cobMCC entries means several sets, because index 0 is the "all" entry: a file with three
    ''' sets has four entries. A specific set adds "-s name" and one "-o" path; index 0 converts
    ''' each set to its own file; a single set passes only "-o".
    ''' </summary>
    Private Sub btnSaveFile_Click(sender As System.Object, e As System.EventArgs) Handles btnSaveFile.Click

        ' The input path is quoted so that spaces in it stay inside one argument.
        Dim CmdLineArgs As String = """" + tbInputFile.Text + """"
        If cobMCC.Items.Count > 2 Then
            If cobMCC.SelectedIndex <> 0 Then

                ' Add command line arguments for one single output file
                CmdLineArgs += " -s " & cobMCC.SelectedItem.ToString
                CmdLineArgs += " -o """ + tbOutputFile.Text + """"
                ' Declining to overwrite aborts before mc2bsbh.exe runs. This mode leaves
                ' UnsavedData as it is.
                Dim overwrite As Boolean = OverwriteExistingFile(tbOutputFile.Text)
                If Not overwrite Then
                    Exit Sub
                End If
            Else
                ' Add command line arguments and convert multi kaps
                If FullPath.Substring(FullPath.Length - 1) <> Path.DirectorySeparatorChar Then
                    FullPath = FullPath + Path.DirectorySeparatorChar
                End If
                ' FullPath has just been given a trailing separator, because output names are
                ' concatenated onto it below. The bar counts sets: three sets give Maximum 3 and i
                ' runs from 1 to 3, skipping the index-0 entry.
                KFU_PGB.ProgressBar1.Maximum = cobMCC.Items.Count - 1
                KFU_PGB.lbType.Text = GetString("String19")
                ShowProgressBar()
                KFU_PGB.TopMost = True
                For i As Integer = 1 To cobMCC.Items.Count - 1
                    KFU_PGB.ProgressBar1.Value = i
                    KFU_PGB.lbProgress.Text = GetString("String20") & i & GetString("String21") & cobMCC.Items.Count - 1
                    KFU_PGB.Refresh()
                    ' Selecting each set raises cobMCC_SelectedIndexChanged, which updates the
                    ' shown output path and drops any custom name while the loop runs.
                    cobMCC.SelectedIndex = i
                    ' In this mode the path is FullPath, set name and Extension, built here rather
                    ' than read from tbOutputFile. A declined overwrite skips only that set.
                    Dim overwrite As Boolean = OverwriteExistingFile(FullPath & cobMCC.SelectedItem.ToString & "." + Extension)
                    If overwrite Then
                        ConvertAllCustomStyle(CmdLineArgs & " -s " & cobMCC.SelectedItem.ToString & " -o """ & FullPath & cobMCC.SelectedItem.ToString & "." + Extension & """")
                    End If
                Next
                HideProgressBar()
                ' Returning to index 0 leaves the selector on "all", as it was before the loop.
                cobMCC.SelectedIndex = 0
                UnsavedData = False
                Exit Sub
            End If
        Else
            CmdLineArgs += " -o """ + tbOutputFile.Text + """"
            Dim overwrite As Boolean = OverwriteExistingFile(tbOutputFile.Text)
            If Not overwrite Then
                Exit Sub
            End If
            UnsavedData = False
        End If
        ' Reached only by the specific-set and single-set modes, after the overwrite check has
        ' passed.
        ConvertAllCustomStyle(CmdLineArgs)
    End Sub

    ''' <summary>
    ''' Runs mc2bsbh.exe from a "Resources" folder, resolved against the current working directory,
    ''' and appends its standard output to tbLog. Standard error is drained but not shown.
    ''' </summary>
    Private Sub ConvertAllCustomStyle(ByVal arg As String)
        Dim CmdLine As New Process
        CmdLine.StartInfo.FileName = "Resources" & Path.DirectorySeparatorChar & "mc2bsbh.exe"
        CmdLine.StartInfo.Arguments = arg
        CmdLine.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        CmdLine.StartInfo.CreateNoWindow = True
        CmdLine.StartInfo.RedirectStandardInput = True
        CmdLine.StartInfo.RedirectStandardOutput = True
        CmdLine.StartInfo.RedirectStandardError = True
        CmdLine.StartInfo.UseShellExecute = False
        CmdLine.Start()
        Dim LogFileContent As String
        Dim ReadStandardOutput As StreamReader = CmdLine.StandardOutput
        Dim ReadStandardError As StreamReader = CmdLine.StandardError
        Dim ReadError As Tasks.Task(Of String) = ReadStandardError.ReadToEndAsync()
        ' Standard output is read to the end before WaitForExit, and standard error is drained
        ' meanwhile. Otherwise a child that fills a pipe buffer would block and the wait would
        ' never return.
        LogFileContent = ReadStandardOutput.ReadToEnd()
        CmdLine.WaitForExit()
        If Not CmdLine.HasExited Then
            CmdLine.Kill()
        End If
        ReadStandardOutput.Close()
        ' The error task is awaited before its reader is closed, so the reader is not closed while
        ' the task still reads it.
        ReadError.Wait()
        ReadStandardError.Close()
        CmdLine.Close()
        tbLog.AppendText(LogFileContent & vbCrLf)
    End Sub

    ''' <summary>
    ''' Returns True when the file does not exist or the user agrees to overwrite it. The progress
    ''' window loses TopMost so the question is not hidden under it, and is set back to TopMost
    ''' afterwards.
    ''' </summary>
    Private Function OverwriteExistingFile(ByVal filePath As String)
        Dim NoExists As Boolean = True
        If File.Exists(filePath) Then
            KFU_PGB.TopMost = False
            Dim Message As DialogResult = MessageBox.Show(GetString("String22") & filePath & GetString("String23") & vbCrLf & GetString("String24"), GetString("String25"), MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
            If Message = vbNo Then
                NoExists = False
            End If
            KFU_PGB.TopMost = True
        End If
        Return NoExists
    End Function

    ''' <summary>
    ''' Clears the input, the output and the set list every time. With Keep settings ticked it stops
    ''' there, so the custom path, name and extension carry over to the next file, and Extension
    ''' keeps its custom value.
    ''' </summary>
    Private Sub ClearPanHeader()
        tbInputFile.Clear()
        tbOutputFile.Clear()
        cobMCC.Items.Clear()
        btnSaveFile.Enabled = False

        If chkbKeepSettings.Checked Then Exit Sub
        tbCustomPath.Clear()
        tbCustomFileName.Clear()
        tbCustomFileName.ReadOnly = True
        tbCustomFileExtension.Clear()
        tbCustomFileExtension.ReadOnly = True
        chkbCustomPath.Checked = False
        chkbCustomFileName.Checked = False
        chkbCustomFileExtension.Checked = False
        Extension = "hdr"
    End Sub

    ''' <summary>
    ''' Resets the KAP panel and all per-image state. The shown image is disposed and replaced with
    ''' a 1 by 1 bitmap, which releases the file that Image.FromFile kept open.
    ''' </summary>
    Private Sub ClearPanKap()
        tbHeaderFile.Clear()
        tbHeaderFile.ReadOnly = True
        tbKapCal.Clear()
        tbKapImgInfo.Clear()
        tbImageFile.Clear()
        If PictureBox2.Image IsNot Nothing Then
            PictureBox2.Image.Dispose()
            PictureBox2.Image = New Bitmap(1, 1)
            PictureBox2.Size = PictureBox2.Image.Size
        End If
        TabControl1.Visible = False
        lbMultiKap.Enabled = False
        IsInitialSelection = True
        cobMultiKap.Items.Clear()
        cobMultiKap.Enabled = False
        listbImgFileNames.Items.Clear()
        grpbImgFileKap.Enabled = False
        btnCreateKapFile.Enabled = False
        chkbSaveTmpHdr.Checked = False
        chkbSaveTmpHdr.Enabled = False
        chkbSaveTmpImage.Checked = False
        chkbSaveTmpImage.Enabled = False
        panKap.Refresh()
        IsTiff = False
        IsDepth = False
        IsPalette = False
        IsPseudoClass = False
        UniqueColors = 0
    End Sub

    Private Sub ClearPanTool()
        ClearPanTool_Kap2Img()
    End Sub

    ''' <summary>
    ''' TIFF is the default output type for the KAP-to-image tool.
    ''' </summary>
    Private Sub ClearPanTool_Kap2Img()
        tbToolKapFile.Clear()
        rbtnToolTiff.Checked = True
        btnToolSaveImage.Enabled = False
    End Sub

    ''' <summary>
    ''' Builds the header output path as folder, base name, ".", extension. A ticked custom path
    ''' replaces FullPath, which keeps that value until the box is unticked. Example: FullPath
    ''' "C:\charts", one set "1234", no custom name, custom extension "txt" gives
    ''' "C:\charts\1234.txt".
    ''' </summary>
    Private Function GetActualValues()
        Dim multimcc As Boolean = cobMCC.Items.Count > 2
        If chkbCustomPath.Checked And tbCustomPath.Text IsNot Nothing Then
            FullPath = tbCustomPath.Text
        End If
        If Not FullPath.Substring(FullPath.Length - 1) = Path.DirectorySeparatorChar Then
            FullPath = FullPath + Path.DirectorySeparatorChar
        End If
        ' With several sets and no custom name, the base name is the selected cobMCC entry; a
        ' custom name wins when ticked. With one set and no custom name, TextMatch is left as it
        ' is.
        If multimcc And chkbCustomFileName.Checked = False Then
            TextMatch = cobMCC.SelectedItem.ToString
        ElseIf chkbCustomFileName.Checked And tbCustomFileName.Text IsNot Nothing Then
            TextMatch = tbCustomFileName.Text
        End If
        ' A ticked custom extension is also written into Extension, so it stays in effect until
        ' one of the handlers resets Extension to "hdr".
        If chkbCustomFileExtension.Checked And tbCustomFileExtension.Text IsNot Nothing Then
            Extension = tbCustomFileExtension.Text
        End If
        Return FullPath + TextMatch + "." + Extension
    End Function

    ''' <summary>
    ''' True when the text holds none of \ / : * ? " &lt; &gt; |. An empty string also returns True.
    ''' </summary>
    Private Function IsValidFilename(ByVal inputFileName As String)
        Dim match As Match = Regex.Match(inputFileName, "[\\\/\:\*\?\" + ControlChars.Quote + "\<\>\|]")
        Return (Not match.Success) 'Returns true if no invalid characters are found
    End Function

    ''' <summary>
    ''' Enter moves focus to the panel, which validates the box and applies the typed value.
    ''' </summary>
    Private Sub tb_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles tbCustomFileName.KeyDown, tbCustomFileExtension.KeyDown
        If e.KeyCode = Keys.Enter Then panHeader.Focus()
    End Sub

    ''' <summary>
    ''' KFU_PGB is used through its default form instance, so this file's steps share one progress
    ''' window.
    ''' </summary>
    Private Sub ShowProgressBar()
        KFU_PGB.Show()
        KFU_PGB.BringToFront()
    End Sub

    Private Sub HideProgressBar()
        KFU_PGB.Hide()
    End Sub

    ''' <summary>
    ''' Opens a file for KAP creation. Filter entries 1 and 2 treat it as a calibration directory
    ''' and collect its image names and chart numbers; any later entry treats it as a ready header.
    ''' Any exception in the process, including a read error, is reported by the Catch below.
    ''' </summary>
    Private Sub btnOpenCal_Click(sender As System.Object, e As System.EventArgs) Handles btnOpenCal.Click
        With OpenFileDialog1
            .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            .Filter = GetString("String26")
            .FileName = "CHARTCAL.DIR"
            Try
                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ClearPanKap()
                    Dim filename As String = .FileName
                    Dim FullPathSafe As String = Path.GetDirectoryName(filename)
                    If FullPathSafe.Substring(FullPathSafe.Length - 1) <> Path.DirectorySeparatorChar Then
                        FullPathSafe = FullPathSafe + Path.DirectorySeparatorChar
                    End If
                    ' The calibration folder, with a trailing separator, is kept in the group box
                    ' Tag. TryAutoLoadImage prepends it to the image filenames.
                    grpbCalFileKap.Tag = FullPathSafe
                    Dim FileExtensionIdx As Integer = .FilterIndex

                    tbHeaderFile.Text = filename
                    Dim ChartcalFile As New StreamReader(filename)
                    Dim filecontent As String = ""
                    Me.Cursor = Cursors.WaitCursor

                    While ChartcalFile.Peek() <> -1
                        filecontent += ChartcalFile.ReadLine() + vbCrLf
                    End While
                    ChartcalFile.Close()

                    If FileExtensionIdx < 3 Then
                        Dim hash_matches As Regex = New Regex("\[(.*)\.(.*)\]")
                        Dim matches As MatchCollection = hash_matches.Matches(filecontent)
                        Dim numMcc As Integer = 0
                        ' Slot 0 holds a placeholder, so that arrayMcc(i) is the i-th set; ReDim
                        ' Preserve grows the array by one per match, so two sets give length 3.
                        Dim arrayMcc(0) As String
                        arrayMcc(0) = ""
                        For Each Match As Match In matches
                            numMcc += 1
                            Dim matchNumber As String = hash_matches.Replace(Match.ToString, "$1")
                            ' "$1.$2" rebuilds the section's file name, so "[1234.TIF]" lists
                            ' "1234.TIF" as the image that belongs to that set.
                            Dim matchFilename As String = hash_matches.Replace(Match.ToString, "$1.$2")
                            listbImgFileNames.Items.Add(matchFilename)
                            ReDim Preserve arrayMcc(numMcc)
                            arrayMcc(numMcc) = matchNumber
                        Next

                        If numMcc <= 0 Then
                            MessageBox.Show(GetString("String11"), GetString("Str_Error"))
                            Me.Cursor = Cursors.Default
                            Return
                        End If

                        ' Show content and file information
                        HeaderType = "MC"
                        chkbSaveTmpHdr.Enabled = True
                        ' One set loads its image at once. With several sets, the image group
                        ' stays disabled until a set is picked in cobMultiKap.
                        If numMcc = 1 Then
                            tbHeaderFile.Text = filename
                            TryAutoLoadImage(0)
                            grpbImgFileKap.Enabled = True
                        ElseIf numMcc > 1 Then
                            ' Entry 0 is a prompt and entries 1 onward are chart numbers, in the
                            ' same order as listbImgFileNames.
                            cobMultiKap.Items.Add(GetString("String27"))
                            cobMultiKap.SelectedIndex = 0
                            For i As Integer = 1 To arrayMcc.Length - 1
                                cobMultiKap.Items.Add(arrayMcc(i))
                            Next
                            lbMultiKap.Enabled = True
                            cobMultiKap.Enabled = True
                        End If
                        tbKapCal.Text = filecontent
                        Me.Cursor = Cursors.Default
                    Else
                        ' A header is used as it is: no image list is built, so the image must be
                        ' opened by hand.
                        HeaderType = "BSB"
                        tbKapCal.Text = filecontent
                        Me.Cursor = Cursors.Default
                        grpbImgFileKap.Enabled = True
                    End If
                End If
            Catch ex As Exception
                Me.Cursor = Cursors.Default
                MsgBox(GetString("Msg_Error") & ex.Message)
                Exit Sub
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Without GraphicsMagick only TIFF is offered, since no other format could be converted.
    ''' </summary>
    Private Sub btnOpenImage_Click(sender As System.Object, e As System.EventArgs) Handles btnOpenImage.Click
        With OpenFileDialog1
            If GMInstalled Then
                .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                .Filter = GetString("String28")
            Else
                .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                .Filter = "TIFF files|*.tif"
            End If
            Try
                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    LoadImagePicBox2(.FileName)
                End If
            Catch ex As Exception
                MsgBox(GetString("Msg_Error") & ex.Message)
                Exit Sub
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Gives the picture box focus when the pointer enters it, so that mouse wheel events go to it.
    ''' </summary>
    Private Sub PictureBox2_MouseEnter(sender As Object, e As System.EventArgs) Handles PictureBox2.MouseEnter
        PictureBox2.Focus()
    End Sub

    Private Sub PictureBox2_MouseWheel(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles PictureBox2.MouseWheel
    End Sub

    Private Sub PictureBox2_Click(sender As Object, e As System.EventArgs) Handles PictureBox2.Click
    End Sub

    ''' <summary>
    ''' Works in two phases. While IsInitialSelection is True, choosing chart number k replaces the
    ''' entries with the image base names and no prompt, which moves every index down by one, then
    ''' selects k-1. That selection raises this event again in the second phase, which clears the
    ''' previous image state and loads image k-1. Example: the second number sits at index 2, so
    ''' index 1 is selected and the second set's image loads.
    ''' </summary>
    Private Sub cobMultiKap_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cobMultiKap.SelectedIndexChanged

        Dim OldIndex As Integer = cobMultiKap.SelectedIndex
        If IsInitialSelection Then
            If cobMultiKap.SelectedIndex <> 0 Then

                IsInitialSelection = False
                cobMultiKap.Items.Clear()

                For i As Integer = 0 To listbImgFileNames.Items.Count - 1
                    Dim myitem As String = Path.GetFileNameWithoutExtension(listbImgFileNames.Items.Item(i).ToString)
                    cobMultiKap.Items.Add(myitem)
                Next
                grpbImgFileKap.Enabled = True
                ' The combo was just cleared, so this assigns -1 and leaves the list unselected
                ' until TryAutoLoadImage selects an entry.
                listbImgFileNames.SelectedIndex = cobMultiKap.SelectedIndex
                cobMultiKap.SelectedIndex = OldIndex - 1
            End If
        Else
            If PictureBox2.Image IsNot Nothing Then
                PictureBox2.Image.Dispose()
                PictureBox2.Image = New Bitmap(1, 1)
                PictureBox2.Size = PictureBox2.Image.Size
            End If
            btnCreateKapFile.Enabled = False
            tbKapImgInfo.Clear()
            tbImageFile.Clear()
            IsTiff = False
            IsDepth = False
            IsPalette = False
            IsPseudoClass = False
            UniqueColors = 0
            chkbSaveTmpImage.Checked = False
            chkbSaveTmpImage.Enabled = False
            TryAutoLoadImage(cobMultiKap.SelectedIndex)
        End If
    End Sub

    ''' <summary>
    ''' Selects the set's entry in listbImgFileNames, which btnCreateKapFile_Click later reads. The
    ''' image loads only if it exists in the calibration file's folder; otherwise the user opens one
    ''' by hand.
    ''' </summary>
    Private Sub TryAutoLoadImage(index As Integer)
        listbImgFileNames.SelectedIndex = index
        If File.Exists(grpbCalFileKap.Tag.ToString + listbImgFileNames.SelectedItem.ToString) Then
            LoadImagePicBox2(grpbCalFileKap.Tag.ToString + listbImgFileNames.SelectedItem.ToString)
        End If
    End Sub

    ''' <summary>
    ''' Shows the image and resets the flags. When GraphicsMagick is present it starts the colour
    ''' count thread and runs GetImageInfo, which sets the flags. If Image.FromFile fails, the
    ''' previous image stays and btnCreateKapFile stays as it was.
    ''' </summary>
    Private Sub LoadImagePicBox2(ByVal filename As String)
        Try
            ' Show image and image info
            Me.Cursor = Cursors.WaitCursor
            ' Image.FromFile keeps the file open for as long as the image is in use, so the image
            ' it replaces is disposed.
            Dim OldImage As Image = PictureBox2.Image
            PictureBox2.Image = Image.FromFile(filename)
            If OldImage IsNot Nothing Then OldImage.Dispose()
            tbImageFile.Text = filename
            TabControl1.Visible = True
            IsTiff = False
            IsDepth = False
            IsPalette = False
            IsPseudoClass = False
            If GMInstalled Then
                ' CountUniqueColors runs on its own thread with the filename it is given.
                ' UniqueColors keeps its previous value until that thread finishes, and
                ' btnCreateKapFile_Click waits for it.
                CountColors = New Thread(AddressOf Me.CountUniqueColors)
                CountColors.Start(filename)
                ' tbImageFile was filled above, and GetImageInfo reads the file name from there,
                ' so that assignment must stay first.
                GetImageInfo()
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(GetString("Msg_Error") & ex.Message)
            Exit Sub
        End Try

        Me.Cursor = Cursors.Default
        btnCreateKapFile.Enabled = True
        ' Uses the same test as btnCreateKapFile_Click: keeping the converted image is offered
        ' only when a conversion will happen. Without GraphicsMagick all flags stay False, so that
        ' is always the case.
        If Not IsTiff Or Not IsDepth Or Not IsPalette Or Not IsPseudoClass Then
            chkbSaveTmpImage.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Runs "gm identify -verbose" on the file named in tbImageFile, shows the whole report, and
    ''' searches it for four exact substrings. A match sets its flag to True; nothing here sets a
    ''' flag back to False, so callers clear them first. Example: an 8-bit palette TIFF whose report
    ''' has all four lines needs no conversion.
    ''' </summary>
    Private Sub GetImageInfo()
        Me.Cursor = Cursors.WaitCursor
        tbKapImgInfo.Clear()
        Dim filename As String = tbImageFile.Text
        Dim Gmprocess As New Process
        Dim arg As String = " identify -verbose "
        arg = arg + """" + filename + """"
        Gmprocess.StartInfo.FileName = Path.Combine(GMPath, "gm.exe")
        Gmprocess.StartInfo.Arguments = arg
        Gmprocess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        Gmprocess.StartInfo.CreateNoWindow = True
        Gmprocess.StartInfo.RedirectStandardInput = True
        Gmprocess.StartInfo.RedirectStandardOutput = True
        Gmprocess.StartInfo.RedirectStandardError = True
        Gmprocess.StartInfo.UseShellExecute = False
        Gmprocess.Start()
        Dim info As String
        Dim ReadStandardOutput As StreamReader = Gmprocess.StandardOutput
        Dim ReadStandardError As StreamReader = Gmprocess.StandardError
        Dim ReadError As Tasks.Task(Of String) = ReadStandardError.ReadToEndAsync()
        info = ReadStandardOutput.ReadToEnd()
        Gmprocess.WaitForExit()
        If Not Gmprocess.HasExited Then
            Gmprocess.Kill()
        End If
        ReadStandardOutput.Close()
        ReadError.Wait()
        ReadStandardError.Close()
        Gmprocess.Close()
        tbKapImgInfo.AppendText(info)

        Me.Cursor = Cursors.Default

        ' Check if image can be used as source bitmap
        Dim regex_1 As New Regex("Class: PseudoClass")
        ' Match.ToString gives "" when there is no match, which is what the test relies on.
        Dim match_1 As String = regex_1.Match(info).ToString
        If match_1 <> "" Then IsPseudoClass = True
        Dim regex_2 As New Regex("Type: palette")
        Dim match_2 As String = regex_2.Match(info).ToString
        If match_2 <> "" Then IsPalette = True
        Dim regex_3 As New Regex("Format: TIFF")
        Dim match_3 As String = regex_3.Match(info).ToString
        If match_3 <> "" Then IsTiff = True
        Dim regex_4 As New Regex("Depth: 8 bits-per-pixel component")
        Dim match_4 As String = regex_4.Match(info).ToString
        If match_4 <> "" Then IsDepth = True
    End Sub

    ''' <summary>
    ''' The parameter is Object because it serves as a ParameterizedThreadStart. It runs on a worker
    ''' thread and writes UniqueColors from there.
    ''' </summary>
    Private Sub CountUniqueColors(ByVal imageFile As Object)
        ' The Object argument is converted to String implicitly, which Option Strict Off permits.
        Dim filename As String = imageFile
        Dim Gmprocess As New Process
        Dim ColorCount As String
        Dim arg As String = " identify -format %k "
        arg = arg + """" + filename + """"
        Gmprocess.StartInfo.FileName = Path.Combine(GMPath, "gm.exe")
        Gmprocess.StartInfo.Arguments = arg
        Gmprocess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        Gmprocess.StartInfo.CreateNoWindow = True
        Gmprocess.StartInfo.RedirectStandardInput = True
        Gmprocess.StartInfo.RedirectStandardOutput = True
        Gmprocess.StartInfo.RedirectStandardError = True
        Gmprocess.StartInfo.UseShellExecute = False
        Gmprocess.Start()
        Dim Read_std As StreamReader = Gmprocess.StandardOutput
        Dim Read_err As StreamReader = Gmprocess.StandardError
        Dim ReadErr As Tasks.Task(Of String) = Read_err.ReadToEndAsync()
        ColorCount = Read_std.ReadToEnd()
        Gmprocess.WaitForExit()
        If Not Gmprocess.HasExited Then
            Gmprocess.Kill()
        End If
        Read_std.Close()
        ReadErr.Wait()
        Read_err.Close()
        Gmprocess.Close()
        ' gm identify -format %k prints the number of distinct colours, and that text is parsed
        ' into the count. For an image gm cannot read it prints an error or nothing: the count is 0.
        Integer.TryParse(ColorCount, UniqueColors)
    End Sub

    Private Sub btnKapSavePath_Click(sender As System.Object, e As System.EventArgs)
        With SaveFileDialog1
            .Filter = GetString("String29")
            .AddExtension = True
            .DefaultExt = "kap"
            .CreatePrompt = False
            .OverwritePrompt = True
            .InitialDirectory = Path.GetDirectoryName(tbHeaderFile.Text)
            .FileName = Path.GetFileNameWithoutExtension(tbImageFile.Text)
            Try
                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Dim filename As String = .FileName
                End If
            Catch ex As Exception
                MsgBox(GetString("Msg_Error") & ex.Message)
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Builds a KAP file from a header and an image in up to three steps. mc2bsbh.exe first makes a
    ''' header when the source is a calibration directory, and gm converts the image when a flag is
    ''' False. tif2bsb.exe then writes the KAP. The window is disabled throughout; the header and
    ''' image made in between go to the KAP's folder and are deleted afterwards unless the keep
    ''' boxes are ticked.
    ''' </summary>
    Private Sub btnCreateKapFile_Click(sender As System.Object, e As System.EventArgs) Handles btnCreateKapFile.Click
        With SaveFileDialog1
            .Filter = GetString("String29")
            .AddExtension = True
            .DefaultExt = "kap"
            .CreatePrompt = False
            .OverwritePrompt = True
            .InitialDirectory = Path.GetDirectoryName(tbHeaderFile.Text)
            .FileName = Path.GetFileNameWithoutExtension(tbImageFile.Text)
            Try
                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    '' Set mouse cursor and disable formular
                    Me.Enabled = False
                    Me.Cursor = Cursors.WaitCursor
                    ' The colour count of the loaded image is read below, so its thread is waited for.
                    If CountColors IsNot Nothing Then CountColors.Join()
                    ' Set process counter for progressbar
                    Dim NumberOfProcesses As Integer = 1
                    Dim NeedHdrConvert As Boolean = False
                    Dim NeedImgConvert As Boolean = False
                    ' A calibration directory is not a header yet, so it must go through
                    ' mc2bsbh.exe first.
                    If HeaderType = "MC" Then
                        NeedHdrConvert = True
                        NumberOfProcesses += 1
                    End If
                    If Not IsTiff Or Not IsDepth Or Not IsPalette Or Not IsPseudoClass Then
                        NeedImgConvert = True
                        NumberOfProcesses += 1
                    End If

                    '' Set global variables and display progressbar
                    Dim kapfilename As String = .FileName
                    ' The bar is hidden; only the label text tracks the steps.
                    KFU_PGB.ProgressBar1.Visible = False
                    KFU_PGB.lbType.Text = GetString("String30")
                    KFU_PGB.Show()
                    KFU_PGB.Refresh()
                    KFU_PGB.TopMost = True
                    KFU_PGB.Focus()
                    Dim TMP_CHARTCALFILE = tbHeaderFile.Text
                    ' Intermediate files are written next to the KAP, so this folder gets a
                    ' trailing separator for concatenation.
                    Dim TMP_KAPSAVEPATH As String = Path.GetDirectoryName(kapfilename)
                    If TMP_KAPSAVEPATH.Substring(TMP_KAPSAVEPATH.Length - 1) <> Path.DirectorySeparatorChar Then
                        TMP_KAPSAVEPATH = TMP_KAPSAVEPATH + Path.DirectorySeparatorChar
                    End If
                    Dim TMP_KAPFILE As String = Path.GetFullPath(kapfilename)
                    Dim TMP_HDRFILE As String = Path.GetFullPath(tbHeaderFile.Text)
                    Dim TMP_IMGFILE As String = Path.GetFullPath(tbImageFile.Text)
                    Dim convertformat As String
                    Dim converttif As String

                    '' Start with conversion from mapcal to bsb and image conversion using GraphicsMagick
                    If NeedHdrConvert Then
                        KFU_PGB.lbProgress.Text = GetString("String31")
                        KFU_PGB.Refresh()
                        Dim IsMultiKap As Boolean = False
                        Dim MultiKapFile As String
                        ' Create cmd parameter for single or multiple hdr files being converted
                        If cobMultiKap.Items.Count > 0 Then
                            MultiKapFile = cobMultiKap.SelectedItem.ToString
                            IsMultiKap = True
                        Else
                            MultiKapFile = Path.GetFileNameWithoutExtension(listbImgFileNames.SelectedItem.ToString)
                        End If
                        If IsMultiKap Then
                            converttif = """" & TMP_CHARTCALFILE & """ -s " & MultiKapFile & " -o """ & TMP_KAPSAVEPATH & MultiKapFile & ".hdr"""
                        Else
                            converttif = """" & TMP_CHARTCALFILE & """ -o """ & TMP_KAPSAVEPATH & MultiKapFile & ".hdr"""
                        End If
                        MC2BSB(converttif)
                        ' From here on the generated header replaces the opened file as
                        ' tif2bsb.exe input.
                        TMP_HDRFILE = TMP_KAPSAVEPATH & MultiKapFile & ".hdr"
                    End If

                    If NeedImgConvert Then
                        KFU_PGB.lbProgress.Text = GetString("String32")
                        KFU_PGB.Refresh()
                        Dim TmpUniqueColors As Integer
                        ' The palette gets the colour count plus one, capped at 128: 40 colours
                        ' give 41, 200 give 128, and a failed count of 0 gives 1. UniqueColors
                        ' takes this value so that the palette size chosen below matches the
                        ' converted image.
                        If UniqueColors >= 127 Then
                            TmpUniqueColors = 128
                        Else
                            TmpUniqueColors = UniqueColors + 1
                        End If
                        UniqueColors = TmpUniqueColors
                        ' The converted image is an 8-bit LZW palette TIFF named after the source
                        ' image, in the KAP's folder.
                        Dim filename As String = Path.GetFileNameWithoutExtension(tbImageFile.Text) + ".tif"
                        convertformat = " convert -colorspace RGB -depth 8 -type Palette -colors " & TmpUniqueColors & " -compress LZW """ & tbImageFile.Text & """ """ & TMP_KAPSAVEPATH & filename & """"
                        ConvertImageGM(convertformat)
                        TMP_IMGFILE = TMP_KAPSAVEPATH & filename
                    End If

                    '' Kap creation
                    KFU_PGB.lbProgress.Text = GetString("String33")

                    KFU_PGB.Refresh()
                    converttif = ""
                    ' Picks the smallest -c of 2, 4, 8, 16, 32, 64 or 128 that holds the count: 41
                    ' gives "-c 64", and an unconverted 16-colour image gives "-c 16". A count of
                    ' 1 or less adds no -c.
                    If UniqueColors > 64 Then
                        converttif = " -c 128 "
                    ElseIf UniqueColors > 32 Then
                        converttif = " -c 64 "
                    ElseIf UniqueColors > 16 Then
                        converttif = " -c 32 "
                    ElseIf UniqueColors > 8 Then
                        converttif = " -c 16 "
                    ElseIf UniqueColors > 4 Then
                        converttif = " -c 8 "
                    ElseIf UniqueColors > 2 Then
                        converttif = " -c 4 "
                    ElseIf UniqueColors > 1 Then
                        converttif = " -c 2 "
                    End If

                    ' tif2bsb.exe takes header, image and KAP path in that order, each quoted.
                    converttif = converttif & """" & TMP_HDRFILE & """ """ & TMP_IMGFILE & """ """ & TMP_KAPFILE & """"
                    TIF2BSB(converttif)

                    '' Remove temporary files
                    If NeedHdrConvert And Not chkbSaveTmpHdr.Checked Then
                        File.Delete(TMP_HDRFILE)
                    End If
                    If NeedImgConvert And Not chkbSaveTmpImage.Checked Then
                        File.Delete(TMP_IMGFILE)
                    End If

                    '' Restore mouse cursor and enable formular
                    Me.Cursor = Cursors.Default
                    Me.Enabled = True
                    HideProgressBar()
                End If
            Catch ex As Exception
                '' Restore mouse cursor and enable formular
                KFU_PGB.TopMost = False
                HideProgressBar()
                Me.Cursor = Cursors.Default
                Me.Enabled = True
                MsgBox(GetString("Msg_Error") & ex.Message)
            End Try
        End With
        ' Runs after success, failure and a cancelled dialog alike.
        KFU_PGB.TopMost = False
        Me.Focus()
    End Sub

    ''' <summary>
    ''' Runs mc2bsbh.exe like ConvertAllCustomStyle but returns its standard output instead of
    ''' logging it. The function has no As clause, so it returns Object.
    ''' </summary>
    Public Function MC2BSB(ByVal arg As String)
        Dim CmdLine As New Process
        CmdLine.StartInfo.FileName = "Resources" & Path.DirectorySeparatorChar & "mc2bsbh.exe"
        CmdLine.StartInfo.Arguments = arg
        CmdLine.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        CmdLine.StartInfo.CreateNoWindow = True
        CmdLine.StartInfo.RedirectStandardInput = True
        CmdLine.StartInfo.RedirectStandardOutput = True
        CmdLine.StartInfo.RedirectStandardError = True
        CmdLine.StartInfo.UseShellExecute = False
        CmdLine.Start()
        Dim LogFileContent As String
        Dim ReadStandardOutput As StreamReader = CmdLine.StandardOutput
        Dim ReadStandardError As StreamReader = CmdLine.StandardError
        Dim ReadError As Tasks.Task(Of String) = ReadStandardError.ReadToEndAsync()
        LogFileContent = ReadStandardOutput.ReadToEnd()
        CmdLine.WaitForExit()
        If Not CmdLine.HasExited Then
            CmdLine.Kill()
        End If
        ReadStandardOutput.Close()
        ReadError.Wait()
        ReadStandardError.Close()
        CmdLine.Close()
        Return LogFileContent
    End Function

    ''' <summary>
    ''' Runs gm.exe with the given arguments and returns its standard output. When the tool writes
    ''' nothing there, the String34 text is returned instead.
    ''' </summary>
    Public Function ConvertImageGM(ByVal arg As String)
        Dim GM As New Process
        GM.StartInfo.FileName = Path.Combine(GMPath, "gm.exe")
        GM.StartInfo.Arguments = arg
        GM.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        GM.StartInfo.CreateNoWindow = True
        GM.StartInfo.RedirectStandardInput = True
        GM.StartInfo.RedirectStandardOutput = True
        GM.StartInfo.RedirectStandardError = True
        GM.StartInfo.UseShellExecute = False
        GM.Start()
        Dim LogFileContent As String
        Dim ReadStandardOutput As StreamReader = GM.StandardOutput
        Dim ReadStandardError As StreamReader = GM.StandardError
        Dim ReadError As Tasks.Task(Of String) = ReadStandardError.ReadToEndAsync()
        LogFileContent = ReadStandardOutput.ReadToEnd()
        GM.WaitForExit()
        If Not GM.HasExited Then
            GM.Kill()
        End If
        ReadStandardOutput.Close()
        ReadError.Wait()
        ReadStandardError.Close()
        GM.Close()

        If LogFileContent = "" Then LogFileContent = GetString("String34")
        Return LogFileContent
    End Function

    ''' <summary>
    ''' Runs tif2bsb.exe from the Resources folder with the given arguments and returns its output,
    ''' or the String35 text when there is none.
    ''' </summary>
    Public Function TIF2BSB(ByVal arg As String)
        Dim CmdLine As New Process
        CmdLine.StartInfo.FileName = "Resources" & Path.DirectorySeparatorChar & "tif2bsb.exe"
        CmdLine.StartInfo.Arguments = arg
        CmdLine.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        CmdLine.StartInfo.CreateNoWindow = True
        CmdLine.StartInfo.RedirectStandardInput = True
        CmdLine.StartInfo.RedirectStandardOutput = True
        CmdLine.StartInfo.RedirectStandardError = True
        CmdLine.StartInfo.UseShellExecute = False
        CmdLine.Start()
        Dim LogFileContent As String
        Dim ReadStandardOutput As StreamReader = CmdLine.StandardOutput
        Dim ReadStandardError As StreamReader = CmdLine.StandardError
        Dim ReadError As Tasks.Task(Of String) = ReadStandardError.ReadToEndAsync()
        LogFileContent = ReadStandardOutput.ReadToEnd()
        CmdLine.WaitForExit()
        If Not CmdLine.HasExited Then
            CmdLine.Kill()
        End If
        ReadStandardOutput.Close()
        ReadError.Wait()
        ReadStandardError.Close()
        CmdLine.Close()

        If LogFileContent = "" Then LogFileContent = GetString("String35")
        Return LogFileContent
    End Function

    ''' <summary>
    ''' Runs bsb2tif.exe the same way, with String36 as the text for empty output.
    ''' </summary>
    Public Function BSB2TIF(ByVal arg As String)
        Dim CmdLine As New Process
        CmdLine.StartInfo.FileName = "Resources" & Path.DirectorySeparatorChar & "bsb2tif.exe"
        CmdLine.StartInfo.Arguments = arg
        CmdLine.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        CmdLine.StartInfo.CreateNoWindow = True
        CmdLine.StartInfo.RedirectStandardInput = True
        CmdLine.StartInfo.RedirectStandardOutput = True
        CmdLine.StartInfo.RedirectStandardError = True
        CmdLine.StartInfo.UseShellExecute = False
        CmdLine.Start()
        Dim LogFileContent As String
        Dim ReadStandardOutput As StreamReader = CmdLine.StandardOutput
        Dim ReadStandardError As StreamReader = CmdLine.StandardError
        Dim ReadError As Tasks.Task(Of String) = ReadStandardError.ReadToEndAsync()
        LogFileContent = ReadStandardOutput.ReadToEnd()
        CmdLine.WaitForExit()
        If Not CmdLine.HasExited Then
            CmdLine.Kill()
        End If
        ReadStandardOutput.Close()
        ReadError.Wait()
        ReadStandardError.Close()
        CmdLine.Close()

        If LogFileContent = "" Then LogFileContent = GetString("String36")
        Return LogFileContent
    End Function

    ''' <summary>
    ''' Runs bsb2png.exe the same way, with String37 as the text for empty output.
    ''' </summary>
    Public Function BSB2PNG(ByVal arg As String)
        Dim CmdLine As New Process
        CmdLine.StartInfo.FileName = "Resources" & Path.DirectorySeparatorChar & "bsb2png.exe"
        CmdLine.StartInfo.Arguments = arg
        CmdLine.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        CmdLine.StartInfo.CreateNoWindow = True
        CmdLine.StartInfo.RedirectStandardInput = True
        CmdLine.StartInfo.RedirectStandardOutput = True
        CmdLine.StartInfo.RedirectStandardError = True
        CmdLine.StartInfo.UseShellExecute = False
        CmdLine.Start()
        Dim LogFileContent As String
        Dim ReadStandardOutput As StreamReader = CmdLine.StandardOutput
        Dim ReadStandardError As StreamReader = CmdLine.StandardError
        Dim ReadError As Tasks.Task(Of String) = ReadStandardError.ReadToEndAsync()
        LogFileContent = ReadStandardOutput.ReadToEnd()
        CmdLine.WaitForExit()
        If Not CmdLine.HasExited Then
            CmdLine.Kill()
        End If
        ReadStandardOutput.Close()
        ReadError.Wait()
        ReadStandardError.Close()
        CmdLine.Close()

        If LogFileContent = "" Then LogFileContent = GetString("String37")
        Return LogFileContent
    End Function

    ''' <summary>
    ''' Runs bsbfix.exe the same way, with String38 as the text for empty output.
    ''' </summary>
    Public Function BSBFix(ByVal arg As String)
        Dim CmdLine As New Process
        CmdLine.StartInfo.FileName = "Resources" & Path.DirectorySeparatorChar & "bsbfix.exe"
        CmdLine.StartInfo.Arguments = arg
        CmdLine.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        CmdLine.StartInfo.CreateNoWindow = True
        CmdLine.StartInfo.RedirectStandardInput = True
        CmdLine.StartInfo.RedirectStandardOutput = True
        CmdLine.StartInfo.RedirectStandardError = True
        CmdLine.StartInfo.UseShellExecute = False
        CmdLine.Start()
        Dim LogFileContent As String
        Dim ReadStandardOutput As StreamReader = CmdLine.StandardOutput
        Dim ReadStandardError As StreamReader = CmdLine.StandardError
        Dim ReadError As Tasks.Task(Of String) = ReadStandardError.ReadToEndAsync()
        LogFileContent = ReadStandardOutput.ReadToEnd()
        CmdLine.WaitForExit()
        If Not CmdLine.HasExited Then
            CmdLine.Kill()
        End If
        ReadStandardOutput.Close()
        ReadError.Wait()
        ReadStandardError.Close()
        CmdLine.Close()

        If LogFileContent = "" Then LogFileContent = GetString("String38")
        Return LogFileContent
    End Function

    ''' <summary>
    ''' Picks the KAP file for image export; the save button stays disabled until one is chosen.
    ''' </summary>
    Private Sub btnToolKapFile_Click(sender As System.Object, e As System.EventArgs) Handles btnToolKapFile.Click
        With OpenFileDialog1
            .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            .Filter = GetString("String29")
            Try
                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ClearPanTool_Kap2Img()
                    tbToolKapFile.Text = .FileName
                    btnToolSaveImage.Enabled = True

                End If
            Catch ex As Exception
                Me.Cursor = Cursors.Default
                MsgBox(GetString("Msg_Error") & ex.Message)
                Exit Sub
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Exports the chosen KAP as TIFF, PNG or both. "Both" takes two passes: the button click
    ''' (sender type "Button") saves the TIFF as source 3, then the method calls itself with the
    ''' form as sender, which saves the PNG as source 4 and ends the recursion.
    ''' </summary>
    Private Sub btnToolSaveImage_Click(sender As System.Object, e As System.EventArgs) Handles btnToolSaveImage.Click
        ' Which image this pass saves: 1 TIFF, 2 PNG, 3 and 4 the TIFF and the PNG of "both"
        Dim Event_Source As Integer = 0

        ' Define save file dialog
        With SaveFileDialog1
            ' Get input directory and file name
            .InitialDirectory = Path.GetDirectoryName(tbToolKapFile.Text)
            .FileName = Path.GetFileNameWithoutExtension(tbToolKapFile.Text)

            ' Set file filters for output file type (tif is default)
            If rbtnToolTiff.Checked Then
                .Filter = GetString("String39")
                .DefaultExt = "tif"
                Event_Source = 1
            ElseIf rbtnToolPng.Checked Then
                .Filter = GetString("String40")
                .DefaultExt = "png"
                Event_Source = 2
            ElseIf rbtnToolBoth.Checked Then
                ' The sender's runtime type name tells the first pass of "both" from the second.
                If sender.GetType.Name = "Button" Then
                    .Filter = GetString("String39")
                    .DefaultExt = "tif"
                    Event_Source = 3
                Else
                    .Filter = GetString("String40")
                    .DefaultExt = "png"
                    Event_Source = 4
                End If
            End If
            .CreatePrompt = False
            .OverwritePrompt = True
            .AddExtension = True
            Try
                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ' The tools take the KAP path and then the output path, each quoted.
                    Me.Cursor = Cursors.WaitCursor

                    ' Define variable for bsb2tif & bsb2png syntax
                    Dim Syntax As String = """" & tbToolKapFile.Text & """ """ & .FileName & """"

                    ' Save image
                    If Event_Source = 1 Or Event_Source = 3 Then
                        tbToolLog.AppendText(BSB2TIF(Syntax) & vbCrLf)
                    ElseIf Event_Source = 2 Or Event_Source = 4 Then
                        tbToolLog.AppendText(BSB2PNG(Syntax) & vbCrLf)
                    End If
                End If
            Catch ex As Exception
                ' An error is written to the tool log as well as shown in a message box.
                Me.Cursor = Cursors.Default
                tbToolLog.AppendText(ex.Message & vbCrLf)
                MsgBox(GetString("Msg_Error") & ex.Message)
            End Try
        End With

        Me.Cursor = Cursors.Default

        ' Recursion for saving png files
        If Event_Source = 3 Then
            btnToolSaveImage_Click(Me, EventArgs.Empty)
        End If
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs)
        Dim KapToFixFile As New StreamReader("E:\Test\Temp_03\EASTERN-SOLENT.kap")
        Dim KapToFixFileContent As String = ""
        Me.Cursor = Cursors.WaitCursor
        While KapToFixFile.Peek() <> 26
            KapToFixFileContent += KapToFixFile.ReadLine() + vbCrLf
        End While
        tbToolFixKapFile.Text = KapToFixFileContent
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Hands the label's text to the shell, which opens it with the default program for that kind
    ''' of link.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Process.Start(LinkLabel1.Text)
    End Sub

    Private Sub LinkLabel2_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        Process.Start(LinkLabel2.Text)
    End Sub

    ''' <summary>
    ''' Clicking the logo returns to the start view with no panel chosen.
    ''' </summary>
    Private Sub PictureBox1_Click(sender As Object, e As System.EventArgs) Handles PictureBox1.Click
        InitialzeMainMenu()
    End Sub

    ''' <summary>
    ''' Opens the default mail program through the mailto scheme.
    ''' </summary>
    Private Sub LinkLabel3_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        Process.Start("mailto:contact@mail.example")
    End Sub

    ''' <summary>
    ''' Offers the same install prompt as at startup.
    ''' </summary>
    Private Sub btnGMInstall_Click(sender As System.Object, e As System.EventArgs) Handles btnGMInstall.Click
        InstallGM()
    End Sub

    ''' <summary>
    ''' Picks the KAP file for bsbfix.exe; the fix button stays disabled until one is chosen.
    ''' </summary>
    Private Sub btnToolKapFix_Click(sender As Object, e As System.EventArgs) Handles btnToolKapFix.Click
        With OpenFileDialog1
            .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            .Filter = GetString("String29")
            .FileName = ""
            Try
                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    tbToolFixKapFile.Text = .FileName
                    btnToolFixBSB.Enabled = True
                End If
            Catch ex As Exception
                Me.Cursor = Cursors.Default
                MsgBox(GetString("Msg_Error") & ex.Message)
                Exit Sub
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Does nothing when the named file no longer exists. Otherwise it runs bsbfix.exe on the file,
    ''' clears the choice so the next file must be picked again, and shows the tool's output.
    ''' </summary>
    Private Sub btnToolFixBSB_Click(sender As Object, e As System.EventArgs) Handles btnToolFixBSB.Click
        If File.Exists(tbToolFixKapFile.Text) Then
            Dim FixLog As String = BSBFix("""" & tbToolFixKapFile.Text & """")
            tbToolFixKapFile.Clear()
            btnToolFixBSB.Enabled = False
            MessageBox.Show(FixLog)
        End If
    End Sub

End Class
