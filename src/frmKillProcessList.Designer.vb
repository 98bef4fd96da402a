<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKillProcessList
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
        Me.livKillProcessList = New System.Windows.Forms.ListView
        Me.CHProcessName = New System.Windows.Forms.ColumnHeader
        Me.CHPID = New System.Windows.Forms.ColumnHeader
        Me.btnDelete = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'livKillProcessList
        '
        Me.livKillProcessList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.CHProcessName, Me.CHPID})
        Me.livKillProcessList.Location = New System.Drawing.Point(15, 11)
        Me.livKillProcessList.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.livKillProcessList.MultiSelect = False
        Me.livKillProcessList.Name = "livKillProcessList"
        Me.livKillProcessList.Size = New System.Drawing.Size(243, 306)
        Me.livKillProcessList.TabIndex = 0
        Me.livKillProcessList.UseCompatibleStateImageBehavior = False
        Me.livKillProcessList.View = System.Windows.Forms.View.Details
        '
        'CHProcessName
        '
        Me.CHProcessName.Text = "Process Name"
        Me.CHProcessName.Width = 120
        '
        'CHPID
        '
        Me.CHPID.Text = "PID"
        Me.CHPID.Width = 87
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(70, 325)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(91, 25)
        Me.btnDelete.TabIndex = 1
        Me.btnDelete.Text = "Remove"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(167, 325)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(91, 25)
        Me.btnClose.TabIndex = 2
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'frmKillProcessList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(273, 358)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.livKillProcessList)
        Me.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(134, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.Name = "frmKillProcessList"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Kill Process List"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents livKillProcessList As System.Windows.Forms.ListView
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents CHProcessName As System.Windows.Forms.ColumnHeader
    Friend WithEvents CHPID As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
