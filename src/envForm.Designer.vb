<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class envForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.cmbgcc = New System.Windows.Forms.ComboBox()
        Me.btnoGetPath = New System.Windows.Forms.Button()
        Me.lblPath = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnGetRoot = New System.Windows.Forms.Button()
        Me.lblRoot = New System.Windows.Forms.Label()
        Me.lstUser = New System.Windows.Forms.ListBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(237, 253)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 2
        Me.btnOk.Text = "生成"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'cmbgcc
        '
        Me.cmbgcc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbgcc.DropDownWidth = 100
        Me.cmbgcc.FormattingEnabled = True
        Me.cmbgcc.Location = New System.Drawing.Point(14, 131)
        Me.cmbgcc.Name = "cmbgcc"
        Me.cmbgcc.Size = New System.Drawing.Size(121, 20)
        Me.cmbgcc.TabIndex = 1
        '
        'btnoGetPath
        '
        Me.btnoGetPath.Location = New System.Drawing.Point(115, 160)
        Me.btnoGetPath.Name = "btnoGetPath"
        Me.btnoGetPath.Size = New System.Drawing.Size(75, 23)
        Me.btnoGetPath.TabIndex = 2
        Me.btnoGetPath.Text = "选择地址"
        Me.btnoGetPath.UseVisualStyleBackColor = True
        Me.btnoGetPath.Visible = False
        '
        'lblPath
        '
        Me.lblPath.AutoSize = True
        Me.lblPath.Location = New System.Drawing.Point(14, 187)
        Me.lblPath.Name = "lblPath"
        Me.lblPath.Size = New System.Drawing.Size(29, 12)
        Me.lblPath.TabIndex = 3
        Me.lblPath.Text = "null"
        Me.lblPath.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(14, 104)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(107, 12)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "请选择工具链地址:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(14, 165)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(95, 12)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "工具链所在地址:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(139, 104)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(173, 12)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "custom为填写自己的工具链地址"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(14, 55)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(137, 12)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "设置 rt-thread 根目录:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'btnGetRoot
        '
        Me.btnGetRoot.Location = New System.Drawing.Point(169, 50)
        Me.btnGetRoot.Name = "btnGetRoot"
        Me.btnGetRoot.Size = New System.Drawing.Size(143, 23)
        Me.btnGetRoot.TabIndex = 0
        Me.btnGetRoot.Text = "选择rt-thtrad根目录"
        Me.btnGetRoot.UseVisualStyleBackColor = True
        '
        'lblRoot
        '
        Me.lblRoot.AutoSize = True
        Me.lblRoot.Location = New System.Drawing.Point(14, 78)
        Me.lblRoot.Name = "lblRoot"
        Me.lblRoot.Size = New System.Drawing.Size(29, 12)
        Me.lblRoot.TabIndex = 7
        Me.lblRoot.Text = "null"
        '
        'lstUser
        '
        Me.lstUser.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.lstUser.FormattingEnabled = True
        Me.lstUser.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.lstUser.ItemHeight = 12
        Me.lstUser.Location = New System.Drawing.Point(351, 51)
        Me.lstUser.Name = "lstUser"
        Me.lstUser.Size = New System.Drawing.Size(228, 76)
        Me.lstUser.TabIndex = 9
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("宋体", 19.0!)
        Me.Label6.Location = New System.Drawing.Point(351, 9)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(142, 26)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "使用方法："
        '
        'envForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(593, 288)
        Me.Controls.Add(Me.lstUser)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lblRoot)
        Me.Controls.Add(Me.btnGetRoot)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblPath)
        Me.Controls.Add(Me.cmbgcc)
        Me.Controls.Add(Me.btnoGetPath)
        Me.Controls.Add(Me.btnOk)
        Me.MaximizeBox = False
        Me.Name = "envForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "rt-thread编译选项配置工具"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents cmbgcc As System.Windows.Forms.ComboBox
    Friend WithEvents btnoGetPath As System.Windows.Forms.Button
    Friend WithEvents lblPath As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnGetRoot As System.Windows.Forms.Button
    Friend WithEvents lblRoot As System.Windows.Forms.Label
    Friend WithEvents lstUser As System.Windows.Forms.ListBox
    Friend WithEvents Label6 As System.Windows.Forms.Label

End Class
