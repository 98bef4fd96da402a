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
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.livImageFile = New System.Windows.Forms.ListView
        Me.CHImageFileName = New System.Windows.Forms.ColumnHeader
        Me.btnOK = New System.Windows.Forms.Button
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.btnCancel = New System.Windows.Forms.Button
        Me.CHFilePath = New System.Windows.Forms.ColumnHeader
        Me.btnGoToFolder = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'livImageFile
        '
        Me.livImageFile.CheckBoxes = True
        Me.livImageFile.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.CHImageFileName, Me.CHFilePath})
        Me.livImageFile.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(134, Byte))
        Me.livImageFile.FullRowSelect = True
        Me.livImageFile.Location = New System.Drawing.Point(10, 7)
        Me.livImageFile.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.livImageFile.MultiSelect = False
        Me.livImageFile.Name = "livImageFile"
        Me.livImageFile.Size = New System.Drawing.Size(443, 254)
        Me.livImageFile.TabIndex = 53
        Me.livImageFile.UseCompatibleStateImageBehavior = False
        Me.livImageFile.View = System.Windows.Forms.View.Details
        '
        'CHImageFileName
        '
        Me.CHImageFileName.Text = "Process Name (File Name)"
        Me.CHImageFileName.Width = 151
        '
        'btnOK
        '
        Me.btnOK.Enabled = False
        Me.btnOK.Location = New System.Drawing.Point(217, 270)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(116, 24)
        Me.btnOK.TabIndex = 54
        Me.btnOK.Text = "Cancel Preventing"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(336, 270)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(116, 24)
        Me.btnCancel.TabIndex = 55
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'CHFilePath
        '
        Me.CHFilePath.Text = "File Path"
        Me.CHFilePath.Width = 251
        '
        'btnGoToFolder
        '
        Me.btnGoToFolder.Enabled = False
        Me.btnGoToFolder.Location = New System.Drawing.Point(98, 270)
        Me.btnGoToFolder.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnGoToFolder.Name = "btnGoToFolder"
        Me.btnGoToFolder.Size = New System.Drawing.Size(116, 24)
        Me.btnGoToFolder.TabIndex = 58
        Me.btnGoToFolder.Text = "Go to Folder"
        Me.btnGoToFolder.UseVisualStyleBackColor = True
        '
        'frmCancelDisable
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(465, 307)
        Me.Controls.Add(Me.btnGoToFolder)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.livImageFile)
        Me.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(134, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCancelDisable"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "The processes that prevented from running"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents livImageFile As System.Windows.Forms.ListView
    Friend WithEvents CHImageFileName As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents CHFilePath As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnGoToFolder As System.Windows.Forms.Button
End Class
