<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ApplicationSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ApplicationSettings))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.dtpBackupTime = New System.Windows.Forms.DateTimePicker()
        Me.txtContentFont = New System.Windows.Forms.TextBox()
        Me.cmdReportNameFont = New System.Windows.Forms.Button()
        Me.cmdHeaderSectionFont = New System.Windows.Forms.Button()
        Me.txtHeaderSectionFont = New System.Windows.Forms.TextBox()
        Me.txtHeaderCellFont = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.lblAuditDateTimeFormat = New System.Windows.Forms.Label()
        Me.cmbADD = New System.Windows.Forms.ComboBox()
        Me.cmbATime = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cmbADDSP = New System.Windows.Forms.ComboBox()
        Me.cmbAYYYY = New System.Windows.Forms.ComboBox()
        Me.cmbAMM = New System.Windows.Forms.ComboBox()
        Me.cmbAMMSP = New System.Windows.Forms.ComboBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lblLogDateTimeFormat = New System.Windows.Forms.Label()
        Me.cmbDD = New System.Windows.Forms.ComboBox()
        Me.cmbTime = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmbDDSP = New System.Windows.Forms.ComboBox()
        Me.cmbYYYY = New System.Windows.Forms.ComboBox()
        Me.cmbMM = New System.Windows.Forms.ComboBox()
        Me.cmbMMSP = New System.Windows.Forms.ComboBox()
        Me.txtHeaderFont = New System.Windows.Forms.TextBox()
        Me.txtReportNameFont = New System.Windows.Forms.TextBox()
        Me.txtFooterFont = New System.Windows.Forms.TextBox()
        Me.txtDeparmentFont = New System.Windows.Forms.TextBox()
        Me.txtCompanyFont = New System.Windows.Forms.TextBox()
        Me.hdnDatabaseAutoBackupTime = New System.Windows.Forms.TextBox()
        Me.cmdContentFont = New System.Windows.Forms.Button()
        Me.cmdFooterFont = New System.Windows.Forms.Button()
        Me.cmdHeaderFont = New System.Windows.Forms.Button()
        Me.cmdDeparmentFont = New System.Windows.Forms.Button()
        Me.cmdCompanyFont = New System.Windows.Forms.Button()
        Me.cmdHeaderCellFont = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbHeaderCellBgColor = New System.Windows.Forms.ComboBox()
        Me.pnlEmailSMS = New System.Windows.Forms.Panel()
        Me.txtEmailSMSTimeDelay = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmdBrowseLogo = New System.Windows.Forms.Button()
        Me.chkDisplayLogo = New System.Windows.Forms.CheckBox()
        Me.cmbAutoLogoutTime = New System.Windows.Forms.ComboBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.cmdHMIFilePath1 = New System.Windows.Forms.Button()
        Me.hdnRecordKeyId = New System.Windows.Forms.TextBox()
        Me.txtAutoDatabaseBackupPath = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.lblDownloadTime = New System.Windows.Forms.Label()
        Me.lblUserLockCount = New System.Windows.Forms.Label()
        Me.cmbUserLockCount = New System.Windows.Forms.ComboBox()
        Me.txtFooterNote = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtHeaderNote = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.txtDepartmentName = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.pictLogo = New System.Windows.Forms.PictureBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmbRptDisplayDateTime = New System.Windows.Forms.ComboBox()
        Me.txtCompanyCode = New System.Windows.Forms.TextBox()
        Me.txtCompanyName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.grpSaveClose = New System.Windows.Forms.GroupBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.pnlEmailSMS.SuspendLayout()
        CType(Me.pictLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.dtpBackupTime)
        Me.GroupBox1.Controls.Add(Me.txtContentFont)
        Me.GroupBox1.Controls.Add(Me.cmdReportNameFont)
        Me.GroupBox1.Controls.Add(Me.cmdHeaderSectionFont)
        Me.GroupBox1.Controls.Add(Me.txtHeaderSectionFont)
        Me.GroupBox1.Controls.Add(Me.txtHeaderCellFont)
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.txtHeaderFont)
        Me.GroupBox1.Controls.Add(Me.txtReportNameFont)
        Me.GroupBox1.Controls.Add(Me.txtFooterFont)
        Me.GroupBox1.Controls.Add(Me.txtDeparmentFont)
        Me.GroupBox1.Controls.Add(Me.txtCompanyFont)
        Me.GroupBox1.Controls.Add(Me.hdnDatabaseAutoBackupTime)
        Me.GroupBox1.Controls.Add(Me.cmdContentFont)
        Me.GroupBox1.Controls.Add(Me.cmdFooterFont)
        Me.GroupBox1.Controls.Add(Me.cmdHeaderFont)
        Me.GroupBox1.Controls.Add(Me.cmdDeparmentFont)
        Me.GroupBox1.Controls.Add(Me.cmdCompanyFont)
        Me.GroupBox1.Controls.Add(Me.cmdHeaderCellFont)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.cmbHeaderCellBgColor)
        Me.GroupBox1.Controls.Add(Me.pnlEmailSMS)
        Me.GroupBox1.Controls.Add(Me.cmdBrowseLogo)
        Me.GroupBox1.Controls.Add(Me.chkDisplayLogo)
        Me.GroupBox1.Controls.Add(Me.cmbAutoLogoutTime)
        Me.GroupBox1.Controls.Add(Me.Label33)
        Me.GroupBox1.Controls.Add(Me.cmdHMIFilePath1)
        Me.GroupBox1.Controls.Add(Me.hdnRecordKeyId)
        Me.GroupBox1.Controls.Add(Me.txtAutoDatabaseBackupPath)
        Me.GroupBox1.Controls.Add(Me.Label32)
        Me.GroupBox1.Controls.Add(Me.lblDownloadTime)
        Me.GroupBox1.Controls.Add(Me.lblUserLockCount)
        Me.GroupBox1.Controls.Add(Me.cmbUserLockCount)
        Me.GroupBox1.Controls.Add(Me.txtFooterNote)
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Controls.Add(Me.txtHeaderNote)
        Me.GroupBox1.Controls.Add(Me.Label28)
        Me.GroupBox1.Controls.Add(Me.Label29)
        Me.GroupBox1.Controls.Add(Me.txtDepartmentName)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.pictLogo)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.cmbRptDisplayDateTime)
        Me.GroupBox1.Controls.Add(Me.txtCompanyCode)
        Me.GroupBox1.Controls.Add(Me.txtCompanyName)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(9, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1039, 467)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'dtpBackupTime
        '
        Me.dtpBackupTime.Cursor = System.Windows.Forms.Cursors.Hand
        Me.dtpBackupTime.CustomFormat = "HH:mm"
        Me.dtpBackupTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpBackupTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpBackupTime.Location = New System.Drawing.Point(582, 189)
        Me.dtpBackupTime.Name = "dtpBackupTime"
        Me.dtpBackupTime.ShowUpDown = True
        Me.dtpBackupTime.Size = New System.Drawing.Size(74, 22)
        Me.dtpBackupTime.TabIndex = 14
        '
        'txtContentFont
        '
        Me.txtContentFont.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtContentFont.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContentFont.Location = New System.Drawing.Point(921, 436)
        Me.txtContentFont.Name = "txtContentFont"
        Me.txtContentFont.Size = New System.Drawing.Size(110, 22)
        Me.txtContentFont.TabIndex = 253
        Me.txtContentFont.Visible = False
        '
        'cmdReportNameFont
        '
        Me.cmdReportNameFont.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdReportNameFont.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdReportNameFont.FlatAppearance.BorderSize = 0
        Me.cmdReportNameFont.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdReportNameFont.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdReportNameFont.ForeColor = System.Drawing.Color.Blue
        Me.cmdReportNameFont.Image = CType(resources.GetObject("cmdReportNameFont.Image"), System.Drawing.Image)
        Me.cmdReportNameFont.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdReportNameFont.Location = New System.Drawing.Point(141, 370)
        Me.cmdReportNameFont.Name = "cmdReportNameFont"
        Me.cmdReportNameFont.Size = New System.Drawing.Size(180, 32)
        Me.cmdReportNameFont.TabIndex = 18
        Me.cmdReportNameFont.Text = "Report Name Font"
        Me.cmdReportNameFont.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdReportNameFont, "SET REPORT NAME FONT")
        Me.cmdReportNameFont.UseVisualStyleBackColor = True
        '
        'cmdHeaderSectionFont
        '
        Me.cmdHeaderSectionFont.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdHeaderSectionFont.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdHeaderSectionFont.FlatAppearance.BorderSize = 0
        Me.cmdHeaderSectionFont.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdHeaderSectionFont.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHeaderSectionFont.ForeColor = System.Drawing.Color.Blue
        Me.cmdHeaderSectionFont.Image = CType(resources.GetObject("cmdHeaderSectionFont.Image"), System.Drawing.Image)
        Me.cmdHeaderSectionFont.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdHeaderSectionFont.Location = New System.Drawing.Point(338, 370)
        Me.cmdHeaderSectionFont.Name = "cmdHeaderSectionFont"
        Me.cmdHeaderSectionFont.Size = New System.Drawing.Size(223, 32)
        Me.cmdHeaderSectionFont.TabIndex = 19
        Me.cmdHeaderSectionFont.Text = "Report Header Section Font"
        Me.cmdHeaderSectionFont.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdHeaderSectionFont, "SET REPORT HEADER SECTION FONTS")
        Me.cmdHeaderSectionFont.UseVisualStyleBackColor = True
        '
        'txtHeaderSectionFont
        '
        Me.txtHeaderSectionFont.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtHeaderSectionFont.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHeaderSectionFont.Location = New System.Drawing.Point(705, 405)
        Me.txtHeaderSectionFont.Name = "txtHeaderSectionFont"
        Me.txtHeaderSectionFont.Size = New System.Drawing.Size(110, 22)
        Me.txtHeaderSectionFont.TabIndex = 250
        Me.txtHeaderSectionFont.Visible = False
        '
        'txtHeaderCellFont
        '
        Me.txtHeaderCellFont.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtHeaderCellFont.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHeaderCellFont.Location = New System.Drawing.Point(921, 408)
        Me.txtHeaderCellFont.Name = "txtHeaderCellFont"
        Me.txtHeaderCellFont.Size = New System.Drawing.Size(110, 22)
        Me.txtHeaderCellFont.TabIndex = 249
        Me.txtHeaderCellFont.Visible = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.lblAuditDateTimeFormat)
        Me.GroupBox3.Controls.Add(Me.cmbADD)
        Me.GroupBox3.Controls.Add(Me.cmbATime)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.cmbADDSP)
        Me.GroupBox3.Controls.Add(Me.cmbAYYYY)
        Me.GroupBox3.Controls.Add(Me.cmbAMM)
        Me.GroupBox3.Controls.Add(Me.cmbAMMSP)
        Me.GroupBox3.Location = New System.Drawing.Point(586, 262)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.GroupBox3.Size = New System.Drawing.Size(428, 100)
        Me.GroupBox3.TabIndex = 17
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "AUDIT / TIME STAMP DATE TIME FORMAT"
        '
        'lblAuditDateTimeFormat
        '
        Me.lblAuditDateTimeFormat.AutoSize = True
        Me.lblAuditDateTimeFormat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAuditDateTimeFormat.Location = New System.Drawing.Point(268, 65)
        Me.lblAuditDateTimeFormat.Name = "lblAuditDateTimeFormat"
        Me.lblAuditDateTimeFormat.Size = New System.Drawing.Size(147, 16)
        Me.lblAuditDateTimeFormat.TabIndex = 138
        Me.lblAuditDateTimeFormat.Text = "dd/mm/yyyy HH:mm:ss"
        '
        'cmbADD
        '
        Me.cmbADD.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbADD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbADD.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbADD.FormattingEnabled = True
        Me.cmbADD.Items.AddRange(New Object() {"dd", "MM", "MMM", "yy", "yyyy"})
        Me.cmbADD.Location = New System.Drawing.Point(95, 28)
        Me.cmbADD.Name = "cmbADD"
        Me.cmbADD.Size = New System.Drawing.Size(65, 24)
        Me.cmbADD.TabIndex = 0
        '
        'cmbATime
        '
        Me.cmbATime.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbATime.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbATime.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbATime.FormattingEnabled = True
        Me.cmbATime.Items.AddRange(New Object() {"hh:mm:ss", "hh:mm", "HH:mm:ss", "HH:mm"})
        Me.cmbATime.Location = New System.Drawing.Point(95, 62)
        Me.cmbATime.Name = "cmbATime"
        Me.cmbATime.Size = New System.Drawing.Size(168, 24)
        Me.cmbATime.TabIndex = 5
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(10, 31)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(87, 16)
        Me.Label10.TabIndex = 136
        Me.Label10.Text = "Date Format*"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(10, 64)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(89, 16)
        Me.Label11.TabIndex = 137
        Me.Label11.Text = "Time Format*"
        '
        'cmbADDSP
        '
        Me.cmbADDSP.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbADDSP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbADDSP.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbADDSP.FormattingEnabled = True
        Me.cmbADDSP.Items.AddRange(New Object() {"/", ".", "-"})
        Me.cmbADDSP.Location = New System.Drawing.Point(164, 28)
        Me.cmbADDSP.Name = "cmbADDSP"
        Me.cmbADDSP.Size = New System.Drawing.Size(51, 24)
        Me.cmbADDSP.TabIndex = 1
        '
        'cmbAYYYY
        '
        Me.cmbAYYYY.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbAYYYY.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAYYYY.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAYYYY.FormattingEnabled = True
        Me.cmbAYYYY.Location = New System.Drawing.Point(346, 28)
        Me.cmbAYYYY.Name = "cmbAYYYY"
        Me.cmbAYYYY.Size = New System.Drawing.Size(65, 24)
        Me.cmbAYYYY.TabIndex = 4
        '
        'cmbAMM
        '
        Me.cmbAMM.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbAMM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAMM.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAMM.FormattingEnabled = True
        Me.cmbAMM.Location = New System.Drawing.Point(220, 28)
        Me.cmbAMM.Name = "cmbAMM"
        Me.cmbAMM.Size = New System.Drawing.Size(65, 24)
        Me.cmbAMM.TabIndex = 2
        '
        'cmbAMMSP
        '
        Me.cmbAMMSP.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbAMMSP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAMMSP.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAMMSP.FormattingEnabled = True
        Me.cmbAMMSP.Items.AddRange(New Object() {"/", ".", "-"})
        Me.cmbAMMSP.Location = New System.Drawing.Point(290, 28)
        Me.cmbAMMSP.Name = "cmbAMMSP"
        Me.cmbAMMSP.Size = New System.Drawing.Size(51, 24)
        Me.cmbAMMSP.TabIndex = 3
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblLogDateTimeFormat)
        Me.GroupBox2.Controls.Add(Me.cmbDD)
        Me.GroupBox2.Controls.Add(Me.cmbTime)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.cmbDDSP)
        Me.GroupBox2.Controls.Add(Me.cmbYYYY)
        Me.GroupBox2.Controls.Add(Me.cmbMM)
        Me.GroupBox2.Controls.Add(Me.cmbMMSP)
        Me.GroupBox2.Location = New System.Drawing.Point(141, 262)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.GroupBox2.Size = New System.Drawing.Size(428, 100)
        Me.GroupBox2.TabIndex = 16
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "DATA LOG DATE TIME FORMAT"
        '
        'lblLogDateTimeFormat
        '
        Me.lblLogDateTimeFormat.AutoSize = True
        Me.lblLogDateTimeFormat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLogDateTimeFormat.Location = New System.Drawing.Point(269, 66)
        Me.lblLogDateTimeFormat.Name = "lblLogDateTimeFormat"
        Me.lblLogDateTimeFormat.Size = New System.Drawing.Size(147, 16)
        Me.lblLogDateTimeFormat.TabIndex = 138
        Me.lblLogDateTimeFormat.Text = "dd/mm/yyyy HH:mm:ss"
        '
        'cmbDD
        '
        Me.cmbDD.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbDD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDD.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbDD.FormattingEnabled = True
        Me.cmbDD.Items.AddRange(New Object() {"dd", "MM", "MMM", "yy", "yyyy"})
        Me.cmbDD.Location = New System.Drawing.Point(96, 29)
        Me.cmbDD.Name = "cmbDD"
        Me.cmbDD.Size = New System.Drawing.Size(65, 24)
        Me.cmbDD.TabIndex = 0
        '
        'cmbTime
        '
        Me.cmbTime.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbTime.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTime.FormattingEnabled = True
        Me.cmbTime.Items.AddRange(New Object() {"hh:mm:ss", "hh:mm", "HH:mm:ss", "HH:mm"})
        Me.cmbTime.Location = New System.Drawing.Point(96, 63)
        Me.cmbTime.Name = "cmbTime"
        Me.cmbTime.Size = New System.Drawing.Size(168, 24)
        Me.cmbTime.TabIndex = 5
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(11, 32)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(87, 16)
        Me.Label6.TabIndex = 136
        Me.Label6.Text = "Date Format*"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(10, 65)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(89, 16)
        Me.Label5.TabIndex = 137
        Me.Label5.Text = "Time Format*"
        '
        'cmbDDSP
        '
        Me.cmbDDSP.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbDDSP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDDSP.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbDDSP.FormattingEnabled = True
        Me.cmbDDSP.Items.AddRange(New Object() {"/", ".", "-"})
        Me.cmbDDSP.Location = New System.Drawing.Point(164, 29)
        Me.cmbDDSP.Name = "cmbDDSP"
        Me.cmbDDSP.Size = New System.Drawing.Size(51, 24)
        Me.cmbDDSP.TabIndex = 1
        '
        'cmbYYYY
        '
        Me.cmbYYYY.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbYYYY.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbYYYY.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbYYYY.FormattingEnabled = True
        Me.cmbYYYY.Location = New System.Drawing.Point(346, 29)
        Me.cmbYYYY.Name = "cmbYYYY"
        Me.cmbYYYY.Size = New System.Drawing.Size(65, 24)
        Me.cmbYYYY.TabIndex = 4
        '
        'cmbMM
        '
        Me.cmbMM.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbMM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMM.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbMM.FormattingEnabled = True
        Me.cmbMM.Location = New System.Drawing.Point(220, 29)
        Me.cmbMM.Name = "cmbMM"
        Me.cmbMM.Size = New System.Drawing.Size(65, 24)
        Me.cmbMM.TabIndex = 2
        '
        'cmbMMSP
        '
        Me.cmbMMSP.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbMMSP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMMSP.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbMMSP.FormattingEnabled = True
        Me.cmbMMSP.Items.AddRange(New Object() {"/", ".", "-"})
        Me.cmbMMSP.Location = New System.Drawing.Point(290, 29)
        Me.cmbMMSP.Name = "cmbMMSP"
        Me.cmbMMSP.Size = New System.Drawing.Size(51, 24)
        Me.cmbMMSP.TabIndex = 3
        '
        'txtHeaderFont
        '
        Me.txtHeaderFont.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtHeaderFont.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHeaderFont.Location = New System.Drawing.Point(701, 433)
        Me.txtHeaderFont.Name = "txtHeaderFont"
        Me.txtHeaderFont.Size = New System.Drawing.Size(110, 22)
        Me.txtHeaderFont.TabIndex = 246
        Me.txtHeaderFont.Visible = False
        '
        'txtReportNameFont
        '
        Me.txtReportNameFont.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtReportNameFont.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtReportNameFont.Location = New System.Drawing.Point(816, 446)
        Me.txtReportNameFont.Name = "txtReportNameFont"
        Me.txtReportNameFont.Size = New System.Drawing.Size(110, 22)
        Me.txtReportNameFont.TabIndex = 245
        Me.txtReportNameFont.Visible = False
        '
        'txtFooterFont
        '
        Me.txtFooterFont.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtFooterFont.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFooterFont.Location = New System.Drawing.Point(586, 429)
        Me.txtFooterFont.Name = "txtFooterFont"
        Me.txtFooterFont.Size = New System.Drawing.Size(110, 22)
        Me.txtFooterFont.TabIndex = 244
        Me.txtFooterFont.Visible = False
        '
        'txtDeparmentFont
        '
        Me.txtDeparmentFont.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtDeparmentFont.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDeparmentFont.Location = New System.Drawing.Point(586, 446)
        Me.txtDeparmentFont.Name = "txtDeparmentFont"
        Me.txtDeparmentFont.Size = New System.Drawing.Size(110, 22)
        Me.txtDeparmentFont.TabIndex = 243
        Me.txtDeparmentFont.Visible = False
        '
        'txtCompanyFont
        '
        Me.txtCompanyFont.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtCompanyFont.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCompanyFont.Location = New System.Drawing.Point(586, 405)
        Me.txtCompanyFont.Name = "txtCompanyFont"
        Me.txtCompanyFont.Size = New System.Drawing.Size(110, 22)
        Me.txtCompanyFont.TabIndex = 242
        Me.txtCompanyFont.Visible = False
        '
        'hdnDatabaseAutoBackupTime
        '
        Me.hdnDatabaseAutoBackupTime.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.hdnDatabaseAutoBackupTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.hdnDatabaseAutoBackupTime.Location = New System.Drawing.Point(817, 235)
        Me.hdnDatabaseAutoBackupTime.MaxLength = 150
        Me.hdnDatabaseAutoBackupTime.Name = "hdnDatabaseAutoBackupTime"
        Me.hdnDatabaseAutoBackupTime.Size = New System.Drawing.Size(50, 22)
        Me.hdnDatabaseAutoBackupTime.TabIndex = 138
        Me.hdnDatabaseAutoBackupTime.Visible = False
        '
        'cmdContentFont
        '
        Me.cmdContentFont.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdContentFont.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdContentFont.FlatAppearance.BorderSize = 0
        Me.cmdContentFont.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdContentFont.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdContentFont.ForeColor = System.Drawing.Color.Blue
        Me.cmdContentFont.Image = CType(resources.GetObject("cmdContentFont.Image"), System.Drawing.Image)
        Me.cmdContentFont.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdContentFont.Location = New System.Drawing.Point(816, 370)
        Me.cmdContentFont.Name = "cmdContentFont"
        Me.cmdContentFont.Size = New System.Drawing.Size(199, 32)
        Me.cmdContentFont.TabIndex = 21
        Me.cmdContentFont.Text = "Report Content Font"
        Me.cmdContentFont.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdContentFont, "SET CONTENT FONT")
        Me.cmdContentFont.UseVisualStyleBackColor = True
        '
        'cmdFooterFont
        '
        Me.cmdFooterFont.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdFooterFont.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdFooterFont.FlatAppearance.BorderSize = 0
        Me.cmdFooterFont.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdFooterFont.Image = CType(resources.GetObject("cmdFooterFont.Image"), System.Drawing.Image)
        Me.cmdFooterFont.Location = New System.Drawing.Point(653, 118)
        Me.cmdFooterFont.Name = "cmdFooterFont"
        Me.cmdFooterFont.Size = New System.Drawing.Size(25, 23)
        Me.cmdFooterFont.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.cmdFooterFont, "SET APPLICATION FONTS")
        Me.cmdFooterFont.UseVisualStyleBackColor = True
        '
        'cmdHeaderFont
        '
        Me.cmdHeaderFont.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdHeaderFont.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdHeaderFont.FlatAppearance.BorderSize = 0
        Me.cmdHeaderFont.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdHeaderFont.Image = CType(resources.GetObject("cmdHeaderFont.Image"), System.Drawing.Image)
        Me.cmdHeaderFont.Location = New System.Drawing.Point(653, 83)
        Me.cmdHeaderFont.Name = "cmdHeaderFont"
        Me.cmdHeaderFont.Size = New System.Drawing.Size(25, 23)
        Me.cmdHeaderFont.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.cmdHeaderFont, "SET APPLICATION FONTS")
        Me.cmdHeaderFont.UseVisualStyleBackColor = True
        '
        'cmdDeparmentFont
        '
        Me.cmdDeparmentFont.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdDeparmentFont.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdDeparmentFont.FlatAppearance.BorderSize = 0
        Me.cmdDeparmentFont.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDeparmentFont.Image = CType(resources.GetObject("cmdDeparmentFont.Image"), System.Drawing.Image)
        Me.cmdDeparmentFont.Location = New System.Drawing.Point(514, 48)
        Me.cmdDeparmentFont.Name = "cmdDeparmentFont"
        Me.cmdDeparmentFont.Size = New System.Drawing.Size(25, 23)
        Me.cmdDeparmentFont.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.cmdDeparmentFont, "SET APPLICATION FONTS")
        Me.cmdDeparmentFont.UseVisualStyleBackColor = True
        '
        'cmdCompanyFont
        '
        Me.cmdCompanyFont.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdCompanyFont.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdCompanyFont.FlatAppearance.BorderSize = 0
        Me.cmdCompanyFont.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCompanyFont.Image = CType(resources.GetObject("cmdCompanyFont.Image"), System.Drawing.Image)
        Me.cmdCompanyFont.Location = New System.Drawing.Point(512, 13)
        Me.cmdCompanyFont.Name = "cmdCompanyFont"
        Me.cmdCompanyFont.Size = New System.Drawing.Size(25, 23)
        Me.cmdCompanyFont.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.cmdCompanyFont, "SET COMPANY FONTS")
        Me.cmdCompanyFont.UseVisualStyleBackColor = True
        '
        'cmdHeaderCellFont
        '
        Me.cmdHeaderCellFont.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdHeaderCellFont.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdHeaderCellFont.FlatAppearance.BorderSize = 0
        Me.cmdHeaderCellFont.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdHeaderCellFont.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHeaderCellFont.ForeColor = System.Drawing.Color.Blue
        Me.cmdHeaderCellFont.Image = CType(resources.GetObject("cmdHeaderCellFont.Image"), System.Drawing.Image)
        Me.cmdHeaderCellFont.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdHeaderCellFont.Location = New System.Drawing.Point(577, 370)
        Me.cmdHeaderCellFont.Name = "cmdHeaderCellFont"
        Me.cmdHeaderCellFont.Size = New System.Drawing.Size(223, 32)
        Me.cmdHeaderCellFont.TabIndex = 20
        Me.cmdHeaderCellFont.Text = "Report Header Cell Font"
        Me.cmdHeaderCellFont.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdHeaderCellFont, "REPORT HEADER CELL FONT")
        Me.cmdHeaderCellFont.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(6, 228)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(135, 16)
        Me.Label4.TabIndex = 214
        Me.Label4.Text = "Header Cell Bg Color"
        '
        'cmbHeaderCellBgColor
        '
        Me.cmbHeaderCellBgColor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbHeaderCellBgColor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHeaderCellBgColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.cmbHeaderCellBgColor.FormattingEnabled = True
        Me.cmbHeaderCellBgColor.Location = New System.Drawing.Point(141, 225)
        Me.cmbHeaderCellBgColor.Name = "cmbHeaderCellBgColor"
        Me.cmbHeaderCellBgColor.Size = New System.Drawing.Size(228, 25)
        Me.cmbHeaderCellBgColor.TabIndex = 15
        '
        'pnlEmailSMS
        '
        Me.pnlEmailSMS.Controls.Add(Me.txtEmailSMSTimeDelay)
        Me.pnlEmailSMS.Controls.Add(Me.Label2)
        Me.pnlEmailSMS.Controls.Add(Me.Label3)
        Me.pnlEmailSMS.Location = New System.Drawing.Point(141, 421)
        Me.pnlEmailSMS.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.pnlEmailSMS.Name = "pnlEmailSMS"
        Me.pnlEmailSMS.Size = New System.Drawing.Size(435, 33)
        Me.pnlEmailSMS.TabIndex = 160
        Me.pnlEmailSMS.Visible = False
        '
        'txtEmailSMSTimeDelay
        '
        Me.txtEmailSMSTimeDelay.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEmailSMSTimeDelay.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmailSMSTimeDelay.Location = New System.Drawing.Point(158, 6)
        Me.txtEmailSMSTimeDelay.MaxLength = 3
        Me.txtEmailSMSTimeDelay.Name = "txtEmailSMSTimeDelay"
        Me.txtEmailSMSTimeDelay.Size = New System.Drawing.Size(59, 22)
        Me.txtEmailSMSTimeDelay.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(4, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(155, 16)
        Me.Label2.TabIndex = 155
        Me.Label2.Text = "Email SMS Time Delay *"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(222, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(168, 16)
        Me.Label3.TabIndex = 155
        Me.Label3.Text = "Minutes ( Min 1 to Max 999 )"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdBrowseLogo
        '
        Me.cmdBrowseLogo.BackColor = System.Drawing.Color.Transparent
        Me.cmdBrowseLogo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdBrowseLogo.FlatAppearance.BorderSize = 0
        Me.cmdBrowseLogo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBrowseLogo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBrowseLogo.ForeColor = System.Drawing.Color.Black
        Me.cmdBrowseLogo.Image = CType(resources.GetObject("cmdBrowseLogo.Image"), System.Drawing.Image)
        Me.cmdBrowseLogo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdBrowseLogo.Location = New System.Drawing.Point(898, 11)
        Me.cmdBrowseLogo.Name = "cmdBrowseLogo"
        Me.cmdBrowseLogo.Size = New System.Drawing.Size(132, 32)
        Me.cmdBrowseLogo.TabIndex = 2
        Me.cmdBrowseLogo.Text = "&Browse Logo"
        Me.cmdBrowseLogo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdBrowseLogo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdBrowseLogo, "BROWSE LOGO")
        Me.cmdBrowseLogo.UseVisualStyleBackColor = False
        '
        'chkDisplayLogo
        '
        Me.chkDisplayLogo.AutoSize = True
        Me.chkDisplayLogo.Checked = True
        Me.chkDisplayLogo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDisplayLogo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDisplayLogo.Location = New System.Drawing.Point(892, 75)
        Me.chkDisplayLogo.Name = "chkDisplayLogo"
        Me.chkDisplayLogo.Size = New System.Drawing.Size(119, 20)
        Me.chkDisplayLogo.TabIndex = 3
        Me.chkDisplayLogo.Text = "Display Logo"
        Me.ToolTip1.SetToolTip(Me.chkDisplayLogo, "Check to Display LOGO")
        Me.chkDisplayLogo.UseVisualStyleBackColor = True
        '
        'cmbAutoLogoutTime
        '
        Me.cmbAutoLogoutTime.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbAutoLogoutTime.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAutoLogoutTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAutoLogoutTime.FormattingEnabled = True
        Me.cmbAutoLogoutTime.Items.AddRange(New Object() {"5", "10", "15", "30", "60", "120", "240"})
        Me.cmbAutoLogoutTime.Location = New System.Drawing.Point(393, 188)
        Me.cmbAutoLogoutTime.Name = "cmbAutoLogoutTime"
        Me.cmbAutoLogoutTime.Size = New System.Drawing.Size(98, 24)
        Me.cmbAutoLogoutTime.TabIndex = 13
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(268, 192)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(121, 16)
        Me.Label33.TabIndex = 158
        Me.Label33.Text = "Auto Logout Time *"
        '
        'cmdHMIFilePath1
        '
        Me.cmdHMIFilePath1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdHMIFilePath1.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.cmdHMIFilePath1.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Silver
        Me.cmdHMIFilePath1.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.cmdHMIFilePath1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdHMIFilePath1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHMIFilePath1.Image = CType(resources.GetObject("cmdHMIFilePath1.Image"), System.Drawing.Image)
        Me.cmdHMIFilePath1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdHMIFilePath1.Location = New System.Drawing.Point(653, 147)
        Me.cmdHMIFilePath1.Name = "cmdHMIFilePath1"
        Me.cmdHMIFilePath1.Size = New System.Drawing.Size(154, 32)
        Me.cmdHMIFilePath1.TabIndex = 11
        Me.cmdHMIFilePath1.Text = "Select &Folder Path"
        Me.cmdHMIFilePath1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdHMIFilePath1.UseVisualStyleBackColor = True
        '
        'hdnRecordKeyId
        '
        Me.hdnRecordKeyId.Location = New System.Drawing.Point(915, 160)
        Me.hdnRecordKeyId.Name = "hdnRecordKeyId"
        Me.hdnRecordKeyId.Size = New System.Drawing.Size(100, 20)
        Me.hdnRecordKeyId.TabIndex = 13
        Me.hdnRecordKeyId.Visible = False
        '
        'txtAutoDatabaseBackupPath
        '
        Me.txtAutoDatabaseBackupPath.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAutoDatabaseBackupPath.Enabled = False
        Me.txtAutoDatabaseBackupPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAutoDatabaseBackupPath.Location = New System.Drawing.Point(141, 154)
        Me.txtAutoDatabaseBackupPath.MaxLength = 250
        Me.txtAutoDatabaseBackupPath.Name = "txtAutoDatabaseBackupPath"
        Me.txtAutoDatabaseBackupPath.Size = New System.Drawing.Size(507, 22)
        Me.txtAutoDatabaseBackupPath.TabIndex = 10
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(20, 156)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(114, 16)
        Me.Label32.TabIndex = 155
        Me.Label32.Text = "Auto DB Backup *"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDownloadTime
        '
        Me.lblDownloadTime.AutoSize = True
        Me.lblDownloadTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDownloadTime.Location = New System.Drawing.Point(496, 192)
        Me.lblDownloadTime.Name = "lblDownloadTime"
        Me.lblDownloadTime.Size = New System.Drawing.Size(88, 16)
        Me.lblDownloadTime.TabIndex = 151
        Me.lblDownloadTime.Text = "Backup Time"
        '
        'lblUserLockCount
        '
        Me.lblUserLockCount.AutoSize = True
        Me.lblUserLockCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserLockCount.Location = New System.Drawing.Point(22, 192)
        Me.lblUserLockCount.Name = "lblUserLockCount"
        Me.lblUserLockCount.Size = New System.Drawing.Size(114, 16)
        Me.lblUserLockCount.TabIndex = 150
        Me.lblUserLockCount.Text = "User Lock Count *"
        '
        'cmbUserLockCount
        '
        Me.cmbUserLockCount.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbUserLockCount.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUserLockCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbUserLockCount.FormattingEnabled = True
        Me.cmbUserLockCount.Location = New System.Drawing.Point(141, 188)
        Me.cmbUserLockCount.Name = "cmbUserLockCount"
        Me.cmbUserLockCount.Size = New System.Drawing.Size(108, 24)
        Me.cmbUserLockCount.TabIndex = 12
        '
        'txtFooterNote
        '
        Me.txtFooterNote.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFooterNote.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFooterNote.Location = New System.Drawing.Point(141, 119)
        Me.txtFooterNote.MaxLength = 250
        Me.txtFooterNote.Name = "txtFooterNote"
        Me.txtFooterNote.Size = New System.Drawing.Size(507, 22)
        Me.txtFooterNote.TabIndex = 8
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(46, 121)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(87, 16)
        Me.Label18.TabIndex = 148
        Me.Label18.Text = "Footer Note *"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHeaderNote
        '
        Me.txtHeaderNote.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtHeaderNote.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHeaderNote.Location = New System.Drawing.Point(141, 84)
        Me.txtHeaderNote.MaxLength = 250
        Me.txtHeaderNote.Name = "txtHeaderNote"
        Me.txtHeaderNote.Size = New System.Drawing.Size(507, 22)
        Me.txtHeaderNote.TabIndex = 6
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(39, 86)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(94, 16)
        Me.Label28.TabIndex = 147
        Me.Label28.Text = "Header Note *"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(12, 51)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(123, 16)
        Me.Label29.TabIndex = 146
        Me.Label29.Text = "Department Name*"
        '
        'txtDepartmentName
        '
        Me.txtDepartmentName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDepartmentName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDepartmentName.Location = New System.Drawing.Point(141, 49)
        Me.txtDepartmentName.MaxLength = 50
        Me.txtDepartmentName.Name = "txtDepartmentName"
        Me.txtDepartmentName.Size = New System.Drawing.Size(365, 22)
        Me.txtDepartmentName.TabIndex = 4
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(895, 49)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(82, 13)
        Me.Label13.TabIndex = 141
        Me.Label13.Text = "200 px x 100 px"
        '
        'pictLogo
        '
        Me.pictLogo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pictLogo.Location = New System.Drawing.Point(686, 13)
        Me.pictLogo.Name = "pictLogo"
        Me.pictLogo.Size = New System.Drawing.Size(200, 100)
        Me.pictLogo.TabIndex = 140
        Me.pictLogo.TabStop = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(839, 144)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(166, 16)
        Me.Label8.TabIndex = 76
        Me.Label8.Text = "Report Display DateTime*"
        Me.Label8.Visible = False
        '
        'cmbRptDisplayDateTime
        '
        Me.cmbRptDisplayDateTime.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRptDisplayDateTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbRptDisplayDateTime.FormattingEnabled = True
        Me.cmbRptDisplayDateTime.Location = New System.Drawing.Point(817, 118)
        Me.cmbRptDisplayDateTime.Name = "cmbRptDisplayDateTime"
        Me.cmbRptDisplayDateTime.Size = New System.Drawing.Size(98, 24)
        Me.cmbRptDisplayDateTime.TabIndex = 12
        Me.cmbRptDisplayDateTime.Visible = False
        '
        'txtCompanyCode
        '
        Me.txtCompanyCode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCompanyCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCompanyCode.Location = New System.Drawing.Point(902, 229)
        Me.txtCompanyCode.MaxLength = 5
        Me.txtCompanyCode.Name = "txtCompanyCode"
        Me.txtCompanyCode.Size = New System.Drawing.Size(91, 22)
        Me.txtCompanyCode.TabIndex = 1
        Me.txtCompanyCode.Visible = False
        '
        'txtCompanyName
        '
        Me.txtCompanyName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCompanyName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCompanyName.Location = New System.Drawing.Point(141, 14)
        Me.txtCompanyName.MaxLength = 150
        Me.txtCompanyName.Name = "txtCompanyName"
        Me.txtCompanyName.Size = New System.Drawing.Size(365, 22)
        Me.txtCompanyName.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(22, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(111, 16)
        Me.Label1.TabIndex = 54
        Me.Label1.Text = "Company Name*"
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
        Me.cmdClose.Location = New System.Drawing.Point(502, 479)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(85, 40)
        Me.cmdClose.TabIndex = 1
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
        Me.cmdSave.Location = New System.Drawing.Point(419, 479)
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
        Me.grpSaveClose.Location = New System.Drawing.Point(236, 638)
        Me.grpSaveClose.Name = "grpSaveClose"
        Me.grpSaveClose.Size = New System.Drawing.Size(212, 52)
        Me.grpSaveClose.TabIndex = 134
        Me.grpSaveClose.TabStop = False
        '
        'ApplicationSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1058, 522)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.grpSaveClose)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ApplicationSettings"
        Me.Text = "APPLICATION SETTINGS"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.pnlEmailSMS.ResumeLayout(False)
        Me.pnlEmailSMS.PerformLayout()
        CType(Me.pictLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbAutoLogoutTime As System.Windows.Forms.ComboBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents cmdHMIFilePath1 As System.Windows.Forms.Button
    Friend WithEvents txtAutoDatabaseBackupPath As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents lblDownloadTime As System.Windows.Forms.Label
    Friend WithEvents lblUserLockCount As System.Windows.Forms.Label
    Friend WithEvents cmbUserLockCount As System.Windows.Forms.ComboBox
    Friend WithEvents txtFooterNote As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtHeaderNote As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents txtDepartmentName As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents pictLogo As System.Windows.Forms.PictureBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmbRptDisplayDateTime As System.Windows.Forms.ComboBox
    Friend WithEvents txtCompanyCode As System.Windows.Forms.TextBox
    Friend WithEvents txtCompanyName As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents hdnRecordKeyId As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents grpSaveClose As System.Windows.Forms.GroupBox
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents hdnDatabaseAutoBackupTime As System.Windows.Forms.TextBox
    Friend WithEvents chkDisplayLogo As System.Windows.Forms.CheckBox
    Friend WithEvents cmdBrowseLogo As System.Windows.Forms.Button
    Friend WithEvents pnlEmailSMS As System.Windows.Forms.Panel
    Friend WithEvents txtEmailSMSTimeDelay As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbHeaderCellBgColor As System.Windows.Forms.ComboBox
    Friend WithEvents cmdHeaderCellFont As System.Windows.Forms.Button
    Friend WithEvents cmdFooterFont As System.Windows.Forms.Button
    Friend WithEvents cmdHeaderFont As System.Windows.Forms.Button
    Friend WithEvents cmdDeparmentFont As System.Windows.Forms.Button
    Friend WithEvents cmdCompanyFont As System.Windows.Forms.Button
    Friend WithEvents cmdContentFont As System.Windows.Forms.Button
    Friend WithEvents lblLogDateTimeFormat As System.Windows.Forms.Label
    Friend WithEvents cmbTime As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbYYYY As System.Windows.Forms.ComboBox
    Friend WithEvents cmbMMSP As System.Windows.Forms.ComboBox
    Friend WithEvents cmbMM As System.Windows.Forms.ComboBox
    Friend WithEvents cmbDDSP As System.Windows.Forms.ComboBox
    Friend WithEvents cmbDD As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtHeaderFont As System.Windows.Forms.TextBox
    Friend WithEvents txtReportNameFont As System.Windows.Forms.TextBox
    Friend WithEvents txtFooterFont As System.Windows.Forms.TextBox
    Friend WithEvents txtDeparmentFont As System.Windows.Forms.TextBox
    Friend WithEvents txtCompanyFont As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents lblAuditDateTimeFormat As System.Windows.Forms.Label
    Friend WithEvents cmbADD As System.Windows.Forms.ComboBox
    Friend WithEvents cmbATime As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cmbADDSP As System.Windows.Forms.ComboBox
    Friend WithEvents cmbAYYYY As System.Windows.Forms.ComboBox
    Friend WithEvents cmbAMM As System.Windows.Forms.ComboBox
    Friend WithEvents cmbAMMSP As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtHeaderSectionFont As System.Windows.Forms.TextBox
    Friend WithEvents txtHeaderCellFont As System.Windows.Forms.TextBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents cmdHeaderSectionFont As System.Windows.Forms.Button
    Friend WithEvents cmdReportNameFont As System.Windows.Forms.Button
    Friend WithEvents txtContentFont As System.Windows.Forms.TextBox
    Friend WithEvents dtpBackupTime As System.Windows.Forms.DateTimePicker
End Class
