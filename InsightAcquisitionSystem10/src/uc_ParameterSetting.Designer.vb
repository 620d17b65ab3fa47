<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uc_ParameterSetting
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.lblParameterName = New System.Windows.Forms.Label()
        Me.chkParameter = New System.Windows.Forms.CheckBox()
        Me.txtParameterValue = New System.Windows.Forms.TextBox()
        Me.cmbParameterValue = New System.Windows.Forms.ComboBox()
        Me.lblParameterType = New System.Windows.Forms.Label()
        Me.dtpDateTime = New System.Windows.Forms.DateTimePicker()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'lblParameterName
        '
        Me.lblParameterName.BackColor = System.Drawing.Color.Transparent
        Me.lblParameterName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblParameterName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblParameterName.Location = New System.Drawing.Point(23, 2)
        Me.lblParameterName.Name = "lblParameterName"
        Me.lblParameterName.Size = New System.Drawing.Size(165, 36)
        Me.lblParameterName.TabIndex = 105
        Me.lblParameterName.Text = "Remote Input Zero Calibration(ANL2)"
        Me.lblParameterName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkParameter
        '
        Me.chkParameter.AutoSize = True
        Me.chkParameter.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkParameter.Location = New System.Drawing.Point(6, 13)
        Me.chkParameter.Name = "chkParameter"
        Me.chkParameter.Size = New System.Drawing.Size(15, 14)
        Me.chkParameter.TabIndex = 106
        Me.chkParameter.UseVisualStyleBackColor = True
        '
        'txtParameterValue
        '
        Me.txtParameterValue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtParameterValue.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtParameterValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtParameterValue.Location = New System.Drawing.Point(194, 9)
        Me.txtParameterValue.MaxLength = 5
        Me.txtParameterValue.Name = "txtParameterValue"
        Me.txtParameterValue.Size = New System.Drawing.Size(105, 22)
        Me.txtParameterValue.TabIndex = 107
        Me.txtParameterValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtParameterValue.Visible = False
        '
        'cmbParameterValue
        '
        Me.cmbParameterValue.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbParameterValue.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbParameterValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbParameterValue.FormattingEnabled = True
        Me.cmbParameterValue.Location = New System.Drawing.Point(194, 8)
        Me.cmbParameterValue.Name = "cmbParameterValue"
        Me.cmbParameterValue.Size = New System.Drawing.Size(149, 24)
        Me.cmbParameterValue.TabIndex = 108
        '
        'lblParameterType
        '
        Me.lblParameterType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblParameterType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblParameterType.Location = New System.Drawing.Point(203, 34)
        Me.lblParameterType.Name = "lblParameterType"
        Me.lblParameterType.Size = New System.Drawing.Size(140, 36)
        Me.lblParameterType.TabIndex = 109
        Me.lblParameterType.Text = "ParameterType"
        Me.lblParameterType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblParameterType.Visible = False
        '
        'dtpDateTime
        '
        Me.dtpDateTime.CustomFormat = "dd/MM/yyyy HH:mm:ss"
        Me.dtpDateTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpDateTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpDateTime.Location = New System.Drawing.Point(194, 10)
        Me.dtpDateTime.Name = "dtpDateTime"
        Me.dtpDateTime.ShowUpDown = True
        Me.dtpDateTime.Size = New System.Drawing.Size(138, 22)
        Me.dtpDateTime.TabIndex = 110
        '
        'uc_ParameterSetting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.lblParameterType)
        Me.Controls.Add(Me.txtParameterValue)
        Me.Controls.Add(Me.cmbParameterValue)
        Me.Controls.Add(Me.chkParameter)
        Me.Controls.Add(Me.lblParameterName)
        Me.Controls.Add(Me.dtpDateTime)
        Me.Name = "uc_ParameterSetting"
        Me.Size = New System.Drawing.Size(404, 41)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblParameterName As System.Windows.Forms.Label
    Friend WithEvents chkParameter As System.Windows.Forms.CheckBox
    Friend WithEvents txtParameterValue As System.Windows.Forms.TextBox
    Friend WithEvents cmbParameterValue As System.Windows.Forms.ComboBox
    Friend WithEvents lblParameterType As System.Windows.Forms.Label
    Friend WithEvents dtpDateTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
End Class
