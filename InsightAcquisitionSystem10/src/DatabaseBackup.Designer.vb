<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DatabaseBackup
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DatabaseBackup))
        Me.cmdSelectPath = New System.Windows.Forms.Button()
        Me.cmdBackupDB = New System.Windows.Forms.Button()
        Me.lblDbName = New System.Windows.Forms.Label()
        Me.txtPath = New System.Windows.Forms.TextBox()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'cmdSelectPath
        '
        Me.cmdSelectPath.AutoSize = True
        Me.cmdSelectPath.BackColor = System.Drawing.Color.Transparent
        Me.cmdSelectPath.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSelectPath.FlatAppearance.BorderSize = 0
        Me.cmdSelectPath.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSelectPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSelectPath.ForeColor = System.Drawing.Color.Navy
        Me.cmdSelectPath.Image = CType(resources.GetObject("cmdSelectPath.Image"), System.Drawing.Image)
        Me.cmdSelectPath.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdSelectPath.Location = New System.Drawing.Point(217, 188)
        Me.cmdSelectPath.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdSelectPath.Name = "cmdSelectPath"
        Me.cmdSelectPath.Size = New System.Drawing.Size(129, 91)
        Me.cmdSelectPath.TabIndex = 1
        Me.cmdSelectPath.Text = "Select Path"
        Me.cmdSelectPath.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdSelectPath.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolTip1.SetToolTip(Me.cmdSelectPath, "SELECT PATH")
        Me.cmdSelectPath.UseVisualStyleBackColor = False
        '
        'cmdBackupDB
        '
        Me.cmdBackupDB.AutoSize = True
        Me.cmdBackupDB.BackColor = System.Drawing.Color.Transparent
        Me.cmdBackupDB.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdBackupDB.FlatAppearance.BorderSize = 0
        Me.cmdBackupDB.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBackupDB.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBackupDB.ForeColor = System.Drawing.Color.Navy
        Me.cmdBackupDB.Image = CType(resources.GetObject("cmdBackupDB.Image"), System.Drawing.Image)
        Me.cmdBackupDB.Location = New System.Drawing.Point(351, 188)
        Me.cmdBackupDB.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdBackupDB.Name = "cmdBackupDB"
        Me.cmdBackupDB.Size = New System.Drawing.Size(143, 91)
        Me.cmdBackupDB.TabIndex = 2
        Me.cmdBackupDB.Text = "Backup Data"
        Me.cmdBackupDB.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolTip1.SetToolTip(Me.cmdBackupDB, "BACKUP DATA")
        Me.cmdBackupDB.UseVisualStyleBackColor = False
        '
        'lblDbName
        '
        Me.lblDbName.BackColor = System.Drawing.Color.Transparent
        Me.lblDbName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDbName.ForeColor = System.Drawing.Color.Navy
        Me.lblDbName.Location = New System.Drawing.Point(159, 79)
        Me.lblDbName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDbName.Name = "lblDbName"
        Me.lblDbName.Size = New System.Drawing.Size(476, 33)
        Me.lblDbName.TabIndex = 10
        Me.lblDbName.Text = "DATABASE PATH"
        Me.lblDbName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtPath
        '
        Me.txtPath.BackColor = System.Drawing.Color.White
        Me.txtPath.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPath.Location = New System.Drawing.Point(181, 112)
        Me.txtPath.Margin = New System.Windows.Forms.Padding(4)
        Me.txtPath.Multiline = True
        Me.txtPath.Name = "txtPath"
        Me.txtPath.ReadOnly = True
        Me.txtPath.Size = New System.Drawing.Size(459, 60)
        Me.txtPath.TabIndex = 0
        '
        'cmdClose
        '
        Me.cmdClose.AutoSize = True
        Me.cmdClose.BackColor = System.Drawing.Color.Transparent
        Me.cmdClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdClose.FlatAppearance.BorderSize = 0
        Me.cmdClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClose.ForeColor = System.Drawing.Color.Navy
        Me.cmdClose.Image = CType(resources.GetObject("cmdClose.Image"), System.Drawing.Image)
        Me.cmdClose.Location = New System.Drawing.Point(497, 188)
        Me.cmdClose.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(143, 91)
        Me.cmdClose.TabIndex = 3
        Me.cmdClose.Text = "Close"
        Me.cmdClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolTip1.SetToolTip(Me.cmdClose, "CLOSE CURRENT FORM")
        Me.cmdClose.UseVisualStyleBackColor = False
        '
        'ProgressBar1
        '
        Me.ProgressBar1.BackColor = System.Drawing.Color.Azure
        Me.ProgressBar1.Location = New System.Drawing.Point(176, 308)
        Me.ProgressBar1.Margin = New System.Windows.Forms.Padding(4)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(467, 20)
        Me.ProgressBar1.TabIndex = 13
        Me.ProgressBar1.Visible = False
        '
        'DatabaseBackup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(651, 347)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.txtPath)
        Me.Controls.Add(Me.lblDbName)
        Me.Controls.Add(Me.cmdSelectPath)
        Me.Controls.Add(Me.cmdBackupDB)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DatabaseBackup"
        Me.Padding = New System.Windows.Forms.Padding(12, 11, 12, 11)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DATABASE BACKUP"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdSelectPath As System.Windows.Forms.Button
    Friend WithEvents cmdBackupDB As System.Windows.Forms.Button
    Friend WithEvents lblDbName As System.Windows.Forms.Label
    Friend WithEvents txtPath As System.Windows.Forms.TextBox
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

End Class
