<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Data_Log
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Data_Log))
    Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Me.Panel1 = New System.Windows.Forms.Panel()
    Me.gridDataLog = New System.Windows.Forms.DataGridView()
    Me.cmbEquipmentName = New System.Windows.Forms.ComboBox()
    Me.hdnType = New System.Windows.Forms.TextBox()
    Me.Panel2 = New System.Windows.Forms.Panel()
    Me.cmdClose = New System.Windows.Forms.Button()
    Me.cmdRADataLog = New System.Windows.Forms.Button()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.Label6 = New System.Windows.Forms.Label()
    Me.txtComments = New System.Windows.Forms.TextBox()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.txtPassword = New System.Windows.Forms.TextBox()
    Me.txtLoginName = New System.Windows.Forms.TextBox()
    Me.Label4 = New System.Windows.Forms.Label()
    Me.pnlSearch = New System.Windows.Forms.Panel()
    Me.cmdCloseSearch = New System.Windows.Forms.Button()
    Me.grdSearch = New System.Windows.Forms.DataGridView()
    Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
    Me.Panel1.SuspendLayout()
    CType(Me.gridDataLog, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.Panel2.SuspendLayout()
    Me.pnlSearch.SuspendLayout()
    CType(Me.grdSearch, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'Panel1
    '
    Me.Panel1.BackColor = System.Drawing.Color.Transparent
    Me.Panel1.Controls.Add(Me.gridDataLog)
    Me.Panel1.Controls.Add(Me.cmbEquipmentName)
    Me.Panel1.Controls.Add(Me.hdnType)
    Me.Panel1.Controls.Add(Me.Panel2)
    Me.Panel1.Controls.Add(Me.Label2)
    Me.Panel1.Controls.Add(Me.Label6)
    Me.Panel1.Controls.Add(Me.txtComments)
    Me.Panel1.Controls.Add(Me.Label1)
    Me.Panel1.Controls.Add(Me.txtPassword)
    Me.Panel1.Controls.Add(Me.txtLoginName)
    Me.Panel1.Controls.Add(Me.Label4)
    Me.Panel1.Location = New System.Drawing.Point(-1, 10)
    Me.Panel1.Name = "Panel1"
    Me.Panel1.Size = New System.Drawing.Size(713, 517)
    Me.Panel1.TabIndex = 0
    '
    'gridDataLog
    '
    Me.gridDataLog.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.gridDataLog.Location = New System.Drawing.Point(21, 53)
    Me.gridDataLog.Name = "gridDataLog"
    Me.gridDataLog.Size = New System.Drawing.Size(667, 219)
    Me.gridDataLog.TabIndex = 166
    '
    'cmbEquipmentName
    '
    Me.cmbEquipmentName.Cursor = System.Windows.Forms.Cursors.Hand
    Me.cmbEquipmentName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmbEquipmentName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cmbEquipmentName.FormattingEnabled = True
    Me.cmbEquipmentName.Location = New System.Drawing.Point(152, 10)
    Me.cmbEquipmentName.Name = "cmbEquipmentName"
    Me.cmbEquipmentName.Size = New System.Drawing.Size(255, 24)
    Me.cmbEquipmentName.TabIndex = 165
    '
    'hdnType
    '
    Me.hdnType.Location = New System.Drawing.Point(658, 17)
    Me.hdnType.Name = "hdnType"
    Me.hdnType.Size = New System.Drawing.Size(38, 20)
    Me.hdnType.TabIndex = 164
    Me.hdnType.Visible = False
    '
    'Panel2
    '
    Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(108, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(223, Byte), Integer))
    Me.Panel2.Controls.Add(Me.cmdClose)
    Me.Panel2.Controls.Add(Me.cmdRADataLog)
    Me.Panel2.Location = New System.Drawing.Point(0, 463)
    Me.Panel2.Name = "Panel2"
    Me.Panel2.Size = New System.Drawing.Size(930, 53)
    Me.Panel2.TabIndex = 8
    '
    'cmdClose
    '
    Me.cmdClose.BackColor = System.Drawing.Color.Transparent
    Me.cmdClose.Cursor = System.Windows.Forms.Cursors.Hand
    Me.cmdClose.FlatAppearance.BorderSize = 0
    Me.cmdClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.cmdClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cmdClose.ForeColor = System.Drawing.Color.White
    Me.cmdClose.Image = CType(resources.GetObject("cmdClose.Image"), System.Drawing.Image)
    Me.cmdClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.cmdClose.Location = New System.Drawing.Point(355, 3)
    Me.cmdClose.Name = "cmdClose"
    Me.cmdClose.Size = New System.Drawing.Size(97, 47)
    Me.cmdClose.TabIndex = 9
    Me.cmdClose.Text = "&Close"
    Me.cmdClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
    Me.cmdClose.UseVisualStyleBackColor = False
    '
    'cmdRADataLog
    '
    Me.cmdRADataLog.BackColor = System.Drawing.Color.Transparent
    Me.cmdRADataLog.Cursor = System.Windows.Forms.Cursors.Hand
    Me.cmdRADataLog.FlatAppearance.BorderSize = 0
    Me.cmdRADataLog.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.cmdRADataLog.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cmdRADataLog.ForeColor = System.Drawing.Color.White
    Me.cmdRADataLog.Image = CType(resources.GetObject("cmdRADataLog.Image"), System.Drawing.Image)
    Me.cmdRADataLog.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.cmdRADataLog.Location = New System.Drawing.Point(227, 2)
    Me.cmdRADataLog.Name = "cmdRADataLog"
    Me.cmdRADataLog.Size = New System.Drawing.Size(106, 49)
    Me.cmdRADataLog.TabIndex = 8
    Me.cmdRADataLog.Text = "Review"
    Me.cmdRADataLog.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
    Me.ToolTip1.SetToolTip(Me.cmdRADataLog, "Review")
    Me.cmdRADataLog.UseVisualStyleBackColor = False
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label2.ForeColor = System.Drawing.Color.Black
    Me.Label2.Location = New System.Drawing.Point(18, 14)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(126, 16)
    Me.Label2.TabIndex = 158
    Me.Label2.Text = "Equipment Name"
    '
    'Label6
    '
    Me.Label6.AutoSize = True
    Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label6.ForeColor = System.Drawing.Color.Black
    Me.Label6.Location = New System.Drawing.Point(52, 353)
    Me.Label6.Name = "Label6"
    Me.Label6.Size = New System.Drawing.Size(86, 16)
    Me.Label6.TabIndex = 92
    Me.Label6.Text = "Comments*"
    '
    'txtComments
    '
    Me.txtComments.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.txtComments.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtComments.Location = New System.Drawing.Point(146, 353)
    Me.txtComments.MaxLength = 250
    Me.txtComments.Multiline = True
    Me.txtComments.Name = "txtComments"
    Me.txtComments.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
    Me.txtComments.Size = New System.Drawing.Size(304, 98)
    Me.txtComments.TabIndex = 7
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label1.ForeColor = System.Drawing.Color.Black
    Me.Label1.Location = New System.Drawing.Point(22, 323)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(116, 16)
    Me.Label1.TabIndex = 81
    Me.Label1.Text = "Login Pasword*"
    '
    'txtPassword
    '
    Me.txtPassword.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.txtPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtPassword.Location = New System.Drawing.Point(145, 320)
    Me.txtPassword.MaxLength = 15
    Me.txtPassword.Name = "txtPassword"
    Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
    Me.txtPassword.Size = New System.Drawing.Size(188, 22)
    Me.txtPassword.TabIndex = 6
    '
    'txtLoginName
    '
    Me.txtLoginName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.txtLoginName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtLoginName.Location = New System.Drawing.Point(145, 290)
    Me.txtLoginName.MaxLength = 20
    Me.txtLoginName.Name = "txtLoginName"
    Me.txtLoginName.ReadOnly = True
    Me.txtLoginName.Size = New System.Drawing.Size(188, 22)
    Me.txtLoginName.TabIndex = 5
    '
    'Label4
    '
    Me.Label4.AutoSize = True
    Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label4.ForeColor = System.Drawing.Color.Black
    Me.Label4.Location = New System.Drawing.Point(41, 293)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(97, 16)
    Me.Label4.TabIndex = 80
    Me.Label4.Text = "Login Name*"
    '
    'pnlSearch
    '
    Me.pnlSearch.BackColor = System.Drawing.Color.Transparent
    Me.pnlSearch.Controls.Add(Me.cmdCloseSearch)
    Me.pnlSearch.Controls.Add(Me.grdSearch)
    Me.pnlSearch.Location = New System.Drawing.Point(12, 12)
    Me.pnlSearch.Name = "pnlSearch"
    Me.pnlSearch.Size = New System.Drawing.Size(760, 478)
    Me.pnlSearch.TabIndex = 2
    '
    'cmdCloseSearch
    '
    Me.cmdCloseSearch.FlatAppearance.BorderSize = 0
    Me.cmdCloseSearch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.cmdCloseSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cmdCloseSearch.Image = CType(resources.GetObject("cmdCloseSearch.Image"), System.Drawing.Image)
    Me.cmdCloseSearch.Location = New System.Drawing.Point(706, 1)
    Me.cmdCloseSearch.Name = "cmdCloseSearch"
    Me.cmdCloseSearch.Size = New System.Drawing.Size(45, 34)
    Me.cmdCloseSearch.TabIndex = 58
    Me.cmdCloseSearch.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
    Me.ToolTip1.SetToolTip(Me.cmdCloseSearch, "CLOSE SEARCH")
    Me.cmdCloseSearch.UseVisualStyleBackColor = True
    '
    'grdSearch
    '
    Me.grdSearch.AllowUserToAddRows = False
    Me.grdSearch.AllowUserToDeleteRows = False
    Me.grdSearch.AllowUserToResizeColumns = False
    Me.grdSearch.AllowUserToResizeRows = False
    DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
    DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.grdSearch.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
    Me.grdSearch.BackgroundColor = System.Drawing.Color.MistyRose
    DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
    DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
    DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
    Me.grdSearch.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
    Me.grdSearch.ColumnHeadersHeight = 25
    Me.grdSearch.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
    Me.grdSearch.Cursor = System.Windows.Forms.Cursors.Hand
    DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
    DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
    DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
    Me.grdSearch.DefaultCellStyle = DataGridViewCellStyle3
    Me.grdSearch.Location = New System.Drawing.Point(8, 40)
    Me.grdSearch.MultiSelect = False
    Me.grdSearch.Name = "grdSearch"
    DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
    DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
    DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
    Me.grdSearch.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
    DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.grdSearch.RowsDefaultCellStyle = DataGridViewCellStyle5
    Me.grdSearch.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
    Me.grdSearch.Size = New System.Drawing.Size(745, 433)
    Me.grdSearch.TabIndex = 57
    '
    'Data_Log
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(712, 526)
    Me.Controls.Add(Me.Panel1)
    Me.Controls.Add(Me.pnlSearch)
    Me.DoubleBuffered = True
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "Data_Log"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "REVIEW DATA LOG"
    Me.Panel1.ResumeLayout(False)
    Me.Panel1.PerformLayout()
    CType(Me.gridDataLog, System.ComponentModel.ISupportInitialize).EndInit()
    Me.Panel2.ResumeLayout(False)
    Me.pnlSearch.ResumeLayout(False)
    CType(Me.grdSearch, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents Panel1 As System.Windows.Forms.Panel
  Friend WithEvents pnlSearch As System.Windows.Forms.Panel
  Friend WithEvents grdSearch As System.Windows.Forms.DataGridView
  Friend WithEvents cmdCloseSearch As System.Windows.Forms.Button
  Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents txtPassword As System.Windows.Forms.TextBox
  Friend WithEvents txtLoginName As System.Windows.Forms.TextBox
  Friend WithEvents Label4 As System.Windows.Forms.Label
  Friend WithEvents txtComments As System.Windows.Forms.TextBox
  Friend WithEvents Label6 As System.Windows.Forms.Label
  Friend WithEvents cmbDeviceId As System.Windows.Forms.Label
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents cmdRADataLog As System.Windows.Forms.Button
  Friend WithEvents Panel2 As System.Windows.Forms.Panel
  Friend WithEvents cmdClose As System.Windows.Forms.Button
  Friend WithEvents hdnType As System.Windows.Forms.TextBox
  Friend WithEvents cmbEquipmentName As System.Windows.Forms.ComboBox
  Friend WithEvents gridDataLog As System.Windows.Forms.DataGridView
End Class
