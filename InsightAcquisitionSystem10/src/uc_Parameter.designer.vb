<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uc_Parameter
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
        Me.chkParameter = New System.Windows.Forms.CheckBox()
        Me.txtParameterName = New System.Windows.Forms.TextBox()
        Me.lblAlarmSetPointApplicable = New System.Windows.Forms.Label()
        Me.txtParameterUnit = New System.Windows.Forms.TextBox()
        Me.cmbParameterAxis = New System.Windows.Forms.ComboBox()
        Me.cmbParameterResolution = New System.Windows.Forms.ComboBox()
        Me.txtDeviceName = New System.Windows.Forms.TextBox()
        Me.txtParameterCode = New System.Windows.Forms.TextBox()
        Me.lblEquipmentsDeviceParameterId = New System.Windows.Forms.Label()
        Me.cmbParameterColor = New System.Windows.Forms.ComboBox()
        Me.SuspendLayout()
        '
        'chkParameter
        '
        Me.chkParameter.AutoSize = True
        Me.chkParameter.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkParameter.Location = New System.Drawing.Point(6, 10)
        Me.chkParameter.Name = "chkParameter"
        Me.chkParameter.Size = New System.Drawing.Size(15, 14)
        Me.chkParameter.TabIndex = 106
        Me.chkParameter.UseVisualStyleBackColor = True
        '
        'txtParameterName
        '
        Me.txtParameterName.BackColor = System.Drawing.SystemColors.Control
        Me.txtParameterName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtParameterName.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtParameterName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtParameterName.Location = New System.Drawing.Point(26, 7)
        Me.txtParameterName.MaxLength = 20
        Me.txtParameterName.Name = "txtParameterName"
        Me.txtParameterName.ReadOnly = True
        Me.txtParameterName.Size = New System.Drawing.Size(170, 21)
        Me.txtParameterName.TabIndex = 107
        '
        'lblAlarmSetPointApplicable
        '
        Me.lblAlarmSetPointApplicable.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAlarmSetPointApplicable.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAlarmSetPointApplicable.Location = New System.Drawing.Point(20, 31)
        Me.lblAlarmSetPointApplicable.Name = "lblAlarmSetPointApplicable"
        Me.lblAlarmSetPointApplicable.Size = New System.Drawing.Size(175, 36)
        Me.lblAlarmSetPointApplicable.TabIndex = 109
        Me.lblAlarmSetPointApplicable.Text = "AlarmSetPointApplicable"
        Me.lblAlarmSetPointApplicable.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblAlarmSetPointApplicable.Visible = False
        '
        'txtParameterUnit
        '
        Me.txtParameterUnit.BackColor = System.Drawing.SystemColors.Control
        Me.txtParameterUnit.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtParameterUnit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtParameterUnit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtParameterUnit.Location = New System.Drawing.Point(553, 7)
        Me.txtParameterUnit.MaxLength = 10
        Me.txtParameterUnit.Name = "txtParameterUnit"
        Me.txtParameterUnit.ReadOnly = True
        Me.txtParameterUnit.Size = New System.Drawing.Size(73, 21)
        Me.txtParameterUnit.TabIndex = 118
        '
        'cmbParameterAxis
        '
        Me.cmbParameterAxis.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbParameterAxis.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbParameterAxis.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbParameterAxis.FormattingEnabled = True
        Me.cmbParameterAxis.Items.AddRange(New Object() {"Primary", "Secondary", "NA"})
        Me.cmbParameterAxis.Location = New System.Drawing.Point(448, 6)
        Me.cmbParameterAxis.Name = "cmbParameterAxis"
        Me.cmbParameterAxis.Size = New System.Drawing.Size(94, 23)
        Me.cmbParameterAxis.TabIndex = 119
        '
        'cmbParameterResolution
        '
        Me.cmbParameterResolution.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbParameterResolution.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbParameterResolution.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmbParameterResolution.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbParameterResolution.FormattingEnabled = True
        Me.cmbParameterResolution.Items.AddRange(New Object() {"Device Wise", "Channel Group Wise"})
        Me.cmbParameterResolution.Location = New System.Drawing.Point(637, 6)
        Me.cmbParameterResolution.Name = "cmbParameterResolution"
        Me.cmbParameterResolution.Size = New System.Drawing.Size(60, 23)
        Me.cmbParameterResolution.TabIndex = 120
        '
        'txtDeviceName
        '
        Me.txtDeviceName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDeviceName.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtDeviceName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDeviceName.Location = New System.Drawing.Point(604, 29)
        Me.txtDeviceName.MaxLength = 20
        Me.txtDeviceName.Name = "txtDeviceName"
        Me.txtDeviceName.ReadOnly = True
        Me.txtDeviceName.Size = New System.Drawing.Size(155, 21)
        Me.txtDeviceName.TabIndex = 132
        Me.txtDeviceName.Visible = False
        '
        'txtParameterCode
        '
        Me.txtParameterCode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtParameterCode.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtParameterCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtParameterCode.Location = New System.Drawing.Point(202, 7)
        Me.txtParameterCode.MaxLength = 10
        Me.txtParameterCode.Name = "txtParameterCode"
        Me.txtParameterCode.ReadOnly = True
        Me.txtParameterCode.Size = New System.Drawing.Size(97, 21)
        Me.txtParameterCode.TabIndex = 136
        '
        'lblEquipmentsDeviceParameterId
        '
        Me.lblEquipmentsDeviceParameterId.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEquipmentsDeviceParameterId.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEquipmentsDeviceParameterId.Location = New System.Drawing.Point(245, 31)
        Me.lblEquipmentsDeviceParameterId.Name = "lblEquipmentsDeviceParameterId"
        Me.lblEquipmentsDeviceParameterId.Size = New System.Drawing.Size(175, 36)
        Me.lblEquipmentsDeviceParameterId.TabIndex = 137
        Me.lblEquipmentsDeviceParameterId.Text = "AlarmSetPointApplicable"
        Me.lblEquipmentsDeviceParameterId.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblEquipmentsDeviceParameterId.Visible = False
        '
        'cmbParameterColor
        '
        Me.cmbParameterColor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbParameterColor.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbParameterColor.DropDownHeight = 250
        Me.cmbParameterColor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbParameterColor.DropDownWidth = 150
        Me.cmbParameterColor.FormattingEnabled = True
        Me.cmbParameterColor.IntegralHeight = False
        Me.cmbParameterColor.Location = New System.Drawing.Point(304, 7)
        Me.cmbParameterColor.MaxDropDownItems = 20
        Me.cmbParameterColor.Name = "cmbParameterColor"
        Me.cmbParameterColor.Size = New System.Drawing.Size(133, 21)
        Me.cmbParameterColor.TabIndex = 129
        '
        'uc_Parameter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.lblEquipmentsDeviceParameterId)
        Me.Controls.Add(Me.txtParameterCode)
        Me.Controls.Add(Me.txtDeviceName)
        Me.Controls.Add(Me.cmbParameterColor)
        Me.Controls.Add(Me.cmbParameterResolution)
        Me.Controls.Add(Me.cmbParameterAxis)
        Me.Controls.Add(Me.txtParameterUnit)
        Me.Controls.Add(Me.lblAlarmSetPointApplicable)
        Me.Controls.Add(Me.txtParameterName)
        Me.Controls.Add(Me.chkParameter)
        Me.Name = "uc_Parameter"
        Me.Size = New System.Drawing.Size(704, 34)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkParameter As System.Windows.Forms.CheckBox
    Friend WithEvents txtParameterName As System.Windows.Forms.TextBox
    Friend WithEvents lblAlarmSetPointApplicable As System.Windows.Forms.Label
    Friend WithEvents txtParameterUnit As System.Windows.Forms.TextBox
    Friend WithEvents cmbParameterAxis As System.Windows.Forms.ComboBox
    Friend WithEvents cmbParameterResolution As System.Windows.Forms.ComboBox
    Friend WithEvents cmbParameterColor As System.Windows.Forms.ComboBox
    Friend WithEvents txtDeviceName As System.Windows.Forms.TextBox
    Friend WithEvents txtParameterCode As System.Windows.Forms.TextBox
    Friend WithEvents lblEquipmentsDeviceParameterId As System.Windows.Forms.Label
End Class
