<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TreeList1 = New DevExpress.XtraTreeList.TreeList()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.UserControl11 = New ProcessManager.UserControl1()
        Me.UserControl21 = New ProcessManager.UserControl2()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuRefresh = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPriority = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRealTime = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHigh = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAboveNormal = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNormal = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBelowNormal = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuIdle = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAddToKillList = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuKillList = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuKillListed = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBlackList = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCancelDisable = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TreeList1
        '
        Me.TreeList1.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {New DevExpress.XtraTreeList.Columns.TreeListColumn With {.FieldName = "Name", .Caption = "Name"}, New DevExpress.XtraTreeList.Columns.TreeListColumn With {.FieldName = "PID", .Caption = "PID"}, _
            New DevExpress.XtraTreeList.Columns.TreeListColumn With {.FieldName = "User", .Caption = "User"}, _
            New DevExpress.XtraTreeList.Columns.TreeListColumn With {.FieldName = "Priority", .Caption = "Priority"}, _
            New DevExpress.XtraTreeList.Columns.TreeListColumn With {.FieldName = "WorkingSet", .Caption = "Memory (KB)"}, _
            New DevExpress.XtraTreeList.Columns.TreeListColumn With {.FieldName = "Path", .Caption = "Path"}, _
            New DevExpress.XtraTreeList.Columns.TreeListColumn With {.FieldName = "CommandLine", .Caption = "Command Line"}, _
            New DevExpress.XtraTreeList.Columns.TreeListColumn With {.FieldName = "StartTime", .Caption = "Start Time"}, _
            New DevExpress.XtraTreeList.Columns.TreeListColumn With {.FieldName = "Company", .Caption = "Company"}, _
            New DevExpress.XtraTreeList.Columns.TreeListColumn With {.FieldName = "IsWin64", .Caption = "64-bit"}, _
            New DevExpress.XtraTreeList.Columns.TreeListColumn With {.FieldName = "Running", .Caption = "Running"}})
        Me.TreeList1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeList1.HideSelection = False
        Me.TreeList1.Location = New System.Drawing.Point(191, 24)
        Me.TreeList1.Name = "TreeList1"
        Me.TreeList1.SelectImageList = Me.ImageList1
        Me.TreeList1.Size = New System.Drawing.Size(618, 550)
        Me.TreeList1.TabIndex = 0
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        '
        'UserControl11
        '
        Me.UserControl11.Dock = System.Windows.Forms.DockStyle.Left
        Me.UserControl11.Location = New System.Drawing.Point(0, 24)
        Me.UserControl11.Name = "UserControl11"
        Me.UserControl11.Size = New System.Drawing.Size(191, 550)
        Me.UserControl11.TabIndex = 1
        '
        'UserControl21
        '
        Me.UserControl21.Dock = System.Windows.Forms.DockStyle.Right
        Me.UserControl21.Location = New System.Drawing.Point(809, 24)
        Me.UserControl21.Name = "UserControl21"
        Me.UserControl21.Size = New System.Drawing.Size(191, 550)
        Me.UserControl21.TabIndex = 2
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRefresh, Me.mnuPriority, Me.mnuAddToKillList, Me.mnuKillList, Me.mnuKillListed, Me.mnuBlackList, Me.mnuCancelDisable})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1000, 24)
        Me.MenuStrip1.TabIndex = 3
        '
        'mnuRefresh
        '
        Me.mnuRefresh.Name = "mnuRefresh"
        Me.mnuRefresh.Text = "Refresh"
        '
        'mnuPriority
        '
        Me.mnuPriority.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRealTime, Me.mnuHigh, Me.mnuAboveNormal, Me.mnuNormal, Me.mnuBelowNormal, Me.mnuIdle})
        Me.mnuPriority.Name = "mnuPriority"
        Me.mnuPriority.Text = "Priority"
        '
        'mnuRealTime
        '
        Me.mnuRealTime.Name = "mnuRealTime"
        Me.mnuRealTime.Text = "实时"
        '
        'mnuHigh
        '
        Me.mnuHigh.Name = "mnuHigh"
        Me.mnuHigh.Text = "高"
        '
        'mnuAboveNormal
        '
        Me.mnuAboveNormal.Name = "mnuAboveNormal"
        Me.mnuAboveNormal.Text = "较高"
        '
        'mnuNormal
        '
        Me.mnuNormal.Name = "mnuNormal"
        Me.mnuNormal.Text = "正常"
        '
        'mnuBelowNormal
        '
        Me.mnuBelowNormal.Name = "mnuBelowNormal"
        Me.mnuBelowNormal.Text = "低"
        '
        'mnuIdle
        '
        Me.mnuIdle.Name = "mnuIdle"
        Me.mnuIdle.Text = "空闲"
        '
        'mnuAddToKillList
        '
        Me.mnuAddToKillList.Name = "mnuAddToKillList"
        Me.mnuAddToKillList.Text = "Add to Kill List"
        '
        'mnuKillList
        '
        Me.mnuKillList.Name = "mnuKillList"
        Me.mnuKillList.Text = "Kill List..."
        '
        'mnuKillListed
        '
        Me.mnuKillListed.Name = "mnuKillListed"
        Me.mnuKillListed.Text = "Kill Listed Processes"
        '
        'mnuBlackList
        '
        Me.mnuBlackList.Name = "mnuBlackList"
        Me.mnuBlackList.Text = "Black List..."
        '
        'mnuCancelDisable
        '
        Me.mnuCancelDisable.Name = "mnuCancelDisable"
        Me.mnuCancelDisable.Text = "Prevented Processes..."
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 574)
        Me.Controls.Add(Me.TreeList1)
        Me.Controls.Add(Me.UserControl11)
        Me.Controls.Add(Me.UserControl21)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Process Manager"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TreeList1 As DevExpress.XtraTreeList.TreeList
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents UserControl11 As ProcessManager.UserControl1
    Friend WithEvents UserControl21 As ProcessManager.UserControl2
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuRefresh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPriority As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRealTime As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHigh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAboveNormal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNormal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuBelowNormal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuIdle As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAddToKillList As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuKillList As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuKillListed As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuBlackList As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCancelDisable As System.Windows.Forms.ToolStripMenuItem
End Class
