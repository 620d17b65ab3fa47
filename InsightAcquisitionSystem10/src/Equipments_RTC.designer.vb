<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Equipments_RTC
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Equipments_RTC))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.grpMain = New System.Windows.Forms.GroupBox()
        Me.chkEquipmentName = New System.Windows.Forms.CheckedListBox()
        Me.lblTime = New System.Windows.Forms.Label()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.cmdSyncRTC = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.tmrWriteStatus = New System.Windows.Forms.Timer(Me.components)
        Me.grpMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpMain
        '
        Me.grpMain.Controls.Add(Me.chkEquipmentName)
        Me.grpMain.Controls.Add(Me.lblTime)
        Me.grpMain.Controls.Add(Me.cmdClose)
        Me.grpMain.Controls.Add(Me.cmdSyncRTC)
        Me.grpMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpMain.Location = New System.Drawing.Point(16, 15)
        Me.grpMain.Margin = New System.Windows.Forms.Padding(4)
        Me.grpMain.Name = "grpMain"
        Me.grpMain.Padding = New System.Windows.Forms.Padding(4)
        Me.grpMain.Size = New System.Drawing.Size(510, 600)
        Me.grpMain.TabIndex = 119
        Me.grpMain.TabStop = False
        Me.grpMain.Text = "Equipments"
        '
        'chkEquipmentName
        '
        Me.chkEquipmentName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.chkEquipmentName.FormattingEnabled = True
        Me.chkEquipmentName.Location = New System.Drawing.Point(12, 43)
        Me.chkEquipmentName.Margin = New System.Windows.Forms.Padding(4)
        Me.chkEquipmentName.Name = "chkEquipmentName"
        Me.chkEquipmentName.Size = New System.Drawing.Size(464, 424)
        Me.chkEquipmentName.TabIndex = 105
        '
        'lblTime
        '
        Me.lblTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTime.Location = New System.Drawing.Point(8, 476)
        Me.lblTime.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.Size = New System.Drawing.Size(482, 20)
        Me.lblTime.TabIndex = 104
        Me.lblTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdClose
        '
        Me.cmdClose.BackColor = System.Drawing.Color.Transparent
        Me.cmdClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdClose.FlatAppearance.BorderSize = 0
        Me.cmdClose.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Silver
        Me.cmdClose.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.cmdClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClose.ForeColor = System.Drawing.Color.Black
        Me.cmdClose.Image = CType(resources.GetObject("cmdClose.Image"), System.Drawing.Image)
        Me.cmdClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdClose.Location = New System.Drawing.Point(262, 527)
        Me.cmdClose.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(110, 47)
        Me.cmdClose.TabIndex = 8
        Me.cmdClose.Text = "&Close"
        Me.cmdClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdClose, "CLOSE CURRENT FORM")
        Me.cmdClose.UseVisualStyleBackColor = False
        '
        'cmdSyncRTC
        '
        Me.cmdSyncRTC.BackColor = System.Drawing.Color.Transparent
        Me.cmdSyncRTC.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSyncRTC.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.cmdSyncRTC.FlatAppearance.BorderSize = 0
        Me.cmdSyncRTC.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Silver
        Me.cmdSyncRTC.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.cmdSyncRTC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSyncRTC.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSyncRTC.Image = CType(resources.GetObject("cmdSyncRTC.Image"), System.Drawing.Image)
        Me.cmdSyncRTC.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSyncRTC.Location = New System.Drawing.Point(108, 526)
        Me.cmdSyncRTC.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdSyncRTC.Name = "cmdSyncRTC"
        Me.cmdSyncRTC.Size = New System.Drawing.Size(146, 48)
        Me.cmdSyncRTC.TabIndex = 7
        Me.cmdSyncRTC.Text = "&Sync RTC"
        Me.cmdSyncRTC.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdSyncRTC, "SYNC RTC")
        Me.cmdSyncRTC.UseVisualStyleBackColor = False
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1000
        '
        'tmrWriteStatus
        '
        Me.tmrWriteStatus.Interval = 15000
        '
        'Equipments_RTC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(548, 630)
        Me.Controls.Add(Me.grpMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Equipments_RTC"
        Me.Padding = New System.Windows.Forms.Padding(12, 11, 12, 11)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "EQUIPMENT RTC UPDATION"
        Me.grpMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents grpMain As System.Windows.Forms.GroupBox
    Friend WithEvents cmdSyncRTC As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents lblTime As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents chkEquipmentName As System.Windows.Forms.CheckedListBox
    Friend WithEvents tmrWriteStatus As System.Windows.Forms.Timer
End Class
