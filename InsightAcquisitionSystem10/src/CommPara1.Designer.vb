<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CommPara1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CommPara1))
        lblFormName = New Label()
        Label21 = New Label()
        pnlSQL = New Panel()
        GroupBox1 = New GroupBox()
        txtRecordId = New TextBox()
        lstAccessibleDevice = New ListBox()
        Label1 = New Label()
        cmbComPort = New ComboBox()
        cmbStopBits = New ComboBox()
        cmbDataBits = New ComboBox()
        cmbParity = New ComboBox()
        cmbBaudRate = New ComboBox()
        Label5 = New Label()
        Label6 = New Label()
        Label9 = New Label()
        Label7 = New Label()
        Label8 = New Label()
        ToolTip1 = New ToolTip(components)
        pnlSQL.SuspendLayout()
        GroupBox1.SuspendLayout()
        SuspendLayout()
        ' 
        ' lblFormName
        ' 
        lblFormName.Font = New Font("Microsoft Sans Serif", 15.75F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lblFormName.Location = New Point(12, 2)
        lblFormName.Name = "lblFormName"
        lblFormName.Size = New Size(292, 57)
        lblFormName.TabIndex = 1
        lblFormName.Text = "Tag Path*"
        lblFormName.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' Label21
        ' 
        Label21.BackColor = Color.Black
        Label21.Location = New Point(11, 66)
        Label21.Name = "Label21"
        Label21.Size = New Size(932, 2)
        Label21.TabIndex = 2
        Label21.Text = "Label21"
        ' 
        ' pnlSQL
        ' 
        pnlSQL.Controls.Add(txtRecordId)
        pnlSQL.Controls.Add(GroupBox1)
        pnlSQL.Location = New Point(4, 73)
        pnlSQL.Name = "pnlSQL"
        pnlSQL.Size = New Size(946, 343)
        pnlSQL.TabIndex = 3
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(lstAccessibleDevice)
        GroupBox1.Controls.Add(Label1)
        GroupBox1.Controls.Add(cmbComPort)
        GroupBox1.Controls.Add(cmbStopBits)
        GroupBox1.Controls.Add(cmbDataBits)
        GroupBox1.Controls.Add(cmbParity)
        GroupBox1.Controls.Add(cmbBaudRate)
        GroupBox1.Controls.Add(Label5)
        GroupBox1.Controls.Add(Label6)
        GroupBox1.Controls.Add(Label9)
        GroupBox1.Controls.Add(Label7)
        GroupBox1.Controls.Add(Label8)
        GroupBox1.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        GroupBox1.Location = New Point(6, 3)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New Size(428, 335)
        GroupBox1.TabIndex = 3
        GroupBox1.TabStop = False
        ' 
        ' txtRecordId
        ' 
        txtRecordId.Cursor = Cursors.Hand
        txtRecordId.Font = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txtRecordId.Location = New Point(732, 71)
        txtRecordId.Name = "txtRecordId"
        txtRecordId.Size = New Size(71, 22)
        txtRecordId.TabIndex = 85
        txtRecordId.Visible = False
        ' 
        ' lstAccessibleDevice
        ' 
        lstAccessibleDevice.Font = New Font("Microsoft Sans Serif", 9.75F)
        lstAccessibleDevice.FormattingEnabled = True
        lstAccessibleDevice.ItemHeight = 16
        lstAccessibleDevice.Location = New Point(164, 221)
        lstAccessibleDevice.Name = "lstAccessibleDevice"
        lstAccessibleDevice.SelectionMode = SelectionMode.MultiSimple
        lstAccessibleDevice.Size = New Size(241, 100)
        lstAccessibleDevice.TabIndex = 99
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Font = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label1.ForeColor = Color.Black
        Label1.Location = New Point(34, 221)
        Label1.Name = "Label1"
        Label1.Size = New Size(129, 16)
        Label1.TabIndex = 98
        Label1.Text = "Accessible Device *"
        ' 
        ' cmbComPort
        ' 
        cmbComPort.DropDownStyle = ComboBoxStyle.DropDownList
        cmbComPort.Font = New Font("Microsoft Sans Serif", 9.75F)
        cmbComPort.FormattingEnabled = True
        cmbComPort.Location = New Point(164, 25)
        cmbComPort.Name = "cmbComPort"
        cmbComPort.Size = New Size(241, 24)
        cmbComPort.TabIndex = 88
        ' 
        ' cmbStopBits
        ' 
        cmbStopBits.DropDownStyle = ComboBoxStyle.DropDownList
        cmbStopBits.Font = New Font("Microsoft Sans Serif", 9.75F)
        cmbStopBits.FormattingEnabled = True
        cmbStopBits.Location = New Point(164, 182)
        cmbStopBits.Name = "cmbStopBits"
        cmbStopBits.Size = New Size(241, 24)
        cmbStopBits.TabIndex = 92
        ' 
        ' cmbDataBits
        ' 
        cmbDataBits.DropDownStyle = ComboBoxStyle.DropDownList
        cmbDataBits.Font = New Font("Microsoft Sans Serif", 9.75F)
        cmbDataBits.FormattingEnabled = True
        cmbDataBits.Location = New Point(164, 142)
        cmbDataBits.Name = "cmbDataBits"
        cmbDataBits.Size = New Size(241, 24)
        cmbDataBits.TabIndex = 91
        ' 
        ' cmbParity
        ' 
        cmbParity.DropDownStyle = ComboBoxStyle.DropDownList
        cmbParity.Font = New Font("Microsoft Sans Serif", 9.75F)
        cmbParity.FormattingEnabled = True
        cmbParity.Location = New Point(164, 64)
        cmbParity.Name = "cmbParity"
        cmbParity.Size = New Size(241, 24)
        cmbParity.TabIndex = 90
        ' 
        ' cmbBaudRate
        ' 
        cmbBaudRate.DropDownStyle = ComboBoxStyle.DropDownList
        cmbBaudRate.Font = New Font("Microsoft Sans Serif", 9.75F)
        cmbBaudRate.FormattingEnabled = True
        cmbBaudRate.Location = New Point(164, 103)
        cmbBaudRate.Name = "cmbBaudRate"
        cmbBaudRate.Size = New Size(241, 24)
        cmbBaudRate.TabIndex = 89
        ' 
        ' Label5
        ' 
        Label5.AutoSize = True
        Label5.Font = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label5.ForeColor = Color.Black
        Label5.Location = New Point(94, 186)
        Label5.Name = "Label5"
        Label5.Size = New Size(69, 16)
        Label5.TabIndex = 97
        Label5.Text = "Stop Bits *"
        ' 
        ' Label6
        ' 
        Label6.AutoSize = True
        Label6.Font = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label6.ForeColor = Color.Black
        Label6.Location = New Point(93, 146)
        Label6.Name = "Label6"
        Label6.Size = New Size(70, 16)
        Label6.TabIndex = 96
        Label6.Text = "Data Bits *"
        ' 
        ' Label9
        ' 
        Label9.AutoSize = True
        Label9.Font = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label9.ForeColor = Color.Black
        Label9.Location = New Point(83, 107)
        Label9.Name = "Label9"
        Label9.Size = New Size(80, 16)
        Label9.TabIndex = 95
        Label9.Text = "Baud Rate *"
        ' 
        ' Label7
        ' 
        Label7.AutoSize = True
        Label7.Font = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label7.ForeColor = Color.Black
        Label7.Location = New Point(28, 28)
        Label7.Name = "Label7"
        Label7.Size = New Size(135, 16)
        Label7.TabIndex = 94
        Label7.Text = "Communication Port *"
        ' 
        ' Label8
        ' 
        Label8.AutoSize = True
        Label8.Font = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label8.ForeColor = Color.Black
        Label8.Location = New Point(113, 68)
        Label8.Name = "Label8"
        Label8.Size = New Size(50, 16)
        Label8.TabIndex = 93
        Label8.Text = "Parity *"
        ' 
        ' ToolTip1
        ' 
        ToolTip1.IsBalloon = True
        ' 
        ' CommPara1
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(957, 418)
        Controls.Add(pnlSQL)
        Controls.Add(Label21)
        Controls.Add(lblFormName)
        Icon = CType(resources.GetObject("$this.Icon"), Icon)
        Name = "CommPara1"
        Text = "Communication Parameter"
        pnlSQL.ResumeLayout(False)
        pnlSQL.PerformLayout()
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        ResumeLayout(False)
    End Sub

    Friend WithEvents lblFormName As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents pnlSQL As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lstAccessibleDevice As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbComPort As System.Windows.Forms.ComboBox
    Friend WithEvents cmbStopBits As System.Windows.Forms.ComboBox
    Friend WithEvents cmbDataBits As System.Windows.Forms.ComboBox
    Friend WithEvents cmbParity As System.Windows.Forms.ComboBox
    Friend WithEvents cmbBaudRate As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents txtRecordId As System.Windows.Forms.TextBox
End Class
