<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserMaster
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UserMaster))
        Me.pnlSQL = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.grpUserStatus = New System.Windows.Forms.GroupBox()
        Me.optBlock = New System.Windows.Forms.RadioButton()
        Me.optActive = New System.Windows.Forms.RadioButton()
        Me.optNotActive = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtPwdFrequency = New System.Windows.Forms.TextBox()
        Me.txtRecordId = New System.Windows.Forms.TextBox()
        Me.txtUserPassword = New System.Windows.Forms.TextBox()
        Me.cmbUserGroupId = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtUserName = New System.Windows.Forms.TextBox()
        Me.txtLoginName = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cmdTagPriority = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblFormName = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.pnlSQL.SuspendLayout()
        Me.grpUserStatus.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlSQL
        '
        Me.pnlSQL.Controls.Add(Me.Button1)
        Me.pnlSQL.Controls.Add(Me.grpUserStatus)
        Me.pnlSQL.Controls.Add(Me.Label1)
        Me.pnlSQL.Controls.Add(Me.Label9)
        Me.pnlSQL.Controls.Add(Me.txtPwdFrequency)
        Me.pnlSQL.Controls.Add(Me.txtRecordId)
        Me.pnlSQL.Controls.Add(Me.txtUserPassword)
        Me.pnlSQL.Controls.Add(Me.cmbUserGroupId)
        Me.pnlSQL.Controls.Add(Me.Label19)
        Me.pnlSQL.Controls.Add(Me.txtUserName)
        Me.pnlSQL.Controls.Add(Me.txtLoginName)
        Me.pnlSQL.Controls.Add(Me.Label4)
        Me.pnlSQL.Controls.Add(Me.Label10)
        Me.pnlSQL.Controls.Add(Me.cmdTagPriority)
        Me.pnlSQL.Controls.Add(Me.Label2)
        Me.pnlSQL.Controls.Add(Me.Label3)
        Me.pnlSQL.Location = New System.Drawing.Point(12, 73)
        Me.pnlSQL.Name = "pnlSQL"
        Me.pnlSQL.Size = New System.Drawing.Size(1004, 230)
        Me.pnlSQL.TabIndex = 1
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.Transparent
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button1.FlatAppearance.BorderSize = 0
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.Black
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(311, 87)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(29, 21)
        Me.Button1.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.Button1, "Your password must be have at least" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Minimum length  8 Charctor" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Combination of Uppercase ,Lowercase,Numbers &" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Special Charctor")
        Me.Button1.UseVisualStyleBackColor = False
        '
        'grpUserStatus
        '
        Me.grpUserStatus.Controls.Add(Me.optBlock)
        Me.grpUserStatus.Controls.Add(Me.optActive)
        Me.grpUserStatus.Controls.Add(Me.optNotActive)
        Me.grpUserStatus.Location = New System.Drawing.Point(130, 177)
        Me.grpUserStatus.Name = "grpUserStatus"
        Me.grpUserStatus.Size = New System.Drawing.Size(258, 39)
        Me.grpUserStatus.TabIndex = 7
        Me.grpUserStatus.TabStop = False
        '
        'optBlock
        '
        Me.optBlock.AutoSize = True
        Me.optBlock.Cursor = System.Windows.Forms.Cursors.Hand
        Me.optBlock.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optBlock.Location = New System.Drawing.Point(163, 13)
        Me.optBlock.Name = "optBlock"
        Me.optBlock.Size = New System.Drawing.Size(76, 20)
        Me.optBlock.TabIndex = 2
        Me.optBlock.Text = "Blocked"
        Me.optBlock.UseVisualStyleBackColor = True
        '
        'optActive
        '
        Me.optActive.AutoSize = True
        Me.optActive.Checked = True
        Me.optActive.Cursor = System.Windows.Forms.Cursors.Hand
        Me.optActive.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optActive.Location = New System.Drawing.Point(6, 13)
        Me.optActive.Name = "optActive"
        Me.optActive.Size = New System.Drawing.Size(63, 20)
        Me.optActive.TabIndex = 0
        Me.optActive.TabStop = True
        Me.optActive.Text = "Active"
        Me.optActive.UseVisualStyleBackColor = True
        '
        'optNotActive
        '
        Me.optNotActive.AutoSize = True
        Me.optNotActive.Cursor = System.Windows.Forms.Cursors.Hand
        Me.optNotActive.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optNotActive.Location = New System.Drawing.Point(72, 13)
        Me.optNotActive.Name = "optNotActive"
        Me.optNotActive.Size = New System.Drawing.Size(87, 20)
        Me.optNotActive.TabIndex = 1
        Me.optNotActive.Text = "Not Active"
        Me.optNotActive.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 154)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(104, 16)
        Me.Label1.TabIndex = 92
        Me.Label1.Text = "Password Freq*"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(198, 158)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(158, 16)
        Me.Label9.TabIndex = 88
        Me.Label9.Text = "Months ( Min 1 to Max 99 )"
        '
        'txtPwdFrequency
        '
        Me.txtPwdFrequency.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPwdFrequency.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPwdFrequency.Location = New System.Drawing.Point(130, 154)
        Me.txtPwdFrequency.MaxLength = 2
        Me.txtPwdFrequency.Name = "txtPwdFrequency"
        Me.txtPwdFrequency.Size = New System.Drawing.Size(55, 22)
        Me.txtPwdFrequency.TabIndex = 6
        '
        'txtRecordId
        '
        Me.txtRecordId.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtRecordId.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRecordId.Location = New System.Drawing.Point(469, 47)
        Me.txtRecordId.Name = "txtRecordId"
        Me.txtRecordId.Size = New System.Drawing.Size(71, 22)
        Me.txtRecordId.TabIndex = 84
        Me.txtRecordId.Visible = False
        '
        'txtUserPassword
        '
        Me.txtUserPassword.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtUserPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUserPassword.Location = New System.Drawing.Point(130, 86)
        Me.txtUserPassword.MaxLength = 15
        Me.txtUserPassword.Name = "txtUserPassword"
        Me.txtUserPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtUserPassword.Size = New System.Drawing.Size(167, 22)
        Me.txtUserPassword.TabIndex = 2
        '
        'cmbUserGroupId
        '
        Me.cmbUserGroupId.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbUserGroupId.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUserGroupId.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbUserGroupId.FormattingEnabled = True
        Me.cmbUserGroupId.Location = New System.Drawing.Point(130, 120)
        Me.cmbUserGroupId.Name = "cmbUserGroupId"
        Me.cmbUserGroupId.Size = New System.Drawing.Size(167, 24)
        Me.cmbUserGroupId.TabIndex = 4
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(38, 120)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(82, 16)
        Me.Label19.TabIndex = 74
        Me.Label19.Text = "User Group*"
        '
        'txtUserName
        '
        Me.txtUserName.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtUserName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUserName.Location = New System.Drawing.Point(130, 18)
        Me.txtUserName.MaxLength = 100
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(460, 22)
        Me.txtUserName.TabIndex = 0
        '
        'txtLoginName
        '
        Me.txtLoginName.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtLoginName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLoginName.Location = New System.Drawing.Point(130, 52)
        Me.txtLoginName.MaxLength = 15
        Me.txtLoginName.Name = "txtLoginName"
        Me.txtLoginName.Size = New System.Drawing.Size(167, 22)
        Me.txtLoginName.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(47, 86)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(73, 16)
        Me.Label4.TabIndex = 51
        Me.Label4.Text = "Password*"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(73, 188)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(45, 16)
        Me.Label10.TabIndex = 63
        Me.Label10.Text = "Status"
        '
        'cmdTagPriority
        '
        Me.cmdTagPriority.BackColor = System.Drawing.Color.Transparent
        Me.cmdTagPriority.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdTagPriority.FlatAppearance.BorderSize = 0
        Me.cmdTagPriority.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdTagPriority.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTagPriority.ForeColor = System.Drawing.Color.Black
        Me.cmdTagPriority.Image = CType(resources.GetObject("cmdTagPriority.Image"), System.Drawing.Image)
        Me.cmdTagPriority.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdTagPriority.Location = New System.Drawing.Point(311, 122)
        Me.cmdTagPriority.Name = "cmdTagPriority"
        Me.cmdTagPriority.Size = New System.Drawing.Size(29, 21)
        Me.cmdTagPriority.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.cmdTagPriority, "ADMIN USER TYPE WILL HAVE COMPLETE ACCESS TO APPLICATION" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "OPERATOR WILL NOT HAVE ACCESS TO CONFIGURATION AND ADMIN UTILITY")
        Me.cmdTagPriority.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(34, 52)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(86, 16)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Login Name*"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(38, 18)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(82, 16)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "User Name*"
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        '
        'lblFormName
        '
        Me.lblFormName.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFormName.Location = New System.Drawing.Point(17, 4)
        Me.lblFormName.Name = "lblFormName"
        Me.lblFormName.Size = New System.Drawing.Size(292, 57)
        Me.lblFormName.TabIndex = 0
        Me.lblFormName.Text = "Tag Path*"
        Me.lblFormName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.Black
        Me.Label21.Location = New System.Drawing.Point(12, 67)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(1002, 2)
        Me.Label21.TabIndex = 1
        Me.Label21.Text = "Label21"
        '
        'UserMaster
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1023, 316)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.lblFormName)
        Me.Controls.Add(Me.pnlSQL)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "UserMaster"
        Me.Text = "APPLICATION USERS"
        Me.pnlSQL.ResumeLayout(False)
        Me.pnlSQL.PerformLayout()
        Me.grpUserStatus.ResumeLayout(False)
        Me.grpUserStatus.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlSQL As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtUserName As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtLoginName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdTagPriority As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents optNotActive As System.Windows.Forms.RadioButton
    Friend WithEvents optActive As System.Windows.Forms.RadioButton
    Friend WithEvents cmbUserGroupId As System.Windows.Forms.ComboBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents lblFormName As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtUserPassword As System.Windows.Forms.TextBox
    Friend WithEvents txtRecordId As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtPwdFrequency As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents optBlock As System.Windows.Forms.RadioButton
    Friend WithEvents grpUserStatus As System.Windows.Forms.GroupBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
