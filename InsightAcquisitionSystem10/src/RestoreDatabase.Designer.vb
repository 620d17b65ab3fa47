<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RestoreDatabase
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RestoreDatabase))
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.txtPath = New System.Windows.Forms.TextBox()
        Me.cmdSelectPath = New System.Windows.Forms.Button()
        Me.cmdRestoreDB = New System.Windows.Forms.Button()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.lblDbName = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.rdoMaster = New System.Windows.Forms.RadioButton()
        Me.rdoConfig = New System.Windows.Forms.RadioButton()
        Me.rdoTransaction = New System.Windows.Forms.RadioButton()
        Me.pnlRestoreDBType = New System.Windows.Forms.Panel()
        Me.hdnDBType = New System.Windows.Forms.TextBox()
        Me.pnlRestoreDBType.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdClose
        '
        Me.cmdClose.AutoSize = True
        Me.cmdClose.BackColor = System.Drawing.Color.Transparent
        Me.cmdClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.FlatAppearance.BorderSize = 0
        Me.cmdClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClose.ForeColor = System.Drawing.Color.Navy
        Me.cmdClose.Image = CType(resources.GetObject("cmdClose.Image"), System.Drawing.Image)
        Me.cmdClose.Location = New System.Drawing.Point(373, 197)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(107, 74)
        Me.cmdClose.TabIndex = 3
        Me.cmdClose.Text = "Close"
        Me.cmdClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolTip1.SetToolTip(Me.cmdClose, "CLOSE CURRENT FORM")
        Me.cmdClose.UseVisualStyleBackColor = False
        '
        'txtPath
        '
        Me.txtPath.BackColor = System.Drawing.Color.White
        Me.txtPath.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPath.Location = New System.Drawing.Point(143, 138)
        Me.txtPath.Multiline = True
        Me.txtPath.Name = "txtPath"
        Me.txtPath.ReadOnly = True
        Me.txtPath.Size = New System.Drawing.Size(344, 45)
        Me.txtPath.TabIndex = 0
        Me.txtPath.TabStop = False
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
        Me.cmdSelectPath.Location = New System.Drawing.Point(157, 197)
        Me.cmdSelectPath.Name = "cmdSelectPath"
        Me.cmdSelectPath.Size = New System.Drawing.Size(97, 74)
        Me.cmdSelectPath.TabIndex = 1
        Me.cmdSelectPath.Text = "Select Path"
        Me.cmdSelectPath.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdSelectPath.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolTip1.SetToolTip(Me.cmdSelectPath, "SELECT PATH")
        Me.cmdSelectPath.UseVisualStyleBackColor = False
        '
        'cmdRestoreDB
        '
        Me.cmdRestoreDB.AutoSize = True
        Me.cmdRestoreDB.BackColor = System.Drawing.Color.Transparent
        Me.cmdRestoreDB.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdRestoreDB.FlatAppearance.BorderSize = 0
        Me.cmdRestoreDB.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRestoreDB.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRestoreDB.ForeColor = System.Drawing.Color.Navy
        Me.cmdRestoreDB.Image = CType(resources.GetObject("cmdRestoreDB.Image"), System.Drawing.Image)
        Me.cmdRestoreDB.Location = New System.Drawing.Point(260, 197)
        Me.cmdRestoreDB.Name = "cmdRestoreDB"
        Me.cmdRestoreDB.Size = New System.Drawing.Size(110, 74)
        Me.cmdRestoreDB.TabIndex = 2
        Me.cmdRestoreDB.Text = "Restore Data"
        Me.cmdRestoreDB.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolTip1.SetToolTip(Me.cmdRestoreDB, "RESTORE DATA")
        Me.cmdRestoreDB.UseVisualStyleBackColor = False
        '
        'ProgressBar1
        '
        Me.ProgressBar1.BackColor = System.Drawing.Color.Azure
        Me.ProgressBar1.Location = New System.Drawing.Point(132, 281)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(359, 16)
        Me.ProgressBar1.TabIndex = 20
        '
        'lblDbName
        '
        Me.lblDbName.BackColor = System.Drawing.Color.Transparent
        Me.lblDbName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDbName.ForeColor = System.Drawing.Color.Navy
        Me.lblDbName.Location = New System.Drawing.Point(137, 65)
        Me.lblDbName.Name = "lblDbName"
        Me.lblDbName.Size = New System.Drawing.Size(357, 27)
        Me.lblDbName.TabIndex = 21
        Me.lblDbName.Text = "RESTORE PATH"
        Me.lblDbName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'rdoMaster
        '
        Me.rdoMaster.AutoSize = True
        Me.rdoMaster.BackColor = System.Drawing.Color.Transparent
        Me.rdoMaster.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdoMaster.ForeColor = System.Drawing.Color.Navy
        Me.rdoMaster.Location = New System.Drawing.Point(186, 9)
        Me.rdoMaster.Name = "rdoMaster"
        Me.rdoMaster.Size = New System.Drawing.Size(139, 19)
        Me.rdoMaster.TabIndex = 27
        Me.rdoMaster.Text = "Master Configuration"
        Me.ToolTip1.SetToolTip(Me.rdoMaster, "MASTER CONFIG DB")
        Me.rdoMaster.UseVisualStyleBackColor = False
        Me.rdoMaster.Visible = False
        '
        'rdoConfig
        '
        Me.rdoConfig.AutoSize = True
        Me.rdoConfig.BackColor = System.Drawing.Color.Transparent
        Me.rdoConfig.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdoConfig.ForeColor = System.Drawing.Color.Navy
        Me.rdoConfig.Location = New System.Drawing.Point(113, 9)
        Me.rdoConfig.Name = "rdoConfig"
        Me.rdoConfig.Size = New System.Drawing.Size(60, 19)
        Me.rdoConfig.TabIndex = 26
        Me.rdoConfig.Text = "Config"
        Me.ToolTip1.SetToolTip(Me.rdoConfig, "CONFIG DB")
        Me.rdoConfig.UseVisualStyleBackColor = False
        '
        'rdoTransaction
        '
        Me.rdoTransaction.AutoSize = True
        Me.rdoTransaction.BackColor = System.Drawing.Color.Transparent
        Me.rdoTransaction.Checked = True
        Me.rdoTransaction.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdoTransaction.ForeColor = System.Drawing.Color.Navy
        Me.rdoTransaction.Location = New System.Drawing.Point(15, 9)
        Me.rdoTransaction.Name = "rdoTransaction"
        Me.rdoTransaction.Size = New System.Drawing.Size(89, 19)
        Me.rdoTransaction.TabIndex = 25
        Me.rdoTransaction.TabStop = True
        Me.rdoTransaction.Text = "Transaction"
        Me.ToolTip1.SetToolTip(Me.rdoTransaction, "TRANSACTION DB")
        Me.rdoTransaction.UseVisualStyleBackColor = False
        '
        'pnlRestoreDBType
        '
        Me.pnlRestoreDBType.BackColor = System.Drawing.Color.Transparent
        Me.pnlRestoreDBType.Controls.Add(Me.rdoMaster)
        Me.pnlRestoreDBType.Controls.Add(Me.rdoConfig)
        Me.pnlRestoreDBType.Controls.Add(Me.rdoTransaction)
        Me.pnlRestoreDBType.Location = New System.Drawing.Point(143, 95)
        Me.pnlRestoreDBType.Name = "pnlRestoreDBType"
        Me.pnlRestoreDBType.Size = New System.Drawing.Size(344, 37)
        Me.pnlRestoreDBType.TabIndex = 25
        Me.pnlRestoreDBType.Visible = False
        '
        'hdnDBType
        '
        Me.hdnDBType.Location = New System.Drawing.Point(512, 55)
        Me.hdnDBType.Name = "hdnDBType"
        Me.hdnDBType.Size = New System.Drawing.Size(55, 20)
        Me.hdnDBType.TabIndex = 172
        Me.hdnDBType.Text = "C"
        Me.hdnDBType.Visible = False
        '
        'RestoreDatabase
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(500, 312)
        Me.Controls.Add(Me.hdnDBType)
        Me.Controls.Add(Me.pnlRestoreDBType)
        Me.Controls.Add(Me.lblDbName)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.txtPath)
        Me.Controls.Add(Me.cmdSelectPath)
        Me.Controls.Add(Me.cmdRestoreDB)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "RestoreDatabase"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "RESTORE DATABASE"
        Me.pnlRestoreDBType.ResumeLayout(False)
        Me.pnlRestoreDBType.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents txtPath As System.Windows.Forms.TextBox
    Friend WithEvents cmdSelectPath As System.Windows.Forms.Button
    Friend WithEvents cmdRestoreDB As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lblDbName As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents pnlRestoreDBType As System.Windows.Forms.Panel
    Friend WithEvents rdoMaster As System.Windows.Forms.RadioButton
    Friend WithEvents rdoConfig As System.Windows.Forms.RadioButton
    Friend WithEvents rdoTransaction As System.Windows.Forms.RadioButton
    Friend WithEvents hdnDBType As System.Windows.Forms.TextBox
End Class
