<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SMS_Comm_Config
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SMS_Comm_Config))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.optSMS_URL = New System.Windows.Forms.RadioButton()
        Me.optGSM_Modem = New System.Windows.Forms.RadioButton()
        Me.pnlGMS_Modem = New System.Windows.Forms.Panel()
        Me.cmdCommPort = New System.Windows.Forms.Button()
        Me.cmbStopBits = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmbDataBits = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbParity = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbBaudRate = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbCommPort = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlSave = New System.Windows.Forms.Panel()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.cmdUpdate = New System.Windows.Forms.Button()
        Me.pnlSMS_URL = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtMobileNo = New System.Windows.Forms.TextBox()
        Me.cmdSendSMS = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtSmsResponse = New System.Windows.Forms.TextBox()
        Me.txtSMSURL = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.Panel1.SuspendLayout()
        Me.pnlGMS_Modem.SuspendLayout()
        Me.pnlSave.SuspendLayout()
        Me.pnlSMS_URL.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.optSMS_URL)
        Me.Panel1.Controls.Add(Me.optGSM_Modem)
        Me.Panel1.Location = New System.Drawing.Point(12, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(385, 44)
        Me.Panel1.TabIndex = 0
        '
        'optSMS_URL
        '
        Me.optSMS_URL.AutoSize = True
        Me.optSMS_URL.Cursor = System.Windows.Forms.Cursors.Hand
        Me.optSMS_URL.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSMS_URL.Location = New System.Drawing.Point(187, 14)
        Me.optSMS_URL.Name = "optSMS_URL"
        Me.optSMS_URL.Size = New System.Drawing.Size(85, 20)
        Me.optSMS_URL.TabIndex = 1
        Me.optSMS_URL.Text = "SMS URL"
        Me.optSMS_URL.UseVisualStyleBackColor = True
        '
        'optGSM_Modem
        '
        Me.optGSM_Modem.AutoSize = True
        Me.optGSM_Modem.Checked = True
        Me.optGSM_Modem.Cursor = System.Windows.Forms.Cursors.Hand
        Me.optGSM_Modem.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optGSM_Modem.Location = New System.Drawing.Point(76, 14)
        Me.optGSM_Modem.Name = "optGSM_Modem"
        Me.optGSM_Modem.Size = New System.Drawing.Size(105, 20)
        Me.optGSM_Modem.TabIndex = 0
        Me.optGSM_Modem.TabStop = True
        Me.optGSM_Modem.Text = "GSM Modem"
        Me.optGSM_Modem.UseVisualStyleBackColor = True
        '
        'pnlGMS_Modem
        '
        Me.pnlGMS_Modem.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlGMS_Modem.Controls.Add(Me.cmdCommPort)
        Me.pnlGMS_Modem.Controls.Add(Me.cmbStopBits)
        Me.pnlGMS_Modem.Controls.Add(Me.Label5)
        Me.pnlGMS_Modem.Controls.Add(Me.cmbDataBits)
        Me.pnlGMS_Modem.Controls.Add(Me.Label4)
        Me.pnlGMS_Modem.Controls.Add(Me.cmbParity)
        Me.pnlGMS_Modem.Controls.Add(Me.Label3)
        Me.pnlGMS_Modem.Controls.Add(Me.cmbBaudRate)
        Me.pnlGMS_Modem.Controls.Add(Me.Label2)
        Me.pnlGMS_Modem.Controls.Add(Me.cmbCommPort)
        Me.pnlGMS_Modem.Controls.Add(Me.Label1)
        Me.pnlGMS_Modem.Location = New System.Drawing.Point(12, 61)
        Me.pnlGMS_Modem.Name = "pnlGMS_Modem"
        Me.pnlGMS_Modem.Size = New System.Drawing.Size(385, 247)
        Me.pnlGMS_Modem.TabIndex = 1
        '
        'cmdCommPort
        '
        Me.cmdCommPort.BackColor = System.Drawing.Color.Transparent
        Me.cmdCommPort.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdCommPort.FlatAppearance.BorderSize = 0
        Me.cmdCommPort.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCommPort.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCommPort.ForeColor = System.Drawing.Color.Black
        Me.cmdCommPort.Image = CType(resources.GetObject("cmdCommPort.Image"), System.Drawing.Image)
        Me.cmdCommPort.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCommPort.Location = New System.Drawing.Point(124, 187)
        Me.cmdCommPort.Name = "cmdCommPort"
        Me.cmdCommPort.Size = New System.Drawing.Size(161, 36)
        Me.cmdCommPort.TabIndex = 11
        Me.cmdCommPort.Text = "&Check Comm. Port"
        Me.cmdCommPort.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdCommPort.UseVisualStyleBackColor = False
        '
        'cmbStopBits
        '
        Me.cmbStopBits.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbStopBits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStopBits.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbStopBits.FormattingEnabled = True
        Me.cmbStopBits.Location = New System.Drawing.Point(124, 140)
        Me.cmbStopBits.Name = "cmbStopBits"
        Me.cmbStopBits.Size = New System.Drawing.Size(121, 26)
        Me.cmbStopBits.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(55, 140)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(61, 16)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Stop Bits"
        '
        'cmbDataBits
        '
        Me.cmbDataBits.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbDataBits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDataBits.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbDataBits.FormattingEnabled = True
        Me.cmbDataBits.Location = New System.Drawing.Point(124, 110)
        Me.cmbDataBits.Name = "cmbDataBits"
        Me.cmbDataBits.Size = New System.Drawing.Size(121, 26)
        Me.cmbDataBits.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(54, 110)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(62, 16)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Data Bits"
        '
        'cmbParity
        '
        Me.cmbParity.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbParity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbParity.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbParity.FormattingEnabled = True
        Me.cmbParity.Location = New System.Drawing.Point(124, 78)
        Me.cmbParity.Name = "cmbParity"
        Me.cmbParity.Size = New System.Drawing.Size(121, 26)
        Me.cmbParity.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(55, 78)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(42, 16)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Parity"
        '
        'cmbBaudRate
        '
        Me.cmbBaudRate.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbBaudRate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBaudRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbBaudRate.FormattingEnabled = True
        Me.cmbBaudRate.Location = New System.Drawing.Point(124, 47)
        Me.cmbBaudRate.Name = "cmbBaudRate"
        Me.cmbBaudRate.Size = New System.Drawing.Size(121, 26)
        Me.cmbBaudRate.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(44, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Baud Rate"
        '
        'cmbCommPort
        '
        Me.cmbCommPort.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbCommPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCommPort.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCommPort.FormattingEnabled = True
        Me.cmbCommPort.Location = New System.Drawing.Point(124, 16)
        Me.cmbCommPort.Name = "cmbCommPort"
        Me.cmbCommPort.Size = New System.Drawing.Size(121, 26)
        Me.cmbCommPort.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(39, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Comm. Port"
        '
        'pnlSave
        '
        Me.pnlSave.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlSave.Controls.Add(Me.cmdClose)
        Me.pnlSave.Controls.Add(Me.cmdUpdate)
        Me.pnlSave.Location = New System.Drawing.Point(12, 321)
        Me.pnlSave.Name = "pnlSave"
        Me.pnlSave.Size = New System.Drawing.Size(385, 70)
        Me.pnlSave.TabIndex = 2
        '
        'cmdClose
        '
        Me.cmdClose.BackColor = System.Drawing.Color.Transparent
        Me.cmdClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdClose.FlatAppearance.BorderSize = 0
        Me.cmdClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClose.ForeColor = System.Drawing.Color.Black
        Me.cmdClose.Image = CType(resources.GetObject("cmdClose.Image"), System.Drawing.Image)
        Me.cmdClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdClose.Location = New System.Drawing.Point(192, 9)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(86, 49)
        Me.cmdClose.TabIndex = 1
        Me.cmdClose.Text = "&Close"
        Me.cmdClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdClose.UseVisualStyleBackColor = False
        '
        'cmdUpdate
        '
        Me.cmdUpdate.BackColor = System.Drawing.Color.Transparent
        Me.cmdUpdate.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdUpdate.FlatAppearance.BorderSize = 0
        Me.cmdUpdate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdUpdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdUpdate.ForeColor = System.Drawing.Color.Black
        Me.cmdUpdate.Image = CType(resources.GetObject("cmdUpdate.Image"), System.Drawing.Image)
        Me.cmdUpdate.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdUpdate.Location = New System.Drawing.Point(81, 9)
        Me.cmdUpdate.Name = "cmdUpdate"
        Me.cmdUpdate.Size = New System.Drawing.Size(88, 49)
        Me.cmdUpdate.TabIndex = 0
        Me.cmdUpdate.Text = "&Save"
        Me.cmdUpdate.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdUpdate.UseVisualStyleBackColor = False
        '
        'pnlSMS_URL
        '
        Me.pnlSMS_URL.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlSMS_URL.Controls.Add(Me.Button1)
        Me.pnlSMS_URL.Controls.Add(Me.Button3)
        Me.pnlSMS_URL.Controls.Add(Me.Label8)
        Me.pnlSMS_URL.Controls.Add(Me.Label7)
        Me.pnlSMS_URL.Controls.Add(Me.txtMobileNo)
        Me.pnlSMS_URL.Controls.Add(Me.cmdSendSMS)
        Me.pnlSMS_URL.Controls.Add(Me.Label6)
        Me.pnlSMS_URL.Controls.Add(Me.txtSmsResponse)
        Me.pnlSMS_URL.Controls.Add(Me.txtSMSURL)
        Me.pnlSMS_URL.Controls.Add(Me.Label9)
        Me.pnlSMS_URL.Location = New System.Drawing.Point(408, 61)
        Me.pnlSMS_URL.Name = "pnlSMS_URL"
        Me.pnlSMS_URL.Size = New System.Drawing.Size(385, 247)
        Me.pnlSMS_URL.TabIndex = 3
        '
        'Button1
        '
        Me.Button1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button1.FlatAppearance.BorderSize = 0
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(344, 143)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(25, 23)
        Me.Button1.TabIndex = 183
        Me.ToolTip1.SetToolTip(Me.Button1, """ErrorMessage"":""Success""")
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button3.FlatAppearance.BorderSize = 0
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.Location = New System.Drawing.Point(225, 2)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(25, 23)
        Me.Button3.TabIndex = 182
        Me.ToolTip1.SetToolTip(Me.Button3, "http://smsadmin.domainname.com/vendorsms/pushsms.aspx?user=smsusername&password=s" & _
        "mspassword&msisdn={MobileNo}&sid=MobileId&msg={Message}&fl=0&gwid=2    ")
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(262, 176)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(121, 15)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "e.g. +911234567890"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(14, 176)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(103, 16)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Test Mobile No."
        '
        'txtMobileNo
        '
        Me.txtMobileNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMobileNo.Location = New System.Drawing.Point(117, 172)
        Me.txtMobileNo.MaxLength = 13
        Me.txtMobileNo.Name = "txtMobileNo"
        Me.txtMobileNo.Size = New System.Drawing.Size(135, 24)
        Me.txtMobileNo.TabIndex = 11
        '
        'cmdSendSMS
        '
        Me.cmdSendSMS.BackColor = System.Drawing.Color.Transparent
        Me.cmdSendSMS.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSendSMS.FlatAppearance.BorderSize = 0
        Me.cmdSendSMS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSendSMS.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSendSMS.ForeColor = System.Drawing.Color.Black
        Me.cmdSendSMS.Image = CType(resources.GetObject("cmdSendSMS.Image"), System.Drawing.Image)
        Me.cmdSendSMS.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSendSMS.Location = New System.Drawing.Point(101, 202)
        Me.cmdSendSMS.Name = "cmdSendSMS"
        Me.cmdSendSMS.Size = New System.Drawing.Size(174, 36)
        Me.cmdSendSMS.TabIndex = 10
        Me.cmdSendSMS.Text = "&Send Test SMS"
        Me.cmdSendSMS.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdSendSMS.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(11, 6)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(352, 16)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "SMS URL"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSmsResponse
        '
        Me.txtSmsResponse.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSmsResponse.Location = New System.Drawing.Point(117, 143)
        Me.txtSmsResponse.MaxLength = 100
        Me.txtSmsResponse.Name = "txtSmsResponse"
        Me.txtSmsResponse.Size = New System.Drawing.Size(224, 24)
        Me.txtSmsResponse.TabIndex = 1
        '
        'txtSMSURL
        '
        Me.txtSMSURL.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSMSURL.Location = New System.Drawing.Point(14, 28)
        Me.txtSMSURL.MaxLength = 1000
        Me.txtSMSURL.Multiline = True
        Me.txtSMSURL.Name = "txtSMSURL"
        Me.txtSMSURL.Size = New System.Drawing.Size(350, 110)
        Me.txtSMSURL.TabIndex = 0
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(14, 146)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(103, 16)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "SMS Response"
        '
        'Timer1
        '
        '
        'BackgroundWorker1
        '
        '
        'SMS_Comm_Config
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(407, 401)
        Me.Controls.Add(Me.pnlSMS_URL)
        Me.Controls.Add(Me.pnlSave)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnlGMS_Modem)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SMS_Comm_Config"
        Me.Text = "SMS COMM PORT CONFIGURATION"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlGMS_Modem.ResumeLayout(False)
        Me.pnlGMS_Modem.PerformLayout()
        Me.pnlSave.ResumeLayout(False)
        Me.pnlSMS_URL.ResumeLayout(False)
        Me.pnlSMS_URL.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents optSMS_URL As System.Windows.Forms.RadioButton
    Friend WithEvents optGSM_Modem As System.Windows.Forms.RadioButton
    Friend WithEvents pnlGMS_Modem As System.Windows.Forms.Panel
    Friend WithEvents pnlSave As System.Windows.Forms.Panel
    Friend WithEvents cmbStopBits As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbDataBits As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbBaudRate As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbCommPort As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pnlSMS_URL As System.Windows.Forms.Panel
    Friend WithEvents txtSMSURL As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtSmsResponse As System.Windows.Forms.TextBox
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdUpdate As System.Windows.Forms.Button
    Friend WithEvents cmbParity As System.Windows.Forms.ComboBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtMobileNo As System.Windows.Forms.TextBox
    Friend WithEvents cmdSendSMS As System.Windows.Forms.Button
    Friend WithEvents cmdCommPort As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
