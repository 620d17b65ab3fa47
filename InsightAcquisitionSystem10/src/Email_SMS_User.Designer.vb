<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Email_SMS_User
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Email_SMS_User))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.grpSaveClose = New System.Windows.Forms.GroupBox()
        Me.hdnDatabaseAutoBackupTime = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.optEmailNo = New System.Windows.Forms.RadioButton()
        Me.optEmailYes = New System.Windows.Forms.RadioButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.optSMSNo = New System.Windows.Forms.RadioButton()
        Me.optSMSYes = New System.Windows.Forms.RadioButton()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.pnlEmail = New System.Windows.Forms.Panel()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtEmailAddress5 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtEmailAddress4 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtEmailAddress3 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtEmailAddress2 = New System.Windows.Forms.TextBox()
        Me.txtEmailAddress1 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlSMS = New System.Windows.Forms.Panel()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtMobileNo5 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtMobileNo4 = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtMobileNo3 = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtMobileNo2 = New System.Windows.Forms.TextBox()
        Me.txtMobileNo1 = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnlEmail.SuspendLayout()
        Me.pnlSMS.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdClose
        '
        Me.cmdClose.BackColor = System.Drawing.Color.Transparent
        Me.cmdClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdClose.FlatAppearance.BorderSize = 0
        Me.cmdClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClose.ForeColor = System.Drawing.Color.Black
        Me.cmdClose.Image = CType(resources.GetObject("cmdClose.Image"), System.Drawing.Image)
        Me.cmdClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdClose.Location = New System.Drawing.Point(468, 379)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(85, 40)
        Me.cmdClose.TabIndex = 63
        Me.cmdClose.Text = "&Close"
        Me.cmdClose.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdClose, "CLOSE CURRENT FORM")
        Me.cmdClose.UseVisualStyleBackColor = False
        '
        'cmdSave
        '
        Me.cmdSave.BackColor = System.Drawing.Color.Transparent
        Me.cmdSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSave.FlatAppearance.BorderSize = 0
        Me.cmdSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSave.ForeColor = System.Drawing.Color.Black
        Me.cmdSave.Image = CType(resources.GetObject("cmdSave.Image"), System.Drawing.Image)
        Me.cmdSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSave.Location = New System.Drawing.Point(386, 379)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(76, 40)
        Me.cmdSave.TabIndex = 0
        Me.cmdSave.Text = "&Save"
        Me.cmdSave.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdSave, "UPDATE RECORDS")
        Me.cmdSave.UseVisualStyleBackColor = False
        '
        'grpSaveClose
        '
        Me.grpSaveClose.BackColor = System.Drawing.Color.Transparent
        Me.grpSaveClose.Location = New System.Drawing.Point(228, 638)
        Me.grpSaveClose.Name = "grpSaveClose"
        Me.grpSaveClose.Size = New System.Drawing.Size(212, 52)
        Me.grpSaveClose.TabIndex = 134
        Me.grpSaveClose.TabStop = False
        '
        'hdnDatabaseAutoBackupTime
        '
        Me.hdnDatabaseAutoBackupTime.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.hdnDatabaseAutoBackupTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.hdnDatabaseAutoBackupTime.Location = New System.Drawing.Point(761, 308)
        Me.hdnDatabaseAutoBackupTime.MaxLength = 150
        Me.hdnDatabaseAutoBackupTime.Name = "hdnDatabaseAutoBackupTime"
        Me.hdnDatabaseAutoBackupTime.Size = New System.Drawing.Size(50, 22)
        Me.hdnDatabaseAutoBackupTime.TabIndex = 138
        Me.hdnDatabaseAutoBackupTime.Visible = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.optEmailNo)
        Me.Panel2.Controls.Add(Me.optEmailYes)
        Me.Panel2.Location = New System.Drawing.Point(115, 189)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(207, 40)
        Me.Panel2.TabIndex = 192
        '
        'optEmailNo
        '
        Me.optEmailNo.AutoSize = True
        Me.optEmailNo.Checked = True
        Me.optEmailNo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.optEmailNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optEmailNo.Location = New System.Drawing.Point(92, 11)
        Me.optEmailNo.Name = "optEmailNo"
        Me.optEmailNo.Size = New System.Drawing.Size(81, 20)
        Me.optEmailNo.TabIndex = 1
        Me.optEmailNo.TabStop = True
        Me.optEmailNo.Text = "Disabled"
        Me.optEmailNo.UseVisualStyleBackColor = True
        '
        'optEmailYes
        '
        Me.optEmailYes.AutoSize = True
        Me.optEmailYes.Cursor = System.Windows.Forms.Cursors.Hand
        Me.optEmailYes.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optEmailYes.Location = New System.Drawing.Point(9, 10)
        Me.optEmailYes.Name = "optEmailYes"
        Me.optEmailYes.Size = New System.Drawing.Size(77, 20)
        Me.optEmailYes.TabIndex = 0
        Me.optEmailYes.Text = "Enabled"
        Me.optEmailYes.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.optSMSNo)
        Me.Panel1.Controls.Add(Me.optSMSYes)
        Me.Panel1.Location = New System.Drawing.Point(115, 9)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(196, 40)
        Me.Panel1.TabIndex = 191
        '
        'optSMSNo
        '
        Me.optSMSNo.AutoSize = True
        Me.optSMSNo.Checked = True
        Me.optSMSNo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.optSMSNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSMSNo.Location = New System.Drawing.Point(82, 9)
        Me.optSMSNo.Name = "optSMSNo"
        Me.optSMSNo.Size = New System.Drawing.Size(81, 20)
        Me.optSMSNo.TabIndex = 1
        Me.optSMSNo.TabStop = True
        Me.optSMSNo.Text = "Disabled"
        Me.optSMSNo.UseVisualStyleBackColor = True
        '
        'optSMSYes
        '
        Me.optSMSYes.AutoSize = True
        Me.optSMSYes.Cursor = System.Windows.Forms.Cursors.Hand
        Me.optSMSYes.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSMSYes.Location = New System.Drawing.Point(8, 9)
        Me.optSMSYes.Name = "optSMSYes"
        Me.optSMSYes.Size = New System.Drawing.Size(77, 20)
        Me.optSMSYes.TabIndex = 0
        Me.optSMSYes.Text = "Enabled"
        Me.optSMSYes.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(26, 200)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(90, 16)
        Me.Label6.TabIndex = 194
        Me.Label6.Text = "Email System"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(22, 20)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(85, 16)
        Me.Label10.TabIndex = 193
        Me.Label10.Text = "SMS System"
        '
        'pnlEmail
        '
        Me.pnlEmail.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlEmail.Controls.Add(Me.Label14)
        Me.pnlEmail.Controls.Add(Me.Label5)
        Me.pnlEmail.Controls.Add(Me.txtEmailAddress5)
        Me.pnlEmail.Controls.Add(Me.Label4)
        Me.pnlEmail.Controls.Add(Me.txtEmailAddress4)
        Me.pnlEmail.Controls.Add(Me.Label3)
        Me.pnlEmail.Controls.Add(Me.txtEmailAddress3)
        Me.pnlEmail.Controls.Add(Me.Label2)
        Me.pnlEmail.Controls.Add(Me.txtEmailAddress2)
        Me.pnlEmail.Controls.Add(Me.txtEmailAddress1)
        Me.pnlEmail.Controls.Add(Me.Label1)
        Me.pnlEmail.Location = New System.Drawing.Point(24, 233)
        Me.pnlEmail.Margin = New System.Windows.Forms.Padding(2)
        Me.pnlEmail.Name = "pnlEmail"
        Me.pnlEmail.Size = New System.Drawing.Size(977, 132)
        Me.pnlEmail.TabIndex = 195
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(608, 89)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(215, 16)
        Me.Label14.TabIndex = 66
        Me.Label14.Text = "e.g. yourname@domainname.com"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(17, 90)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(106, 16)
        Me.Label5.TabIndex = 64
        Me.Label5.Text = "Email Address 5"
        '
        'txtEmailAddress5
        '
        Me.txtEmailAddress5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEmailAddress5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmailAddress5.Location = New System.Drawing.Point(126, 88)
        Me.txtEmailAddress5.MaxLength = 50
        Me.txtEmailAddress5.Name = "txtEmailAddress5"
        Me.txtEmailAddress5.Size = New System.Drawing.Size(352, 22)
        Me.txtEmailAddress5.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(500, 50)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(106, 16)
        Me.Label4.TabIndex = 62
        Me.Label4.Text = "Email Address 4"
        '
        'txtEmailAddress4
        '
        Me.txtEmailAddress4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEmailAddress4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmailAddress4.Location = New System.Drawing.Point(610, 49)
        Me.txtEmailAddress4.MaxLength = 50
        Me.txtEmailAddress4.Name = "txtEmailAddress4"
        Me.txtEmailAddress4.Size = New System.Drawing.Size(352, 22)
        Me.txtEmailAddress4.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(17, 54)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(106, 16)
        Me.Label3.TabIndex = 60
        Me.Label3.Text = "Email Address 3"
        '
        'txtEmailAddress3
        '
        Me.txtEmailAddress3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEmailAddress3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmailAddress3.Location = New System.Drawing.Point(126, 51)
        Me.txtEmailAddress3.MaxLength = 50
        Me.txtEmailAddress3.Name = "txtEmailAddress3"
        Me.txtEmailAddress3.Size = New System.Drawing.Size(352, 22)
        Me.txtEmailAddress3.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(500, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(106, 16)
        Me.Label2.TabIndex = 58
        Me.Label2.Text = "Email Address 2"
        '
        'txtEmailAddress2
        '
        Me.txtEmailAddress2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEmailAddress2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmailAddress2.Location = New System.Drawing.Point(610, 15)
        Me.txtEmailAddress2.MaxLength = 50
        Me.txtEmailAddress2.Name = "txtEmailAddress2"
        Me.txtEmailAddress2.Size = New System.Drawing.Size(352, 22)
        Me.txtEmailAddress2.TabIndex = 1
        '
        'txtEmailAddress1
        '
        Me.txtEmailAddress1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEmailAddress1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmailAddress1.Location = New System.Drawing.Point(126, 15)
        Me.txtEmailAddress1.MaxLength = 50
        Me.txtEmailAddress1.Name = "txtEmailAddress1"
        Me.txtEmailAddress1.Size = New System.Drawing.Size(352, 22)
        Me.txtEmailAddress1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(10, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(114, 16)
        Me.Label1.TabIndex = 56
        Me.Label1.Text = "Email Address 1 *"
        '
        'pnlSMS
        '
        Me.pnlSMS.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlSMS.Controls.Add(Me.Label13)
        Me.pnlSMS.Controls.Add(Me.Label7)
        Me.pnlSMS.Controls.Add(Me.txtMobileNo5)
        Me.pnlSMS.Controls.Add(Me.Label8)
        Me.pnlSMS.Controls.Add(Me.txtMobileNo4)
        Me.pnlSMS.Controls.Add(Me.Label9)
        Me.pnlSMS.Controls.Add(Me.txtMobileNo3)
        Me.pnlSMS.Controls.Add(Me.Label11)
        Me.pnlSMS.Controls.Add(Me.txtMobileNo2)
        Me.pnlSMS.Controls.Add(Me.txtMobileNo1)
        Me.pnlSMS.Controls.Add(Me.Label12)
        Me.pnlSMS.Location = New System.Drawing.Point(24, 54)
        Me.pnlSMS.Margin = New System.Windows.Forms.Padding(2)
        Me.pnlSMS.Name = "pnlSMS"
        Me.pnlSMS.Size = New System.Drawing.Size(977, 132)
        Me.pnlSMS.TabIndex = 196
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(425, 88)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(124, 16)
        Me.Label13.TabIndex = 65
        Me.Label13.Text = "e.g. +910000000000"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(42, 90)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 16)
        Me.Label7.TabIndex = 64
        Me.Label7.Text = "Mobile No 5"
        '
        'txtMobileNo5
        '
        Me.txtMobileNo5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMobileNo5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMobileNo5.Location = New System.Drawing.Point(130, 88)
        Me.txtMobileNo5.MaxLength = 13
        Me.txtMobileNo5.Name = "txtMobileNo5"
        Me.txtMobileNo5.Size = New System.Drawing.Size(175, 22)
        Me.txtMobileNo5.TabIndex = 4
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(341, 53)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(80, 16)
        Me.Label8.TabIndex = 62
        Me.Label8.Text = "Mobile No 4"
        '
        'txtMobileNo4
        '
        Me.txtMobileNo4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMobileNo4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMobileNo4.Location = New System.Drawing.Point(421, 51)
        Me.txtMobileNo4.MaxLength = 13
        Me.txtMobileNo4.Name = "txtMobileNo4"
        Me.txtMobileNo4.Size = New System.Drawing.Size(175, 22)
        Me.txtMobileNo4.TabIndex = 3
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(42, 54)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(80, 16)
        Me.Label9.TabIndex = 60
        Me.Label9.Text = "Mobile No 3"
        '
        'txtMobileNo3
        '
        Me.txtMobileNo3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMobileNo3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMobileNo3.Location = New System.Drawing.Point(130, 51)
        Me.txtMobileNo3.MaxLength = 13
        Me.txtMobileNo3.Name = "txtMobileNo3"
        Me.txtMobileNo3.Size = New System.Drawing.Size(175, 22)
        Me.txtMobileNo3.TabIndex = 2
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(341, 20)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(80, 16)
        Me.Label11.TabIndex = 58
        Me.Label11.Text = "Mobile No 2"
        '
        'txtMobileNo2
        '
        Me.txtMobileNo2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMobileNo2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMobileNo2.Location = New System.Drawing.Point(421, 17)
        Me.txtMobileNo2.MaxLength = 13
        Me.txtMobileNo2.Name = "txtMobileNo2"
        Me.txtMobileNo2.Size = New System.Drawing.Size(175, 22)
        Me.txtMobileNo2.TabIndex = 1
        '
        'txtMobileNo1
        '
        Me.txtMobileNo1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMobileNo1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMobileNo1.Location = New System.Drawing.Point(130, 15)
        Me.txtMobileNo1.MaxLength = 13
        Me.txtMobileNo1.Name = "txtMobileNo1"
        Me.txtMobileNo1.Size = New System.Drawing.Size(175, 22)
        Me.txtMobileNo1.TabIndex = 0
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(34, 17)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(88, 16)
        Me.Label12.TabIndex = 56
        Me.Label12.Text = "Mobile No 1 *"
        '
        'Email_SMS_User
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1010, 428)
        Me.Controls.Add(Me.pnlSMS)
        Me.Controls.Add(Me.pnlEmail)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.hdnDatabaseAutoBackupTime)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.grpSaveClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Email_SMS_User"
        Me.Text = "APPLICATION SETTINGS"
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlEmail.ResumeLayout(False)
        Me.pnlEmail.PerformLayout()
        Me.pnlSMS.ResumeLayout(False)
        Me.pnlSMS.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents grpSaveClose As System.Windows.Forms.GroupBox
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents hdnDatabaseAutoBackupTime As System.Windows.Forms.TextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents optEmailNo As System.Windows.Forms.RadioButton
    Friend WithEvents optEmailYes As System.Windows.Forms.RadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents optSMSNo As System.Windows.Forms.RadioButton
    Friend WithEvents optSMSYes As System.Windows.Forms.RadioButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents pnlEmail As System.Windows.Forms.Panel
    Friend WithEvents txtEmailAddress1 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtEmailAddress2 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtEmailAddress5 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtEmailAddress4 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtEmailAddress3 As System.Windows.Forms.TextBox
    Friend WithEvents pnlSMS As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtMobileNo5 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtMobileNo4 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtMobileNo3 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtMobileNo2 As System.Windows.Forms.TextBox
    Friend WithEvents txtMobileNo1 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class
