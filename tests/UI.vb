Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Test helper: shows a Form1 on the real display, calls its handlers, and answers the modal
''' dialogs they open from a Timer, one queued answer per dialog: a DialogResult for a message box
''' or a folder dialog, a String for the file name of a file dialog.
''' </summary>
Public Class UI
    Implements IDisposable

    Public Shared ReadOnly Registry As String = Path.Combine(Path.GetTempPath(), "kfu-tests-registry")
    Public Form As Form1
    ''' <summary>The text and caption of each message box that was answered.</summary>
    Public ReadOnly Messages As New List(Of String)
    ''' <summary>Exceptions that reached the message loop: Mono validates every box when a form closes.</summary>
    Public ReadOnly Errors As New List(Of Exception)
    Private ReadOnly Answers As New Queue(Of Object)
    Private Settling As Form
    Private WithEvents Ticker As New Timer With {.Interval = 50, .Enabled = True}

    Shared Sub New()
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Registry)
        Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory
    End Sub

    ''' <summary>Removes GraphicsMagick from the tests' own registry.</summary>
    Public Shared Sub ForgetGraphicsMagick()
        Microsoft.Win32.Registry.LocalMachine.DeleteSubKeyTree("SOFTWARE\GraphicsMagick", False)
    End Sub

    ''' <summary>Registers a gm.exe stand-in (the stubs program, here under a tool's name) in the tests' registry.</summary>
    Public Shared Sub InstallGraphicsMagick()
        Dim folder = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "kfu-tests-gm")).FullName
        File.Copy(Path.Combine("Resources", "bsbfix.exe"), Path.Combine(folder, "gm.exe"), True)
        Register(folder)
    End Sub

    ''' <summary>Registers BinPath; Mono writes a key's values to its file when the key is closed.</summary>
    Public Shared Sub Register(folder As String)
        Using key = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("SOFTWARE\GraphicsMagick\Current")
            key.SetValue("BinPath", folder)
        End Using
    End Sub

    ''' <summary>Shows a new Form1; answers are for the dialogs of its start.</summary>
    Public Sub New(ParamArray startAnswers As Object())
        Queue(startAnswers)
        AddHandler Application.ThreadException, AddressOf OnError
        Form = New Form1()
        Form.Show()
        Pump()
    End Sub

    Private Sub Queue(items As Object())
        For Each item In items
            Answers.Enqueue(item)
        Next
    End Sub

    ''' <summary>Calls Form1's handler by name, with the control its name starts with as sender.</summary>
    Public Sub Click(handler As String, ParamArray dialogAnswers As Object())
        Queue(dialogAnswers)
        Dim found = Form.Controls.Find(handler.Substring(0, handler.IndexOf("_"c)), True)
        Dim sender As Object = If(found.Length > 0, found(0), CObj(Form))
        Dim method = GetType(Form1).GetMethod(handler, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
        Dim type = method.GetParameters()(1).ParameterType
        Dim args = If(type Is GetType(MouseEventArgs), New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0), Activator.CreateInstance(type))
        method.Invoke(Form, {sender, args})
        Pump()
        Assert.Empty(Answers)
        Assert.DoesNotContain(Messages, Function(m) m.StartsWith("unexpected: "))
    End Sub

    Public Shared Sub Pump()
        For i = 1 To 20
            Application.DoEvents()
        Next
    End Sub

    Private Sub Ticker_Tick(sender As Object, e As EventArgs) Handles Ticker.Tick
        For Each open As Form In Application.OpenForms
            If open.Modal AndAlso open IsNot Form AndAlso (Answers.Count = 0 OrElse TypeOf Answers.Peek() Is DialogResult) Then
                ' A dialog that no answer waits for is cancelled, so that a test fails instead of hanging.
                Messages.Add(If(Answers.Count = 0, "unexpected: ", "") & CStr(Field(open, "msgbox_text")) & " / " & open.Text)
                open.DialogResult = If(Answers.Count = 0, DialogResult.Cancel, CType(Answers.Dequeue(), DialogResult))
                Return
            End If
        Next
        For Each dialog As FileDialog In {Form.OpenFileDialog1, CType(Form.SaveFileDialog1, FileDialog)}
            Dim box = CType(Field(dialog, "fileNameComboBox"), Control)
            Dim shown = If(box?.FindForm(), Nothing)
            If shown Is Nothing OrElse Not shown.Visible Then Continue For
            ' A file dialog is answered on the tick after the one that first saw it, once it is laid out.
            If shown IsNot Settling Then
                Settling = shown
            ElseIf Answers.Count = 0 Then
                Messages.Add("unexpected: " & shown.Text)
                shown.DialogResult = DialogResult.Cancel
            ElseIf TypeOf Answers.Peek() Is String Then
                Settling = Nothing
                box.Text = CStr(Answers.Dequeue())
                CType(Field(dialog, "openSaveButton"), Button).PerformClick()
            End If
            Return
        Next
    End Sub

    Private Shared Function Field(target As Object, name As String) As Object
        Dim t = target.GetType()
        While t IsNot Nothing
            Dim f = t.GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic)
            If f IsNot Nothing Then Return f.GetValue(target)
            t = t.BaseType
        End While
        Return Nothing
    End Function

    Private Sub OnError(sender As Object, e As Threading.ThreadExceptionEventArgs)
        Errors.Add(e.Exception)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Ticker.Stop()
        RemoveHandler Application.ThreadException, AddressOf OnError
        If Not Form.IsDisposed Then Form.Dispose()
        Pump()
    End Sub
End Class

''' <summary>Base of a section's tests: a Form1 and a folder of their own.</summary>
Public MustInherit Class SectionTest
    Implements IDisposable

    Protected ReadOnly Folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "kfu-" & Guid.NewGuid().ToString("N"))).FullName
    Protected Ui As UI

    Public Sub Dispose() Implements IDisposable.Dispose
        Ui.Dispose()
        Directory.Delete(Folder, True)
    End Sub
End Class
