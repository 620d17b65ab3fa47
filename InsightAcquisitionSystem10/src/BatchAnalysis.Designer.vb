<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BatchAnalysis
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BatchAnalysis))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.BtnAlarmLog = New System.Windows.Forms.Button()
        Me.cmdSearch = New System.Windows.Forms.Button()
        Me.lstBatchNo = New System.Windows.Forms.ListBox()
        Me.cmbEquipmentName = New System.Windows.Forms.ComboBox()
        Me.lblLoginName = New System.Windows.Forms.Label()
        Me.txtFromDate = New System.Windows.Forms.DateTimePicker()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtToDate = New System.Windows.Forms.DateTimePicker()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.BtnReport = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BatchId = New System.Windows.Forms.TextBox()
        Me.cmdPlotGraph = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmdPlotGraph)
        Me.GroupBox1.Controls.Add(Me.BtnAlarmLog)
        Me.GroupBox1.Controls.Add(Me.cmdSearch)
        Me.GroupBox1.Controls.Add(Me.lstBatchNo)
        Me.GroupBox1.Controls.Add(Me.cmbEquipmentName)
        Me.GroupBox1.Controls.Add(Me.lblLoginName)
        Me.GroupBox1.Controls.Add(Me.txtFromDate)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.txtToDate)
        Me.GroupBox1.Controls.Add(Me.cmdClose)
        Me.GroupBox1.Controls.Add(Me.BtnReport)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(5, -1)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(771, 376)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'BtnAlarmLog
        '
        Me.BtnAlarmLog.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnAlarmLog.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.BtnAlarmLog.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Silver
        Me.BtnAlarmLog.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.BtnAlarmLog.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnAlarmLog.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnAlarmLog.Image = CType(resources.GetObject("BtnAlarmLog.Image"), System.Drawing.Image)
        Me.BtnAlarmLog.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.BtnAlarmLog.Location = New System.Drawing.Point(196, 311)
        Me.BtnAlarmLog.Name = "BtnAlarmLog"
        Me.BtnAlarmLog.Size = New System.Drawing.Size(164, 39)
        Me.BtnAlarmLog.TabIndex = 147
        Me.BtnAlarmLog.Text = "&View Alarm Report"
        Me.BtnAlarmLog.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnAlarmLog.UseVisualStyleBackColor = True
        '
        'cmdSearch
        '
        Me.cmdSearch.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSearch.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.cmdSearch.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Silver
        Me.cmdSearch.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.cmdSearch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSearch.Image = CType(resources.GetObject("cmdSearch.Image"), System.Drawing.Image)
        Me.cmdSearch.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cmdSearch.Location = New System.Drawing.Point(365, 47)
        Me.cmdSearch.Name = "cmdSearch"
        Me.cmdSearch.Size = New System.Drawing.Size(87, 39)
        Me.cmdSearch.TabIndex = 146
        Me.cmdSearch.Text = "&Search"
        Me.cmdSearch.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdSearch.UseVisualStyleBackColor = True
        '
        'lstBatchNo
        '
        Me.lstBatchNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstBatchNo.FormattingEnabled = True
        Me.lstBatchNo.ItemHeight = 16
        Me.lstBatchNo.Location = New System.Drawing.Point(104, 93)
        Me.lstBatchNo.Name = "lstBatchNo"
        Me.lstBatchNo.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstBatchNo.Size = New System.Drawing.Size(255, 212)
        Me.lstBatchNo.TabIndex = 4
        '
        'cmbEquipmentName
        '
        Me.cmbEquipmentName.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbEquipmentName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEquipmentName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbEquipmentName.FormattingEnabled = True
        Me.cmbEquipmentName.Location = New System.Drawing.Point(104, 54)
        Me.cmbEquipmentName.Name = "cmbEquipmentName"
        Me.cmbEquipmentName.Size = New System.Drawing.Size(255, 24)
        Me.cmbEquipmentName.TabIndex = 3
        '
        'lblLoginName
        '
        Me.lblLoginName.AutoSize = True
        Me.lblLoginName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLoginName.Location = New System.Drawing.Point(35, 93)
        Me.lblLoginName.Name = "lblLoginName"
        Me.lblLoginName.Size = New System.Drawing.Size(63, 16)
        Me.lblLoginName.TabIndex = 133
        Me.lblLoginName.Text = "Batch No"
        '
        'txtFromDate
        '
        Me.txtFromDate.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtFromDate.CustomFormat = "dd-MM-yyyy HH:mm:ss"
        Me.txtFromDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFromDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtFromDate.Location = New System.Drawing.Point(104, 13)
        Me.txtFromDate.Name = "txtFromDate"
        Me.txtFromDate.ShowUpDown = True
        Me.txtFromDate.Size = New System.Drawing.Size(147, 22)
        Me.txtFromDate.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(19, 58)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(79, 16)
        Me.Label6.TabIndex = 114
        Me.Label6.Text = "Equipments"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtToDate
        '
        Me.txtToDate.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtToDate.CustomFormat = "dd-MM-yyyy HH:mm:ss"
        Me.txtToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtToDate.Location = New System.Drawing.Point(327, 13)
        Me.txtToDate.Name = "txtToDate"
        Me.txtToDate.ShowUpDown = True
        Me.txtToDate.Size = New System.Drawing.Size(146, 22)
        Me.txtToDate.TabIndex = 2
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
        Me.cmdClose.Location = New System.Drawing.Point(479, 312)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(89, 38)
        Me.cmdClose.TabIndex = 145
        Me.cmdClose.Text = "&Close"
        Me.cmdClose.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdClose.UseVisualStyleBackColor = False
        '
        'BtnReport
        '
        Me.BtnReport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnReport.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.BtnReport.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Silver
        Me.BtnReport.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.BtnReport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnReport.Image = CType(resources.GetObject("BtnReport.Image"), System.Drawing.Image)
        Me.BtnReport.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.BtnReport.Location = New System.Drawing.Point(22, 311)
        Me.BtnReport.Name = "BtnReport"
        Me.BtnReport.Size = New System.Drawing.Size(164, 39)
        Me.BtnReport.TabIndex = 5
        Me.BtnReport.Text = "&View Batch Report"
        Me.BtnReport.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnReport.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(257, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 16)
        Me.Label2.TabIndex = 144
        Me.Label2.Text = "To Date"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(27, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(71, 16)
        Me.Label1.TabIndex = 142
        Me.Label1.Text = "From Date"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BatchId
        '
        Me.BatchId.Location = New System.Drawing.Point(147, 355)
        Me.BatchId.Name = "BatchId"
        Me.BatchId.Size = New System.Drawing.Size(52, 20)
        Me.BatchId.TabIndex = 1
        Me.BatchId.Visible = False
        '
        'cmdPlotGraph
        '
        Me.cmdPlotGraph.BackColor = System.Drawing.SystemColors.Control
        Me.cmdPlotGraph.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdPlotGraph.FlatAppearance.BorderSize = 0
        Me.cmdPlotGraph.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPlotGraph.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPlotGraph.Image = CType(resources.GetObject("cmdPlotGraph.Image"), System.Drawing.Image)
        Me.cmdPlotGraph.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdPlotGraph.Location = New System.Drawing.Point(369, 311)
        Me.cmdPlotGraph.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdPlotGraph.Name = "cmdPlotGraph"
        Me.cmdPlotGraph.Size = New System.Drawing.Size(104, 39)
        Me.cmdPlotGraph.TabIndex = 148
        Me.cmdPlotGraph.Text = "Plot Graph"
        Me.cmdPlotGraph.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdPlotGraph.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdPlotGraph.UseVisualStyleBackColor = False
        '
        'BatchAnalysis
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(788, 387)
        Me.Controls.Add(Me.BatchId)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BatchAnalysis"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "BATCH ANALYSIS"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtFromDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents BtnReport As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbEquipmentName As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lstBatchNo As System.Windows.Forms.ListBox
    Friend WithEvents lblLoginName As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents BatchId As System.Windows.Forms.TextBox
    Friend WithEvents cmdSearch As System.Windows.Forms.Button
    Friend WithEvents BtnAlarmLog As System.Windows.Forms.Button
    Friend WithEvents cmdPlotGraph As System.Windows.Forms.Button

End Class
