''' <summary>
''' Starts Form1 with GraphicsMagick removed from the registry and checks the start question and
''' what answering No disables, then the menu: each radio button brings its panel to the front of
''' spcMain's second panel, and panMenu_Click folds and unfolds the menu.
''' </summary>
Public Class StartTests

    Public Sub New()
        UI.ForgetGraphicsMagick()
    End Sub

    <Fact>
    Public Sub WithoutGraphicsMagickTheQuestionAnsweredNoDisablesTheKapSection()
        Using ui As New UI(DialogResult.No)
            Assert.Single(ui.Messages)
            Assert.Contains("GraphicsMagick", ui.Messages(0))
            Assert.True(ui.Form.Visible)
            Assert.False(ui.Form.GMInstalled)
            Assert.False(ui.Form.rbtnKap.Enabled)
            Assert.True(ui.Form.panNoGM.Visible)
            Assert.Same(ui.Form.panIntro, ui.Form.spcMain.Panel2.Controls(0))
        End Using
    End Sub

    <Fact>
    Public Sub MenuButtonsBringTheirPanelsToFrontAndPanMenuFoldsTheMenu()
        Using ui As New UI(DialogResult.No)
            Dim panels = ui.Form.spcMain.Panel2.Controls
            ui.Form.rbtnHeader.Checked = True
            Assert.Same(ui.Form.panHeader, panels(0))
            ui.Form.rbtnBatch.Checked = True
            Assert.Same(ui.Form.panTool, panels(0))
            ' rbtnKap starts disabled without GraphicsMagick, so it is enabled by hand before it
            ' is checked.
            ui.Form.rbtnKap.Enabled = True
            ui.Form.rbtnKap.Checked = True
            Assert.Same(ui.Form.panKap, panels(0))

            Cursor.Position = ui.Form.PointToScreen(New Point(5, ui.Form.ClientSize.Height - 5))
            ui.Click("panMenu_Click")
            Assert.Equal(12, ui.Form.spcMain.SplitterDistance)
            ' A second click unfolds the menu back to 149.
            ui.Click("panMenu_Click")
            Assert.Equal(149, ui.Form.spcMain.SplitterDistance)
        End Using
    End Sub
End Class
