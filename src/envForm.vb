' Lets the user choose a root directory and a GCC toolchain folder, then writes a Python script,
' scons_config.py, beside the executable that sets the RTT_EXEC_PATH and RTT_ROOT environment
' variables. When the form is shown, a table of toolchain names and paths is built and bound to
' the combo box. Picking an entry shows its path in lblPath, while the "custom" entry reveals a
' folder browser instead. OK checks that neither label still reads "null" before writing the
' script.
Imports System.IO
Public Class envForm
    '是否第一次改变
    Dim isFirstChge As Boolean = True
    '创建gcc数据表
    Dim gccTable As New DataTable()

    ''' <summary>
    ''' Relative toolchain prefix stored in table paths; writeTxt strips it so the script can
    ''' rebuild the path from the ENV_ROOT variable.
    ''' </summary>
    Const envPath = "env\tools\gnu_gcc"

    Private Sub envForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        btnGetRoot.Focus()
    End Sub

    Private Sub cmbgcc_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbgcc.SelectedIndexChanged
        Try
            ' Index 0 is the "custom" row because addGccData adds it first; its path "null" keeps
            ' OK blocked until a folder is browsed.
            If cmbgcc.SelectedIndex = 0 Then
                lblPath.Text = (gccTable.Rows(0).Item(1).ToString())
                btnoGetPath.Visible = True
                btnoGetPath.Select()
                isFirstChge = False
            Else
                btnoGetPath.Visible = False
                Dim dataRows() As DataRow
                ' Finds the row whose List column equals the shown name; if none matches, lblPath
                ' keeps its previous text.
                dataRows = gccTable.Select(" List = '" + cmbgcc.Text + "' ")
                If dataRows.Length > 0 Then
                    lblPath.Text = dataRows(0).Item(1).ToString()
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub envForm_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        'GUI加载时，添加下拉列表内容
        addGccData()
        Dim listGcc As New ArrayList
        For i = 0 To gccTable.Rows.Count - 1 Step 1
            listGcc.Add(gccTable.Rows(i)(0).ToString())
        Next

        Dim tstr As String = "1.复制到bsp目录下。 &2.在rtconfig.py文件的首行添加 &  import scons_config ,保存后退出。&3.打开scons_config.exe来选择RTT_ROOT，&  和编译工具链后点击生成即可。"
        ' Each "&"-separated segment becomes one line of the usage list.
        lstUser.DataSource = tstr.Split("&"c)
        cmbgcc.DataSource = (listGcc) '作为cmbgcc数据源
        ' Makes "arm-gcc" the default toolchain, so its path appears through the selection
        ' handler.
        cmbgcc.SelectedItem = "arm-gcc"
    End Sub
    Sub addGccData()
        ' Column 0 holds the display name and column 1 the path; the handlers read them by these
        ' positions.
        gccTable.Columns.Add("List")
        gccTable.Columns.Add("Path")

        Dim dtRow As DataRow
        dtRow = gccTable.NewRow()
        dtRow(0) = "custom"
        dtRow(1) = "null"
        gccTable.Rows.Add(dtRow)


        dtRow = gccTable.NewRow()
        dtRow(0) = "arm-gcc"
        dtRow(1) = envPath + "\arm_gcc\mingw\bin"
        gccTable.Rows.Add(dtRow)


        dtRow = gccTable.NewRow()
        dtRow(0) = "mips-gcc"
        dtRow(1) = envPath + "\mips_gcc\mips-2016.05\bin"
        gccTable.Rows.Add(dtRow)

        dtRow = gccTable.NewRow()
        dtRow(0) = "xtensa_gcc"
        dtRow(1) = envPath + "\xtensa_gcc\bin"
        gccTable.Rows.Add(dtRow)
    End Sub
    Private Sub btnoGetPath_Click(sender As Object, e As EventArgs) Handles btnoGetPath.Click
        Try
            Dim fol As New FolderBrowserDialog()
            fol.Description = "请选择工具链地址 "
            If (fol.ShowDialog() = DialogResult.OK) Then
                lblPath.Text = fol.SelectedPath
            End If
        Catch fex As Exception
            MessageBox.Show(fex.Message)
        End Try
    End Sub

    Private Sub btnGetRoot_Click(sender As Object, e As EventArgs) Handles btnGetRoot.Click
        Try
            Dim fol As New FolderBrowserDialog()
            fol.Description = "请选择th-thread根目录 "
            If (fol.ShowDialog() = DialogResult.OK) Then
                lblRoot.Text = fol.SelectedPath
                ' OK stays disabled until a root folder has been picked.
                btnOk.Enabled = True
            End If
        Catch fex As Exception
            MessageBox.Show(fex.Message)
        End Try
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Try
            ' The label text "null" marks an unset value; for lblPath it comes from the custom
            ' row.
            If lblRoot.Text.Equals("null") Then
                MessageBox.Show(Me, "设置 rt-thread 根目录!", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                If lblPath.Text.Equals("null") Then
                    MessageBox.Show(Me, "请选择工具链地址!", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    writeTxt()
                    MessageBox.Show("生成成功!", "提示")
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Sub writeTxt()
        ' Keeps the executable's folder including its trailing backslash, e.g. "C:\a\app.exe"
        ' gives "C:\a\scons_config.py"; FileMode.Create overwrites any existing file.
        Dim Path As String = Application.ExecutablePath.Substring(0, Application.ExecutablePath.LastIndexOf("\") + 1) + "scons_config.py"
        Dim fs1 As FileStream = New FileStream(Path, FileMode.Create)
        Dim sw = New StreamWriter(fs1)
        sw.WriteLine("import os")
        If cmbgcc.Text = "custom" Then
            ' A custom path is written as an absolute raw string, so Python keeps its backslashes
            ' literal.
            sw.WriteLine("gcc_tools_chain_root = r""" + lblPath.Text + """")
        Else
            sw.WriteLine("env_tools_path = os.getenv('ENV_ROOT') + r""\tools\gnu_gcc""")
            ' For arm-gcc, "env\tools\gnu_gcc\arm_gcc\mingw\bin" becomes "\arm_gcc\mingw\bin",
            ' appended to ENV_ROOT plus "\tools\gnu_gcc".
            sw.WriteLine("gcc_tools_chain_root =  env_tools_path + r""" + lblPath.Text.Replace(envPath, "") + """")
        End If
        sw.WriteLine("os.environ[""RTT_EXEC_PATH""] =  gcc_tools_chain_root")
        sw.WriteLine("os.environ[""RTT_ROOT""] =  r""" + lblRoot.Text + """")
        '清空缓冲区
        sw.Flush()
        '关闭流
        sw.Close()
    End Sub
    Private Sub envForm_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Closing proceeds only on OK; Cancel sets e.Cancel so the form stays open.
        If MessageBox.Show(Me, "Are you sure to close ?", "Queason", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK Then
            '如果为True则窗体不能正常关闭
            e.Cancel = False
        Else
            e.Cancel = True
        End If
    End Sub

End Class
