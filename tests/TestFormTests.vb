' The form's jobs as a user does them, against the SQL Server stand-in.
Public Class TestFormTests
    Shared ReadOnly folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    Shared ReadOnly database As String = Path.Combine(folder, "SAH.mdf")
    ReadOnly form As New TestForm()
    WithEvents timer As New Timer With {.Interval = 200}
    Dim file As String

    Shared Sub New()
        Call New Threading.Thread(Sub() SqlServer.Main({folder})) With {.IsBackground = True}.Start()
        Threading.Thread.Sleep(500)
    End Sub

    Public Sub New()
        form.Show()
    End Sub

    ' Whether the click opened a dialog or message box, answered by the timer.
    Private Function Click(ByVal button As Button, Optional ByVal file As String = Nothing) As Boolean
        Me.file = file
        timer.Start()
        button.PerformClick()
        Click = Not timer.Enabled
        timer.Stop()
    End Function

    ' Closes the dialog, or types file into a file dialog's name box and presses Save or Open.
    Private Sub Answer() Handles timer.Tick
        Dim dialog As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) Not TypeOf f Is TestForm)
        If dialog Is Nothing Then Return
        timer.Stop()
        If file Is Nothing Then dialog.Close() : Return
        dialog.Controls.OfType(Of ComboBox).First(Function(box) box.DropDownStyle = ComboBoxStyle.DropDown).Text = file
        CType(dialog.AcceptButton, Button).PerformClick()
    End Sub

    <Fact>
    Public Sub StartOpensTheWindow()
        Dim program As Process = Process.Start("mono", """" & GetType(TestForm).Assembly.Location & """")
        Assert.False(program.WaitForExit(3000))
        program.Kill()
    End Sub

    <Fact>
    Public Sub ExamineBackUpFillsThePathAndCancelLeavesIt()
        Dim chosen As String = Path.Combine(folder, "chosen.bak")
        Assert.True(Click(form.Button2, chosen))
        Assert.True(Click(form.Button2))
        Assert.Equal(chosen, form.txtPathBackUp.Text)
    End Sub

    <Fact>
    Public Sub ExamineRestoreFillsThePath()
        IO.File.WriteAllText(database, "")
        Assert.True(Click(form.Button3, database))
        Assert.Equal(database, form.txtPathRestore.Text)
    End Sub

    <Fact>
    Public Sub BackUpThenRestoreBringsTheDatabaseBack()
        IO.File.WriteAllText(database, "backed up")
        form.txtPathBackUp.Text = Path.Combine(folder, "SAH.bak")
        Assert.True(Click(form.Button1))
        Assert.Equal("backed up", IO.File.ReadAllText(form.txtPathBackUp.Text))
        IO.File.WriteAllText(database, "changed")
        form.txtPathRestore.Text = form.txtPathBackUp.Text
        Assert.True(Click(form.Button4))
        Assert.Equal("backed up", IO.File.ReadAllText(database))
    End Sub

    <Fact>
    Public Sub AWrongPathChangesNothingAndTheFormGoesOn()
        IO.File.WriteAllText(database, "kept")
        Dim files As String() = Directory.GetFiles(folder)
        form.txtPathBackUp.Text = ""
        Assert.True(Click(form.Button1))
        form.txtPathRestore.Text = Path.Combine(folder, "missing.bak")
        Assert.True(Click(form.Button4))
        Assert.Equal(files, Directory.GetFiles(folder))
        Assert.Equal("kept", IO.File.ReadAllText(database))
        form.txtPathBackUp.Text = Path.Combine(folder, "after.bak")
        Assert.True(Click(form.Button1))
        Assert.True(IO.File.Exists(form.txtPathBackUp.Text))
    End Sub
End Class
