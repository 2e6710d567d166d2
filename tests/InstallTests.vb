''' <summary>
''' Checks two ways the form looks for GraphicsMagick through the BinPath registry value: after the
''' start question is answered Yes and the installer runs, it is found, and a registered folder that
''' holds no gm.exe is not found.
''' </summary>
Public Class InstallTests

    Public Sub New()
        UI.ForgetGraphicsMagick()
    End Sub

    <Fact>
    Public Sub AnsweredYesTheInstallerRunsAndTheNextStartFindsGraphicsMagick()
        File.Delete(Path.Combine(Path.GetTempPath(), "GraphicsMagick-1.3.12-Q8-windows-dll.exe"))
        Using ui As New UI(DialogResult.Yes)
            Assert.False(ui.Form.Visible)
        End Using
        ' SearchGraphicsMagick is polled every 200 ms, for up to 20 seconds, until it returns a
        ' path.
        Dim waited = Stopwatch.StartNew()
        While KFU_Header.SearchGraphicsMagick() = "" AndAlso waited.Elapsed.TotalSeconds < 20
            Threading.Thread.Sleep(200)
        End While
        Using ui As New UI()
            Assert.Empty(ui.Messages)
            Assert.True(ui.Form.GMInstalled)
            Assert.True(ui.Form.rbtnKap.Enabled)
            Assert.False(ui.Form.panNoGM.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub ARegisteredFolderWithoutGmExeCountsAsMissing()
        Dim folder = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "kfu-no-gm")).FullName
        UI.Register(folder)
        Assert.Equal("", KFU_Header.SearchGraphicsMagick())
    End Sub
End Class
