Imports DevComponents.DotNetBar
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserControl1
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents PanelEx1 As PanelEx
    Friend WithEvents picProcess As System.Windows.Forms.PictureBox
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents CHDisplayName As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnServiceManager As System.Windows.Forms.Button
    Friend WithEvents btnStopService As System.Windows.Forms.Button
    Friend WithEvents livSerivces As System.Windows.Forms.ListView
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lblContainService As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.btnStopService = New System.Windows.Forms.Button()
        Me.btnServiceManager = New System.Windows.Forms.Button()
        Me.livSerivces = New System.Windows.Forms.ListView()
        Me.CHDisplayName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lblContainService = New System.Windows.Forms.Label()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.picProcess = New System.Windows.Forms.PictureBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PanelEx1.SuspendLayout()
        CType(Me.picProcess, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelEx1
        '
        Me.PanelEx1.AntiAlias = True
        Me.PanelEx1.Controls.Add(Me.btnStopService)
        Me.PanelEx1.Controls.Add(Me.btnServiceManager)
        Me.PanelEx1.Controls.Add(Me.livSerivces)
        Me.PanelEx1.Controls.Add(Me.lblContainService)
        Me.PanelEx1.Controls.Add(Me.lblDescription)
        Me.PanelEx1.Controls.Add(Me.picProcess)
        Me.PanelEx1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelEx1.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(134, Byte))
        Me.PanelEx1.Location = New System.Drawing.Point(0, 0)
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Size = New System.Drawing.Size(191, 550)
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.Color = System.Drawing.Color.AliceBlue
        Me.PanelEx1.Style.BackColor2.Color = System.Drawing.Color.LightSteelBlue
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        Me.PanelEx1.TabIndex = 0
        '
        'btnStopService
        '
        Me.btnStopService.BackColor = System.Drawing.SystemColors.Control
        Me.btnStopService.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnStopService.Enabled = False
        Me.btnStopService.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnStopService.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(134, Byte))
        Me.btnStopService.Location = New System.Drawing.Point(97, 507)
        Me.btnStopService.Name = "btnStopService"
        Me.btnStopService.Size = New System.Drawing.Size(84, 25)
        Me.btnStopService.TabIndex = 25
        Me.btnStopService.Text = "Stop Service"
        Me.btnStopService.UseVisualStyleBackColor = False
        '
        'btnServiceManager
        '
        Me.btnServiceManager.BackColor = System.Drawing.SystemColors.Control
        Me.btnServiceManager.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnServiceManager.Enabled = False
        Me.btnServiceManager.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnServiceManager.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(134, Byte))
        Me.btnServiceManager.Location = New System.Drawing.Point(11, 507)
        Me.btnServiceManager.Name = "btnServiceManager"
        Me.btnServiceManager.Size = New System.Drawing.Size(84, 25)
        Me.btnServiceManager.TabIndex = 24
        Me.btnServiceManager.Text = "Find Service"
        Me.btnServiceManager.UseVisualStyleBackColor = False
        '
        'livSerivces
        '
        Me.livSerivces.BackColor = System.Drawing.SystemColors.Window
        Me.livSerivces.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.livSerivces.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.CHDisplayName})
        Me.livSerivces.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(134, Byte))
        Me.livSerivces.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.livSerivces.Location = New System.Drawing.Point(4, 358)
        Me.livSerivces.Name = "livSerivces"
        Me.livSerivces.ShowItemToolTips = True
        Me.livSerivces.Size = New System.Drawing.Size(184, 143)
        Me.livSerivces.TabIndex = 23
        Me.livSerivces.UseCompatibleStateImageBehavior = False
        Me.livSerivces.View = System.Windows.Forms.View.Details
        '
        'CHDisplayName
        '
        Me.CHDisplayName.Width = 150
        '
        'lblContainService
        '
        Me.lblContainService.AutoSize = True
        Me.lblContainService.BackColor = System.Drawing.Color.Transparent
        Me.lblContainService.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(134, Byte))
        Me.lblContainService.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblContainService.Location = New System.Drawing.Point(5, 341)
        Me.lblContainService.Name = "lblContainService"
        Me.lblContainService.Size = New System.Drawing.Size(97, 13)
        Me.lblContainService.TabIndex = 22
        Me.lblContainService.Text = "Startup Service list"
        '
        'lblDescription
        '
        Me.lblDescription.BackColor = System.Drawing.Color.Transparent
        Me.lblDescription.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDescription.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(134, Byte))
        Me.lblDescription.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDescription.Location = New System.Drawing.Point(3, 49)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(184, 276)
        Me.lblDescription.TabIndex = 19
        '
        'picProcess
        '
        Me.picProcess.BackColor = System.Drawing.Color.Transparent
        Me.picProcess.Location = New System.Drawing.Point(80, 8)
        Me.picProcess.Name = "picProcess"
        Me.picProcess.Size = New System.Drawing.Size(32, 32)
        Me.picProcess.TabIndex = 18
        Me.picProcess.TabStop = False
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 20000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.ReshowDelay = 100
        Me.ToolTip1.ShowAlways = True
        '
        'UserControl1
        '
        Me.Controls.Add(Me.PanelEx1)
        Me.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.Name = "UserControl1"
        Me.Size = New System.Drawing.Size(191, 550)
        Me.PanelEx1.ResumeLayout(False)
        Me.PanelEx1.PerformLayout()
        CType(Me.picProcess, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
