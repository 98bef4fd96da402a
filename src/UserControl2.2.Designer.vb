<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserControl2
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnFind = New System.Windows.Forms.Button()
        Me.lblCommandLine = New System.Windows.Forms.Label()
        Me.lblProcessName = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PanelEx1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelEx1
        '
        Me.PanelEx1.AntiAlias = True
        Me.PanelEx1.Controls.Add(Me.Label2)
        Me.PanelEx1.Controls.Add(Me.btnFind)
        Me.PanelEx1.Controls.Add(Me.lblCommandLine)
        Me.PanelEx1.Controls.Add(Me.lblProcessName)
        Me.PanelEx1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelEx1.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(134, Byte))
        Me.PanelEx1.Location = New System.Drawing.Point(0, 0)
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Size = New System.Drawing.Size(185, 550)
        '
        '
        '
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.Color = System.Drawing.Color.AliceBlue
        Me.PanelEx1.Style.BackColor2.Color = System.Drawing.Color.LightSteelBlue
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        Me.PanelEx1.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label2.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(134, Byte))
        Me.Label2.Location = New System.Drawing.Point(3, 240)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(179, 129)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "    有一些进程是随着Windows启动而自动启动，或是您手动启动，或是其它程序启动的。您可以点击下面的按钮查" & _
            "找某个进程是否为随着Windows启动而启动的。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    如果查找按钮是灰色的，则表示所选择的进程是系" & _
            "统或者服务类型进程。"
        '
        'btnFind
        '
        Me.btnFind.BackColor = System.Drawing.SystemColors.Control
        Me.btnFind.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnFind.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnFind.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(134, Byte))
        Me.btnFind.Location = New System.Drawing.Point(55, 375)
        Me.btnFind.Name = "btnFind"
        Me.btnFind.Size = New System.Drawing.Size(75, 23)
        Me.btnFind.TabIndex = 9
        Me.btnFind.Text = "查找"
        Me.btnFind.UseVisualStyleBackColor = False
        '
        'lblCommandLine
        '
        Me.lblCommandLine.BackColor = System.Drawing.Color.Transparent
        Me.lblCommandLine.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCommandLine.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(134, Byte))
        Me.lblCommandLine.Location = New System.Drawing.Point(3, 73)
        Me.lblCommandLine.Name = "lblCommandLine"
        Me.lblCommandLine.Size = New System.Drawing.Size(179, 161)
        Me.lblCommandLine.TabIndex = 5
        Me.lblCommandLine.Text = "命令行："
        Me.lblCommandLine.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblProcessName
        '
        Me.lblProcessName.BackColor = System.Drawing.Color.Transparent
        Me.lblProcessName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblProcessName.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(134, Byte))
        Me.lblProcessName.Location = New System.Drawing.Point(3, 14)
        Me.lblProcessName.Name = "lblProcessName"
        Me.lblProcessName.Size = New System.Drawing.Size(179, 53)
        Me.lblProcessName.TabIndex = 4
        Me.lblProcessName.Text = "进程名："
        Me.lblProcessName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 20000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.ReshowDelay = 100
        Me.ToolTip1.ShowAlways = True
        '
        'UserControl2
        '
        Me.Controls.Add(Me.PanelEx1)
        Me.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(134, Byte))
        Me.Name = "UserControl2"
        Me.Size = New System.Drawing.Size(185, 550)
        Me.PanelEx1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
