<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.spcMain = New System.Windows.Forms.SplitContainer()
        Me.panMenu = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LinkLabel3 = New System.Windows.Forms.LinkLabel()
        Me.rbtnKap = New System.Windows.Forms.RadioButton()
        Me.rbtnBatch = New System.Windows.Forms.RadioButton()
        Me.rbtnHeader = New System.Windows.Forms.RadioButton()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.panIntro = New System.Windows.Forms.Panel()
        Me.panNoGM = New System.Windows.Forms.Panel()
        Me.btnGMInstall = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.panKap = New System.Windows.Forms.Panel()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.grpbImgFileKap = New System.Windows.Forms.GroupBox()
        Me.btnOpenImage = New System.Windows.Forms.Button()
        Me.tbImageFile = New System.Windows.Forms.TextBox()
        Me.lbNoIM = New System.Windows.Forms.Label()
        Me.grpbCalFileKap = New System.Windows.Forms.GroupBox()
        Me.listbImgFileNames = New System.Windows.Forms.ListBox()
        Me.cobMultiKap = New System.Windows.Forms.ComboBox()
        Me.lbMultiKap = New System.Windows.Forms.Label()
        Me.btnOpenCal = New System.Windows.Forms.Button()
        Me.tbHeaderFile = New System.Windows.Forms.TextBox()
        Me.grpbOutFileKap = New System.Windows.Forms.GroupBox()
        Me.chkbSaveTmpImage = New System.Windows.Forms.CheckBox()
        Me.btnCreateKapFile = New System.Windows.Forms.Button()
        Me.chkbSaveTmpHdr = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.tbKapCal = New System.Windows.Forms.TextBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.tbKapImgInfo = New System.Windows.Forms.TextBox()
        Me.lbKap = New System.Windows.Forms.Label()
        Me.panTool = New System.Windows.Forms.Panel()
        Me.SplitContainer4 = New System.Windows.Forms.SplitContainer()
        Me.TabControl2 = New System.Windows.Forms.TabControl()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.btnToolSaveImage = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.rbtnToolBoth = New System.Windows.Forms.RadioButton()
        Me.rbtnToolPng = New System.Windows.Forms.RadioButton()
        Me.rbtnToolTiff = New System.Windows.Forms.RadioButton()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btnToolKapFile = New System.Windows.Forms.Button()
        Me.tbToolKapFile = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.btnToolFixBSB = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnToolKapFix = New System.Windows.Forms.Button()
        Me.tbToolFixKapFile = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tbToolLog = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.panHeader = New System.Windows.Forms.Panel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.tbOutputFile = New System.Windows.Forms.TextBox()
        Me.tbInputFile = New System.Windows.Forms.TextBox()
        Me.btnSaveFile = New System.Windows.Forms.Button()
        Me.lbOutputFile = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.gbAdvanced = New System.Windows.Forms.GroupBox()
        Me.chkbCustomPath = New System.Windows.Forms.CheckBox()
        Me.chkbKeepSettings = New System.Windows.Forms.CheckBox()
        Me.tbCustomFileExtension = New System.Windows.Forms.TextBox()
        Me.chkbCustomFileExtension = New System.Windows.Forms.CheckBox()
        Me.tbCustomFileName = New System.Windows.Forms.TextBox()
        Me.chkbCustomFileName = New System.Windows.Forms.CheckBox()
        Me.tbCustomPath = New System.Windows.Forms.TextBox()
        Me.btnSelectNewPath = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.grpbMCC = New System.Windows.Forms.GroupBox()
        Me.cobMCC = New System.Windows.Forms.ComboBox()
        Me.lbMCC = New System.Windows.Forms.Label()
        Me.lbInputFile = New System.Windows.Forms.Label()
        Me.btnHeaderInputFileDiag = New System.Windows.Forms.Button()
        Me.tbFileContent = New System.Windows.Forms.TextBox()
        Me.tbLog = New System.Windows.Forms.TextBox()
        Me.lbHeader = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.spcMain.Panel1.SuspendLayout()
        Me.spcMain.Panel2.SuspendLayout()
        Me.spcMain.SuspendLayout()
        Me.panMenu.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panIntro.SuspendLayout()
        Me.panNoGM.SuspendLayout()
        Me.panKap.SuspendLayout()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        Me.grpbImgFileKap.SuspendLayout()
        Me.grpbCalFileKap.SuspendLayout()
        Me.grpbOutFileKap.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.panTool.SuspendLayout()
        Me.SplitContainer4.Panel1.SuspendLayout()
        Me.SplitContainer4.Panel2.SuspendLayout()
        Me.SplitContainer4.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.panHeader.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.gbAdvanced.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.grpbMCC.SuspendLayout()
        Me.SuspendLayout()
        '
        'spcMain
        '
        resources.ApplyResources(Me.spcMain, "spcMain")
        Me.spcMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.spcMain.Name = "spcMain"
        '
        'spcMain.Panel1
        '
        Me.spcMain.Panel1.BackColor = System.Drawing.Color.Silver
        Me.spcMain.Panel1.Controls.Add(Me.panMenu)
        '
        'spcMain.Panel2
        '
        Me.spcMain.Panel2.Controls.Add(Me.panIntro)
        Me.spcMain.Panel2.Controls.Add(Me.panKap)
        Me.spcMain.Panel2.Controls.Add(Me.panTool)
        Me.spcMain.Panel2.Controls.Add(Me.panHeader)
        '
        'panMenu
        '
        Me.panMenu.Controls.Add(Me.Label1)
        Me.panMenu.Controls.Add(Me.LinkLabel3)
        Me.panMenu.Controls.Add(Me.rbtnKap)
        Me.panMenu.Controls.Add(Me.rbtnBatch)
        Me.panMenu.Controls.Add(Me.rbtnHeader)
        Me.panMenu.Controls.Add(Me.PictureBox1)
        resources.ApplyResources(Me.panMenu, "panMenu")
        Me.panMenu.Name = "panMenu"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'LinkLabel3
        '
        resources.ApplyResources(Me.LinkLabel3, "LinkLabel3")
        Me.LinkLabel3.BackColor = System.Drawing.Color.Gainsboro
        Me.LinkLabel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LinkLabel3.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.TabStop = True
        Me.LinkLabel3.UseCompatibleTextRendering = True
        '
        'rbtnKap
        '
        resources.ApplyResources(Me.rbtnKap, "rbtnKap")
        Me.rbtnKap.Name = "rbtnKap"
        Me.rbtnKap.UseVisualStyleBackColor = True
        '
        'rbtnBatch
        '
        resources.ApplyResources(Me.rbtnBatch, "rbtnBatch")
        Me.rbtnBatch.Name = "rbtnBatch"
        Me.rbtnBatch.UseVisualStyleBackColor = True
        '
        'rbtnHeader
        '
        resources.ApplyResources(Me.rbtnHeader, "rbtnHeader")
        Me.rbtnHeader.Checked = True
        Me.rbtnHeader.Name = "rbtnHeader"
        Me.rbtnHeader.TabStop = True
        Me.rbtnHeader.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'panIntro
        '
        Me.panIntro.Controls.Add(Me.panNoGM)
        Me.panIntro.Controls.Add(Me.LinkLabel2)
        Me.panIntro.Controls.Add(Me.Label15)
        Me.panIntro.Controls.Add(Me.Label8)
        Me.panIntro.Controls.Add(Me.Label13)
        Me.panIntro.Controls.Add(Me.LinkLabel1)
        Me.panIntro.Controls.Add(Me.Label12)
        Me.panIntro.Controls.Add(Me.Label11)
        Me.panIntro.Controls.Add(Me.Label14)
        resources.ApplyResources(Me.panIntro, "panIntro")
        Me.panIntro.Name = "panIntro"
        '
        'panNoGM
        '
        Me.panNoGM.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.panNoGM.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panNoGM.Controls.Add(Me.btnGMInstall)
        Me.panNoGM.Controls.Add(Me.Label6)
        Me.panNoGM.Controls.Add(Me.Label4)
        resources.ApplyResources(Me.panNoGM, "panNoGM")
        Me.panNoGM.Name = "panNoGM"
        '
        'btnGMInstall
        '
        resources.ApplyResources(Me.btnGMInstall, "btnGMInstall")
        Me.btnGMInstall.Name = "btnGMInstall"
        Me.btnGMInstall.UseVisualStyleBackColor = True
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'LinkLabel2
        '
        resources.ApplyResources(Me.LinkLabel2, "LinkLabel2")
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.TabStop = True
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.Name = "Label15"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.Name = "Label13"
        '
        'LinkLabel1
        '
        resources.ApplyResources(Me.LinkLabel1, "LinkLabel1")
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.TabStop = True
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.Name = "Label14"
        '
        'panKap
        '
        Me.panKap.Controls.Add(Me.SplitContainer3)
        Me.panKap.Controls.Add(Me.lbKap)
        resources.ApplyResources(Me.panKap, "panKap")
        Me.panKap.Name = "panKap"
        '
        'SplitContainer3
        '
        resources.ApplyResources(Me.SplitContainer3, "SplitContainer3")
        Me.SplitContainer3.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer3.Name = "SplitContainer3"
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.grpbImgFileKap)
        Me.SplitContainer3.Panel1.Controls.Add(Me.grpbCalFileKap)
        Me.SplitContainer3.Panel1.Controls.Add(Me.grpbOutFileKap)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.TableLayoutPanel1)
        '
        'grpbImgFileKap
        '
        Me.grpbImgFileKap.Controls.Add(Me.btnOpenImage)
        Me.grpbImgFileKap.Controls.Add(Me.tbImageFile)
        Me.grpbImgFileKap.Controls.Add(Me.lbNoIM)
        resources.ApplyResources(Me.grpbImgFileKap, "grpbImgFileKap")
        Me.grpbImgFileKap.Name = "grpbImgFileKap"
        Me.grpbImgFileKap.TabStop = False
        '
        'btnOpenImage
        '
        resources.ApplyResources(Me.btnOpenImage, "btnOpenImage")
        Me.btnOpenImage.Name = "btnOpenImage"
        Me.btnOpenImage.UseVisualStyleBackColor = True
        '
        'tbImageFile
        '
        resources.ApplyResources(Me.tbImageFile, "tbImageFile")
        Me.tbImageFile.Name = "tbImageFile"
        Me.tbImageFile.ReadOnly = True
        '
        'lbNoIM
        '
        Me.lbNoIM.AutoEllipsis = True
        resources.ApplyResources(Me.lbNoIM, "lbNoIM")
        Me.lbNoIM.Name = "lbNoIM"
        '
        'grpbCalFileKap
        '
        Me.grpbCalFileKap.Controls.Add(Me.listbImgFileNames)
        Me.grpbCalFileKap.Controls.Add(Me.cobMultiKap)
        Me.grpbCalFileKap.Controls.Add(Me.lbMultiKap)
        Me.grpbCalFileKap.Controls.Add(Me.btnOpenCal)
        Me.grpbCalFileKap.Controls.Add(Me.tbHeaderFile)
        resources.ApplyResources(Me.grpbCalFileKap, "grpbCalFileKap")
        Me.grpbCalFileKap.Name = "grpbCalFileKap"
        Me.grpbCalFileKap.TabStop = False
        '
        'listbImgFileNames
        '
        Me.listbImgFileNames.FormattingEnabled = True
        resources.ApplyResources(Me.listbImgFileNames, "listbImgFileNames")
        Me.listbImgFileNames.Name = "listbImgFileNames"
        '
        'cobMultiKap
        '
        Me.cobMultiKap.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cobMultiKap.FormattingEnabled = True
        resources.ApplyResources(Me.cobMultiKap, "cobMultiKap")
        Me.cobMultiKap.Name = "cobMultiKap"
        '
        'lbMultiKap
        '
        resources.ApplyResources(Me.lbMultiKap, "lbMultiKap")
        Me.lbMultiKap.Name = "lbMultiKap"
        '
        'btnOpenCal
        '
        resources.ApplyResources(Me.btnOpenCal, "btnOpenCal")
        Me.btnOpenCal.Name = "btnOpenCal"
        Me.btnOpenCal.UseVisualStyleBackColor = True
        '
        'tbHeaderFile
        '
        resources.ApplyResources(Me.tbHeaderFile, "tbHeaderFile")
        Me.tbHeaderFile.Name = "tbHeaderFile"
        Me.tbHeaderFile.ReadOnly = True
        '
        'grpbOutFileKap
        '
        Me.grpbOutFileKap.Controls.Add(Me.chkbSaveTmpImage)
        Me.grpbOutFileKap.Controls.Add(Me.btnCreateKapFile)
        Me.grpbOutFileKap.Controls.Add(Me.chkbSaveTmpHdr)
        resources.ApplyResources(Me.grpbOutFileKap, "grpbOutFileKap")
        Me.grpbOutFileKap.Name = "grpbOutFileKap"
        Me.grpbOutFileKap.TabStop = False
        '
        'chkbSaveTmpImage
        '
        resources.ApplyResources(Me.chkbSaveTmpImage, "chkbSaveTmpImage")
        Me.chkbSaveTmpImage.Name = "chkbSaveTmpImage"
        Me.chkbSaveTmpImage.UseVisualStyleBackColor = True
        '
        'btnCreateKapFile
        '
        resources.ApplyResources(Me.btnCreateKapFile, "btnCreateKapFile")
        Me.btnCreateKapFile.Name = "btnCreateKapFile"
        Me.btnCreateKapFile.UseVisualStyleBackColor = True
        '
        'chkbSaveTmpHdr
        '
        resources.ApplyResources(Me.chkbSaveTmpHdr, "chkbSaveTmpHdr")
        Me.chkbSaveTmpHdr.Name = "chkbSaveTmpHdr"
        Me.chkbSaveTmpHdr.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.tbKapCal, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.TabControl1, 0, 1)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'tbKapCal
        '
        resources.ApplyResources(Me.tbKapCal, "tbKapCal")
        Me.tbKapCal.Name = "tbKapCal"
        Me.tbKapCal.ReadOnly = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        '
        'TabPage1
        '
        resources.ApplyResources(Me.TabPage1, "TabPage1")
        Me.TabPage1.Controls.Add(Me.Panel3)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        resources.ApplyResources(Me.Panel3, "Panel3")
        Me.Panel3.Controls.Add(Me.PictureBox2)
        Me.Panel3.Name = "Panel3"
        '
        'PictureBox2
        '
        resources.ApplyResources(Me.PictureBox2, "PictureBox2")
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.TabStop = False
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.tbKapImgInfo)
        resources.ApplyResources(Me.TabPage2, "TabPage2")
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'tbKapImgInfo
        '
        resources.ApplyResources(Me.tbKapImgInfo, "tbKapImgInfo")
        Me.tbKapImgInfo.Name = "tbKapImgInfo"
        '
        'lbKap
        '
        resources.ApplyResources(Me.lbKap, "lbKap")
        Me.lbKap.BackColor = System.Drawing.Color.Transparent
        Me.lbKap.Name = "lbKap"
        '
        'panTool
        '
        Me.panTool.Controls.Add(Me.SplitContainer4)
        Me.panTool.Controls.Add(Me.Label5)
        resources.ApplyResources(Me.panTool, "panTool")
        Me.panTool.Name = "panTool"
        '
        'SplitContainer4
        '
        resources.ApplyResources(Me.SplitContainer4, "SplitContainer4")
        Me.SplitContainer4.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer4.Name = "SplitContainer4"
        '
        'SplitContainer4.Panel1
        '
        Me.SplitContainer4.Panel1.Controls.Add(Me.TabControl2)
        '
        'SplitContainer4.Panel2
        '
        Me.SplitContainer4.Panel2.Controls.Add(Me.tbToolLog)
        '
        'TabControl2
        '
        Me.TabControl2.Controls.Add(Me.TabPage3)
        Me.TabControl2.Controls.Add(Me.TabPage4)
        resources.ApplyResources(Me.TabControl2, "TabControl2")
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.btnToolSaveImage)
        Me.TabPage3.Controls.Add(Me.Label10)
        Me.TabPage3.Controls.Add(Me.rbtnToolBoth)
        Me.TabPage3.Controls.Add(Me.rbtnToolPng)
        Me.TabPage3.Controls.Add(Me.rbtnToolTiff)
        Me.TabPage3.Controls.Add(Me.Label9)
        Me.TabPage3.Controls.Add(Me.btnToolKapFile)
        Me.TabPage3.Controls.Add(Me.tbToolKapFile)
        Me.TabPage3.Controls.Add(Me.Label7)
        resources.ApplyResources(Me.TabPage3, "TabPage3")
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'btnToolSaveImage
        '
        resources.ApplyResources(Me.btnToolSaveImage, "btnToolSaveImage")
        Me.btnToolSaveImage.Name = "btnToolSaveImage"
        Me.btnToolSaveImage.UseVisualStyleBackColor = True
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'rbtnToolBoth
        '
        resources.ApplyResources(Me.rbtnToolBoth, "rbtnToolBoth")
        Me.rbtnToolBoth.Name = "rbtnToolBoth"
        Me.rbtnToolBoth.UseVisualStyleBackColor = True
        '
        'rbtnToolPng
        '
        resources.ApplyResources(Me.rbtnToolPng, "rbtnToolPng")
        Me.rbtnToolPng.Name = "rbtnToolPng"
        Me.rbtnToolPng.UseVisualStyleBackColor = True
        '
        'rbtnToolTiff
        '
        resources.ApplyResources(Me.rbtnToolTiff, "rbtnToolTiff")
        Me.rbtnToolTiff.Checked = True
        Me.rbtnToolTiff.Name = "rbtnToolTiff"
        Me.rbtnToolTiff.TabStop = True
        Me.rbtnToolTiff.UseVisualStyleBackColor = True
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'btnToolKapFile
        '
        resources.ApplyResources(Me.btnToolKapFile, "btnToolKapFile")
        Me.btnToolKapFile.Name = "btnToolKapFile"
        Me.btnToolKapFile.UseVisualStyleBackColor = True
        '
        'tbToolKapFile
        '
        resources.ApplyResources(Me.tbToolKapFile, "tbToolKapFile")
        Me.tbToolKapFile.Name = "tbToolKapFile"
        Me.tbToolKapFile.ReadOnly = True
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.btnToolFixBSB)
        Me.TabPage4.Controls.Add(Me.Label2)
        Me.TabPage4.Controls.Add(Me.btnToolKapFix)
        Me.TabPage4.Controls.Add(Me.tbToolFixKapFile)
        Me.TabPage4.Controls.Add(Me.Label3)
        resources.ApplyResources(Me.TabPage4, "TabPage4")
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'btnToolFixBSB
        '
        resources.ApplyResources(Me.btnToolFixBSB, "btnToolFixBSB")
        Me.btnToolFixBSB.Name = "btnToolFixBSB"
        Me.btnToolFixBSB.UseVisualStyleBackColor = True
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'btnToolKapFix
        '
        resources.ApplyResources(Me.btnToolKapFix, "btnToolKapFix")
        Me.btnToolKapFix.Name = "btnToolKapFix"
        Me.btnToolKapFix.UseVisualStyleBackColor = True
        '
        'tbToolFixKapFile
        '
        resources.ApplyResources(Me.tbToolFixKapFile, "tbToolFixKapFile")
        Me.tbToolFixKapFile.Name = "tbToolFixKapFile"
        Me.tbToolFixKapFile.ReadOnly = True
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'tbToolLog
        '
        resources.ApplyResources(Me.tbToolLog, "tbToolLog")
        Me.tbToolLog.Name = "tbToolLog"
        Me.tbToolLog.ReadOnly = True
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Name = "Label5"
        '
        'panHeader
        '
        Me.panHeader.Controls.Add(Me.SplitContainer1)
        Me.panHeader.Controls.Add(Me.lbHeader)
        resources.ApplyResources(Me.panHeader, "panHeader")
        Me.panHeader.Name = "panHeader"
        '
        'SplitContainer1
        '
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.BackColor = System.Drawing.SystemColors.Control
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer2)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.tbLog)
        '
        'SplitContainer2
        '
        resources.ApplyResources(Me.SplitContainer2, "SplitContainer2")
        Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.tbOutputFile)
        Me.SplitContainer2.Panel1.Controls.Add(Me.tbInputFile)
        Me.SplitContainer2.Panel1.Controls.Add(Me.btnSaveFile)
        Me.SplitContainer2.Panel1.Controls.Add(Me.lbOutputFile)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Panel2)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Panel1)
        Me.SplitContainer2.Panel1.Controls.Add(Me.lbInputFile)
        Me.SplitContainer2.Panel1.Controls.Add(Me.btnHeaderInputFileDiag)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.tbFileContent)
        '
        'tbOutputFile
        '
        resources.ApplyResources(Me.tbOutputFile, "tbOutputFile")
        Me.tbOutputFile.Name = "tbOutputFile"
        Me.tbOutputFile.ReadOnly = True
        '
        'tbInputFile
        '
        resources.ApplyResources(Me.tbInputFile, "tbInputFile")
        Me.tbInputFile.Name = "tbInputFile"
        Me.tbInputFile.ReadOnly = True
        '
        'btnSaveFile
        '
        resources.ApplyResources(Me.btnSaveFile, "btnSaveFile")
        Me.btnSaveFile.Name = "btnSaveFile"
        Me.btnSaveFile.UseVisualStyleBackColor = True
        '
        'lbOutputFile
        '
        resources.ApplyResources(Me.lbOutputFile, "lbOutputFile")
        Me.lbOutputFile.Name = "lbOutputFile"
        '
        'Panel2
        '
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Controls.Add(Me.gbAdvanced)
        Me.Panel2.Name = "Panel2"
        '
        'gbAdvanced
        '
        Me.gbAdvanced.Controls.Add(Me.chkbCustomPath)
        Me.gbAdvanced.Controls.Add(Me.chkbKeepSettings)
        Me.gbAdvanced.Controls.Add(Me.tbCustomFileExtension)
        Me.gbAdvanced.Controls.Add(Me.chkbCustomFileExtension)
        Me.gbAdvanced.Controls.Add(Me.tbCustomFileName)
        Me.gbAdvanced.Controls.Add(Me.chkbCustomFileName)
        Me.gbAdvanced.Controls.Add(Me.tbCustomPath)
        Me.gbAdvanced.Controls.Add(Me.btnSelectNewPath)
        resources.ApplyResources(Me.gbAdvanced, "gbAdvanced")
        Me.gbAdvanced.Name = "gbAdvanced"
        Me.gbAdvanced.TabStop = False
        '
        'chkbCustomPath
        '
        resources.ApplyResources(Me.chkbCustomPath, "chkbCustomPath")
        Me.chkbCustomPath.Name = "chkbCustomPath"
        Me.chkbCustomPath.UseVisualStyleBackColor = True
        '
        'chkbKeepSettings
        '
        resources.ApplyResources(Me.chkbKeepSettings, "chkbKeepSettings")
        Me.chkbKeepSettings.Name = "chkbKeepSettings"
        Me.chkbKeepSettings.UseVisualStyleBackColor = True
        '
        'tbCustomFileExtension
        '
        resources.ApplyResources(Me.tbCustomFileExtension, "tbCustomFileExtension")
        Me.tbCustomFileExtension.Name = "tbCustomFileExtension"
        '
        'chkbCustomFileExtension
        '
        resources.ApplyResources(Me.chkbCustomFileExtension, "chkbCustomFileExtension")
        Me.chkbCustomFileExtension.Name = "chkbCustomFileExtension"
        Me.chkbCustomFileExtension.UseVisualStyleBackColor = True
        '
        'tbCustomFileName
        '
        resources.ApplyResources(Me.tbCustomFileName, "tbCustomFileName")
        Me.tbCustomFileName.Name = "tbCustomFileName"
        '
        'chkbCustomFileName
        '
        resources.ApplyResources(Me.chkbCustomFileName, "chkbCustomFileName")
        Me.chkbCustomFileName.Name = "chkbCustomFileName"
        Me.chkbCustomFileName.UseVisualStyleBackColor = True
        '
        'tbCustomPath
        '
        resources.ApplyResources(Me.tbCustomPath, "tbCustomPath")
        Me.tbCustomPath.Name = "tbCustomPath"
        Me.tbCustomPath.ReadOnly = True
        '
        'btnSelectNewPath
        '
        resources.ApplyResources(Me.btnSelectNewPath, "btnSelectNewPath")
        Me.btnSelectNewPath.Name = "btnSelectNewPath"
        Me.btnSelectNewPath.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.grpbMCC)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'grpbMCC
        '
        Me.grpbMCC.Controls.Add(Me.cobMCC)
        Me.grpbMCC.Controls.Add(Me.lbMCC)
        resources.ApplyResources(Me.grpbMCC, "grpbMCC")
        Me.grpbMCC.Name = "grpbMCC"
        Me.grpbMCC.TabStop = False
        '
        'cobMCC
        '
        Me.cobMCC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cobMCC.FormattingEnabled = True
        resources.ApplyResources(Me.cobMCC, "cobMCC")
        Me.cobMCC.Name = "cobMCC"
        '
        'lbMCC
        '
        resources.ApplyResources(Me.lbMCC, "lbMCC")
        Me.lbMCC.Name = "lbMCC"
        '
        'lbInputFile
        '
        resources.ApplyResources(Me.lbInputFile, "lbInputFile")
        Me.lbInputFile.Name = "lbInputFile"
        '
        'btnHeaderInputFileDiag
        '
        resources.ApplyResources(Me.btnHeaderInputFileDiag, "btnHeaderInputFileDiag")
        Me.btnHeaderInputFileDiag.Name = "btnHeaderInputFileDiag"
        Me.btnHeaderInputFileDiag.UseVisualStyleBackColor = True
        '
        'tbFileContent
        '
        resources.ApplyResources(Me.tbFileContent, "tbFileContent")
        Me.tbFileContent.Name = "tbFileContent"
        Me.tbFileContent.ReadOnly = True
        '
        'tbLog
        '
        resources.ApplyResources(Me.tbLog, "tbLog")
        Me.tbLog.Name = "tbLog"
        '
        'lbHeader
        '
        resources.ApplyResources(Me.lbHeader, "lbHeader")
        Me.lbHeader.BackColor = System.Drawing.Color.Transparent
        Me.lbHeader.Name = "lbHeader"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Form1
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.spcMain)
        Me.Name = "Form1"
        Me.spcMain.Panel1.ResumeLayout(False)
        Me.spcMain.Panel2.ResumeLayout(False)
        Me.spcMain.ResumeLayout(False)
        Me.panMenu.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panIntro.ResumeLayout(False)
        Me.panIntro.PerformLayout()
        Me.panNoGM.ResumeLayout(False)
        Me.panNoGM.PerformLayout()
        Me.panKap.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        Me.SplitContainer3.ResumeLayout(False)
        Me.grpbImgFileKap.ResumeLayout(False)
        Me.grpbImgFileKap.PerformLayout()
        Me.grpbCalFileKap.ResumeLayout(False)
        Me.grpbCalFileKap.PerformLayout()
        Me.grpbOutFileKap.ResumeLayout(False)
        Me.grpbOutFileKap.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.panTool.ResumeLayout(False)
        Me.SplitContainer4.Panel1.ResumeLayout(False)
        Me.SplitContainer4.Panel2.ResumeLayout(False)
        Me.SplitContainer4.Panel2.PerformLayout()
        Me.SplitContainer4.ResumeLayout(False)
        Me.TabControl2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.panHeader.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.PerformLayout()
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.Panel2.PerformLayout()
        Me.SplitContainer2.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.gbAdvanced.ResumeLayout(False)
        Me.gbAdvanced.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.grpbMCC.ResumeLayout(False)
        Me.grpbMCC.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents spcMain As System.Windows.Forms.SplitContainer
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents panMenu As System.Windows.Forms.Panel
    Friend WithEvents rbtnHeader As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnKap As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnBatch As System.Windows.Forms.RadioButton
    Friend WithEvents panHeader As System.Windows.Forms.Panel
    Friend WithEvents panKap As System.Windows.Forms.Panel
    Friend WithEvents panTool As System.Windows.Forms.Panel
    Friend WithEvents panIntro As System.Windows.Forms.Panel
    Friend WithEvents lbHeader As System.Windows.Forms.Label
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents tbLog As System.Windows.Forms.TextBox
    Friend WithEvents btnHeaderInputFileDiag As System.Windows.Forms.Button
    Friend WithEvents lbInputFile As System.Windows.Forms.Label
    Friend WithEvents grpbMCC As System.Windows.Forms.GroupBox
    Friend WithEvents lbMCC As System.Windows.Forms.Label
    Friend WithEvents cobMCC As System.Windows.Forms.ComboBox
    Friend WithEvents gbAdvanced As System.Windows.Forms.GroupBox
    Friend WithEvents tbCustomPath As System.Windows.Forms.TextBox
    Friend WithEvents btnSelectNewPath As System.Windows.Forms.Button
    Friend WithEvents chkbCustomFileName As System.Windows.Forms.CheckBox
    Friend WithEvents tbCustomFileName As System.Windows.Forms.TextBox
    Friend WithEvents tbCustomFileExtension As System.Windows.Forms.TextBox
    Friend WithEvents chkbCustomFileExtension As System.Windows.Forms.CheckBox
    Friend WithEvents lbOutputFile As System.Windows.Forms.Label
    Friend WithEvents btnSaveFile As System.Windows.Forms.Button
    Friend WithEvents chkbKeepSettings As System.Windows.Forms.CheckBox
    Friend WithEvents tbFileContent As System.Windows.Forms.TextBox
    Friend WithEvents tbOutputFile As System.Windows.Forms.TextBox
    Friend WithEvents tbInputFile As System.Windows.Forms.TextBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents chkbCustomPath As System.Windows.Forms.CheckBox
    Friend WithEvents lbKap As System.Windows.Forms.Label
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents tbKapCal As System.Windows.Forms.TextBox
    Friend WithEvents grpbImgFileKap As System.Windows.Forms.GroupBox
    Friend WithEvents btnOpenImage As System.Windows.Forms.Button
    Friend WithEvents tbImageFile As System.Windows.Forms.TextBox
    Friend WithEvents grpbOutFileKap As System.Windows.Forms.GroupBox
    Friend WithEvents lbNoIM As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents tbKapImgInfo As System.Windows.Forms.TextBox
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents grpbCalFileKap As System.Windows.Forms.GroupBox
    Friend WithEvents listbImgFileNames As System.Windows.Forms.ListBox
    Friend WithEvents cobMultiKap As System.Windows.Forms.ComboBox
    Friend WithEvents lbMultiKap As System.Windows.Forms.Label
    Friend WithEvents btnOpenCal As System.Windows.Forms.Button
    Friend WithEvents tbHeaderFile As System.Windows.Forms.TextBox
    Friend WithEvents btnCreateKapFile As System.Windows.Forms.Button
    Friend WithEvents chkbSaveTmpImage As System.Windows.Forms.CheckBox
    Friend WithEvents chkbSaveTmpHdr As System.Windows.Forms.CheckBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents SplitContainer4 As System.Windows.Forms.SplitContainer
    Friend WithEvents TabControl2 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btnToolKapFile As System.Windows.Forms.Button
    Friend WithEvents tbToolKapFile As System.Windows.Forms.TextBox
    Friend WithEvents rbtnToolBoth As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnToolPng As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnToolTiff As System.Windows.Forms.RadioButton
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents btnToolSaveImage As System.Windows.Forms.Button
    Friend WithEvents tbToolLog As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel3 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnGMInstall As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnToolKapFix As System.Windows.Forms.Button
    Friend WithEvents tbToolFixKapFile As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnToolFixBSB As System.Windows.Forms.Button
    Friend WithEvents panNoGM As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label

End Class
