' Drives envForm as a person would, under Xvfb: one UI thread, tests one at a time.
Public Class EnvFormTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets its own empty random temp
    ''' folder, and leftover output cannot leak between tests.
    ''' </summary>
    Private ReadOnly folder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
    ''' <summary>
    ''' This is where the generated file is expected to land, because the constructor makes folder
    ''' the current directory.
    ''' </summary>
    Private ReadOnly output As String = IO.Path.Combine(folder, "scons_config.py")
    ''' <summary>
    ''' ShowForm sets this. It stays Nothing in the test that starts the whole program through its
    ''' entry point.
    ''' </summary>
    Private form As env.envForm

    Public Sub New()
        ' root and gcc are the real folders that the tests later pick in the folder dialog.
        IO.Directory.CreateDirectory(IO.Path.Combine(folder, "root"))
        IO.Directory.CreateDirectory(IO.Path.Combine(folder, "gcc"))
        ' Under Mono the program writes scons_config.py to the folder it runs in.
        Environment.CurrentDirectory = folder
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If form IsNot Nothing Then form.Dispose()
        ' The recursive delete also removes any scons_config.py a test produced. The form is
        ' disposed first so it is closed before its folder goes.
        IO.Directory.Delete(folder, True)
    End Sub

    Private Sub ShowForm()
        form = New env.envForm()
        form.Show()
        ' Show is modeless. Pumping pending messages lets the form finish showing before the test
        ' touches its controls.
        Application.DoEvents()
    End Sub

    ' Does what the user does, and answers the modal dialog that it opens from a timer: answer gets
    ' the dialog whose caption is expected, any other is closed. Returns the caption seen, if any.
    Private Function Answering(caption As String, answer As Action(Of Form), action As Action) As String
        Dim seen As String = Nothing
        ' The timer ticks on the UI thread, inside the message loop that the modal dialog runs
        ' while action is still blocked. That is how the dialog can be answered from the same
        ' thread.
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                ' envForm is excluded, so only a dialog counts. Until one is visible, each tick
                ' returns and waits for the next.
                Dim dialog = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Visible AndAlso Not TypeOf f Is env.envForm)
                If dialog Is Nothing Then Return
                ' Stopping first makes the dialog get answered exactly once, even if answering
                ' takes longer than the 100 ms interval.
                timer.Stop()
                seen = dialog.Text
                ' A dialog with an unexpected caption is closed so the modal loop ends and the
                ' test does not hang. The wrong caption is still returned for the assert.
                If seen = caption Then answer(dialog) Else dialog.Close()
            End Sub
        timer.Start()
        action()
        ' If no dialog ever appeared, seen stays Nothing. Disposing the timer stops further ticks.
        timer.Dispose()
        Return seen
    End Function

    Private Shared Sub Press(dialog As Form, text As String)
        ' First throws if no button has exactly this text, so a renamed button fails the test.
        dialog.Controls.OfType(Of Button)().First(Function(b) b.Text = text).PerformClick()
    End Sub

    ' Opens the folders from My Computer down to path in the folder dialog, picks it and presses OK.
    Private Function ChooseFolder(button As Button, path As String) As String
        Return Answering("Browse For Folder",
            Sub(dialog)
                Dim tree = dialog.Controls.OfType(Of TreeView)().First()
                Dim node = tree.Nodes(0)
                Dim parts = New String() {"MyComputer://", "/"}.Concat(path.Split({"/"c}, StringSplitOptions.RemoveEmptyEntries))
                Dim current = ""
                For Each part In parts
                    ' Only once current is a rooted path are parts joined. The first two parts are
                    ' taken as they stand.
                    current = If(current.StartsWith("/"), IO.Path.Combine(current, part), part)
                    node.Expand()
                    ' Each node is expanded before searching its children, so the child nodes for
                    ' that level are present.
                    node = node.Nodes.Cast(Of TreeNode)().First(Function(n) CStr(n.Tag) = current)
                Next
                tree.SelectedNode = node
                Press(dialog, "OK")
            End Sub,
            AddressOf button.PerformClick)
    End Function

    <Fact>
    Public Sub StartShowsUsageAndToolchainsAndClosesOnOk()
        Dim usage As String() = Nothing, toolchains As String() = Nothing, path As String = Nothing, closed As Boolean
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                Dim main = Application.OpenForms.OfType(Of env.envForm)().FirstOrDefault()
                ' Waiting until lstUser has items means the form has finished loading its lists
                ' before they are read.
                If main Is Nothing OrElse main.lstUser.Items.Count = 0 Then Return
                timer.Stop()
                usage = main.lstUser.Items.Cast(Of String)().ToArray()
                toolchains = main.cmbgcc.Items.Cast(Of String)().ToArray()
                path = main.lblPath.Text
                Answering("Queason", Sub(dialog) Press(dialog, "OK"), AddressOf main.Close)
                closed = main.IsDisposed
                ' If cancelling left the form open, disposing it lets the message loop started by
                ' the entry point end.
                If Not closed Then main.Dispose()
            End Sub
        timer.Start()
        ' Runs the program's Main with no arguments. The call blocks in the program's message loop
        ' until the main form goes away, and the timer above does the checking meanwhile.
        GetType(env.envForm).Assembly.EntryPoint.Invoke(Nothing, {New String() {}})
        timer.Dispose()
        Assert.Equal(5, usage.Length)
        Assert.Equal("  import scons_config ,保存后退出。", usage(2))
        Assert.Equal({"custom", "arm-gcc", "mips-gcc", "xtensa_gcc"}, toolchains)
        Assert.Equal("env\tools\gnu_gcc\arm_gcc\mingw\bin", path)
        Assert.True(closed)
    End Sub

    <Fact>
    Public Sub ListedToolchainShowsItsPathAndHidesFolderButton()
        ShowForm()
        form.cmbgcc.SelectedItem = "custom"
        ' Choosing custom first makes xtensa_gcc a real selection change, whichever item was
        ' selected at start.
        form.cmbgcc.SelectedItem = "xtensa_gcc"
        Assert.Equal("env\tools\gnu_gcc\xtensa_gcc\bin", form.lblPath.Text)
        Assert.False(form.btnoGetPath.Visible)
    End Sub

    <Fact>
    Public Sub CustomToolchainTakesChosenFolder()
        ShowForm()
        form.cmbgcc.SelectedItem = "custom"
        ' "null" is the text shown while a custom toolchain has no folder yet.
        Assert.Equal("null", form.lblPath.Text)
        Assert.True(form.btnoGetPath.Visible)
        Assert.Equal("Browse For Folder", ChooseFolder(form.btnoGetPath, IO.Path.Combine(folder, "gcc")))
        Assert.Equal(IO.Path.Combine(folder, "gcc"), form.lblPath.Text)
    End Sub

    <Fact>
    Public Sub RootFolderIsChosenAndEnablesGenerate()
        ShowForm()
        Assert.Equal("Browse For Folder", ChooseFolder(form.btnGetRoot, IO.Path.Combine(folder, "root")))
        Assert.Equal(IO.Path.Combine(folder, "root"), form.lblRoot.Text)
        Assert.True(form.btnOk.Enabled)
    End Sub

    <Fact>
    Public Sub GenerateWritesListedThenCustomToolchain()
        Dim root = IO.Path.Combine(folder, "root"), gcc = IO.Path.Combine(folder, "gcc")
        ShowForm()
        ChooseFolder(form.btnGetRoot, root)
        form.cmbgcc.SelectedItem = "mips-gcc"
        Assert.Equal("提示", Answering("提示", Sub(dialog) Press(dialog, "OK"), AddressOf form.btnOk.PerformClick))
        Assert.Equal({"import os",
                      "env_tools_path = os.getenv('ENV_ROOT') + r""\tools\gnu_gcc""",
                      "gcc_tools_chain_root =  env_tools_path + r""\mips_gcc\mips-2016.05\bin""",
                      "os.environ[""RTT_EXEC_PATH""] =  gcc_tools_chain_root",
                      "os.environ[""RTT_ROOT""] =  r""" & root & """"}, IO.File.ReadAllLines(output))

        form.cmbgcc.SelectedItem = "custom"
        ChooseFolder(form.btnoGetPath, gcc)
        ' Generating again overwrites the file. The custom form writes the chosen folder directly
        ' and has no env_tools_path line, while root is kept from before.
        Assert.Equal("提示", Answering("提示", Sub(dialog) Press(dialog, "OK"), AddressOf form.btnOk.PerformClick))
        Assert.Equal({"import os",
                      "gcc_tools_chain_root = r""" & gcc & """",
                      "os.environ[""RTT_EXEC_PATH""] =  gcc_tools_chain_root",
                      "os.environ[""RTT_ROOT""] =  r""" & root & """"}, IO.File.ReadAllLines(output))
    End Sub

    <Fact>
    Public Sub GenerateWarnsAndWritesNothingWhileRootOrCustomPathIsNull()
        ShowForm()
        ' With no root chosen, generating warns and writes nothing.
        Assert.Equal("Warning", Answering("Warning", Sub(dialog) Press(dialog, "OK"), AddressOf form.btnOk.PerformClick))
        Assert.False(IO.File.Exists(output))

        ChooseFolder(form.btnGetRoot, IO.Path.Combine(folder, "root"))
        form.cmbgcc.SelectedItem = "custom"
        ' With root chosen but a custom toolchain still lacking a folder, it still warns.
        Assert.Equal("Warning", Answering("Warning", Sub(dialog) Press(dialog, "OK"), AddressOf form.btnOk.PerformClick))
        Assert.False(IO.File.Exists(output))
    End Sub

    <Fact>
    Public Sub CloseCancelledKeepsFormOpen()
        ShowForm()
        ' Cancel in the close confirmation aborts the close.
        Assert.Equal("Queason", Answering("Queason", Sub(dialog) Press(dialog, "Cancel"), AddressOf form.Close))
        Assert.True(form.Visible)
    End Sub
End Class
