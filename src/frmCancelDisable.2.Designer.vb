<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCancelDisable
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.livImageFile = New System.Windows.Forms.ListView()
        Me.CHImageFileName = New System.Windows.Forms.ColumnHeader()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.CHFilePath = New System.Windows.Forms.ColumnHeader()
        Me.btnGoToFolder = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'livImageFile
        '
        Me.livImageFile.CheckBoxes = True
        Me.livImageFile.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.CHImageFileName, Me.CHFilePath})
        Me.livImageFile.FullRowSelect = True
        Me.livImageFile.Location = New System.Drawing.Point(12, 7)
        Me.livImageFile.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.livImageFile.MultiSelect = False
        Me.livImageFile.Name = "livImageFile"
        Me.livImageFile.Size = New System.Drawing.Size(418, 241)
        Me.livImageFile.TabIndex = 53
        Me.livImageFile.UseCompatibleStateImageBehavior = False
        Me.livImageFile.View = System.Windows.Forms.View.Details
        '
        'CHImageFileName
        '
        Me.CHImageFileName.Text = "被抑制的进程名（文件名）"
        Me.CHImageFileName.Width = 161
        '
        'btnOK
        '
        Me.btnOK.Enabled = False
        Me.btnOK.Location = New System.Drawing.Point(253, 255)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(82, 24)
        Me.btnOK.TabIndex = 54
        Me.btnOK.Text = "取消抑制"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(342, 255)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(82, 24)
        Me.btnCancel.TabIndex = 55
        Me.btnCancel.Text = "退出"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'CHFilePath
        '
        Me.CHFilePath.Text = "文件路径"
        Me.CHFilePath.Width = 226
        '
        'btnGoToFolder
        '
        Me.btnGoToFolder.Enabled = False
        Me.btnGoToFolder.Location = New System.Drawing.Point(164, 255)
        Me.btnGoToFolder.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnGoToFolder.Name = "btnGoToFolder"
        Me.btnGoToFolder.Size = New System.Drawing.Size(82, 24)
        Me.btnGoToFolder.TabIndex = 57
        Me.btnGoToFolder.Text = "转到文件夹"
        Me.btnGoToFolder.UseVisualStyleBackColor = True
        '
        'frmCancelDisable
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(442, 287)
        Me.Controls.Add(Me.btnGoToFolder)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.livImageFile)
        Me.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(134, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCancelDisable"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "取消进程抑制"
        Me.ResumeLayout(False)

    End Sub
End Class
