<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBlackList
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
        Me.lvwBlackList = New System.Windows.Forms.ListView()
        Me.CHImageFileName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHFilePath = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btnXGoToFolder = New DevComponents.DotNetBar.ButtonX()
        Me.btnXRemove = New DevComponents.DotNetBar.ButtonX()
        Me.btnXCancel = New DevComponents.DotNetBar.ButtonX()
        Me.SuspendLayout()
        '
        'lvwBlackList
        '
        Me.lvwBlackList.CheckBoxes = True
        Me.lvwBlackList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.CHImageFileName, Me.CHFilePath})
        Me.lvwBlackList.Dock = System.Windows.Forms.DockStyle.Top
        Me.lvwBlackList.FullRowSelect = True
        Me.lvwBlackList.Location = New System.Drawing.Point(0, 0)
        Me.lvwBlackList.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.lvwBlackList.MultiSelect = False
        Me.lvwBlackList.Name = "lvwBlackList"
        Me.lvwBlackList.Size = New System.Drawing.Size(481, 272)
        Me.lvwBlackList.TabIndex = 53
        Me.lvwBlackList.UseCompatibleStateImageBehavior = False
        Me.lvwBlackList.View = System.Windows.Forms.View.Details
        '
        'CHImageFileName
        '
        Me.CHImageFileName.Text = "Технологии"
        Me.CHImageFileName.Width = 143
        '
        'CHFilePath
        '
        Me.CHFilePath.Text = "Путь к каталогам с Instance.ini"
        Me.CHFilePath.Width = 280
        '
        'btnXGoToFolder
        '
        Me.btnXGoToFolder.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXGoToFolder.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnXGoToFolder.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnXGoToFolder.Enabled = False
        Me.btnXGoToFolder.Location = New System.Drawing.Point(205, 278)
        Me.btnXGoToFolder.Name = "btnXGoToFolder"
        Me.btnXGoToFolder.Size = New System.Drawing.Size(86, 29)
        Me.btnXGoToFolder.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.btnXGoToFolder.TabIndex = 59
        Me.btnXGoToFolder.Text = "К каталогу"
        '
        'btnXRemove
        '
        Me.btnXRemove.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXRemove.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnXRemove.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnXRemove.Enabled = False
        Me.btnXRemove.Location = New System.Drawing.Point(297, 278)
        Me.btnXRemove.Name = "btnXRemove"
        Me.btnXRemove.Size = New System.Drawing.Size(86, 29)
        Me.btnXRemove.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.btnXRemove.TabIndex = 60
        Me.btnXRemove.Text = "Удалить"
        '
        'btnXCancel
        '
        Me.btnXCancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXCancel.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnXCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnXCancel.Location = New System.Drawing.Point(389, 278)
        Me.btnXCancel.Name = "btnXCancel"
        Me.btnXCancel.Size = New System.Drawing.Size(86, 29)
        Me.btnXCancel.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.btnXCancel.TabIndex = 58
        Me.btnXCancel.Text = "Закрыть"
        '
        'frmBlackList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.btnXCancel
        Me.ClientSize = New System.Drawing.Size(481, 312)
        Me.Controls.Add(Me.btnXGoToFolder)
        Me.Controls.Add(Me.btnXRemove)
        Me.Controls.Add(Me.btnXCancel)
        Me.Controls.Add(Me.lvwBlackList)
        Me.Font = New System.Drawing.Font("Microsoft PhagsPa", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBlackList"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Черный спиок"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lvwBlackList As System.Windows.Forms.ListView
    Friend WithEvents CHImageFileName As System.Windows.Forms.ColumnHeader
    Friend WithEvents CHFilePath As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnXGoToFolder As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnXRemove As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnXCancel As DevComponents.DotNetBar.ButtonX
End Class
