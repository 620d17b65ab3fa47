<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uc_RealTimeSummary
    Inherits System.Windows.Forms.UserControl

    'UserControl1 overrides dispose to clean up the component list.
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
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblEuqipmentBatchStatus = New System.Windows.Forms.Label()
        Me.lblEquipmentName = New System.Windows.Forms.Label()
        Me.lblTemp = New System.Windows.Forms.Label()
        Me.lblTempSV = New System.Windows.Forms.Label()
        Me.lblHumidity = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblTempPV = New System.Windows.Forms.Label()
        Me.lblHumiditySV = New System.Windows.Forms.Label()
        Me.lblHumidityPV = New System.Windows.Forms.Label()
        Me.lblSterValue = New System.Windows.Forms.Label()
        Me.lblSterTime = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblEuqipmentBatchStatus
        '
        Me.lblEuqipmentBatchStatus.BackColor = System.Drawing.Color.Green
        Me.lblEuqipmentBatchStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEuqipmentBatchStatus.ForeColor = System.Drawing.Color.White
        Me.lblEuqipmentBatchStatus.Location = New System.Drawing.Point(20, 56)
        Me.lblEuqipmentBatchStatus.Name = "lblEuqipmentBatchStatus"
        Me.lblEuqipmentBatchStatus.Size = New System.Drawing.Size(159, 31)
        Me.lblEuqipmentBatchStatus.TabIndex = 73
        Me.lblEuqipmentBatchStatus.Text = "Batch Running"
        Me.lblEuqipmentBatchStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip.SetToolTip(Me.lblEuqipmentBatchStatus, "BATCH STATUS")
        Me.lblEuqipmentBatchStatus.Visible = False
        '
        'lblEquipmentName
        '
        Me.lblEquipmentName.BackColor = System.Drawing.Color.MintCream
        Me.lblEquipmentName.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEquipmentName.ForeColor = System.Drawing.Color.Black
        Me.lblEquipmentName.Location = New System.Drawing.Point(20, 15)
        Me.lblEquipmentName.Name = "lblEquipmentName"
        Me.lblEquipmentName.Size = New System.Drawing.Size(382, 31)
        Me.lblEquipmentName.TabIndex = 68
        Me.lblEquipmentName.Text = "Equipment 1"
        Me.lblEquipmentName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTemp
        '
        Me.lblTemp.BackColor = System.Drawing.Color.MistyRose
        Me.lblTemp.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTemp.ForeColor = System.Drawing.Color.Black
        Me.lblTemp.Location = New System.Drawing.Point(20, 98)
        Me.lblTemp.Name = "lblTemp"
        Me.lblTemp.Size = New System.Drawing.Size(159, 31)
        Me.lblTemp.TabIndex = 57
        Me.lblTemp.Text = "Temperature º C"
        Me.lblTemp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTempSV
        '
        Me.lblTempSV.BackColor = System.Drawing.Color.DeepSkyBlue
        Me.lblTempSV.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTempSV.ForeColor = System.Drawing.Color.White
        Me.lblTempSV.Location = New System.Drawing.Point(196, 98)
        Me.lblTempSV.Name = "lblTempSV"
        Me.lblTempSV.Size = New System.Drawing.Size(93, 31)
        Me.lblTempSV.TabIndex = 60
        Me.lblTempSV.Text = "0.0"
        Me.lblTempSV.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHumidity
        '
        Me.lblHumidity.BackColor = System.Drawing.Color.MistyRose
        Me.lblHumidity.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHumidity.ForeColor = System.Drawing.Color.Black
        Me.lblHumidity.Location = New System.Drawing.Point(20, 139)
        Me.lblHumidity.Name = "lblHumidity"
        Me.lblHumidity.Size = New System.Drawing.Size(159, 31)
        Me.lblHumidity.TabIndex = 63
        Me.lblHumidity.Text = "Humidity % RH"
        Me.lblHumidity.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.MistyRose
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(196, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(93, 31)
        Me.Label2.TabIndex = 64
        Me.Label2.Text = "SV"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.Color.Red
        Me.lblStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.ForeColor = System.Drawing.Color.White
        Me.lblStatus.Location = New System.Drawing.Point(260, 17)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(138, 27)
        Me.lblStatus.TabIndex = 66
        Me.lblStatus.Text = "OfflIne"
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.MistyRose
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(308, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(93, 31)
        Me.Label3.TabIndex = 69
        Me.Label3.Text = "PV"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTempPV
        '
        Me.lblTempPV.BackColor = System.Drawing.Color.Green
        Me.lblTempPV.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTempPV.ForeColor = System.Drawing.Color.White
        Me.lblTempPV.Location = New System.Drawing.Point(309, 98)
        Me.lblTempPV.Name = "lblTempPV"
        Me.lblTempPV.Size = New System.Drawing.Size(93, 31)
        Me.lblTempPV.TabIndex = 70
        Me.lblTempPV.Text = "0.0"
        Me.lblTempPV.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHumiditySV
        '
        Me.lblHumiditySV.BackColor = System.Drawing.Color.DeepSkyBlue
        Me.lblHumiditySV.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHumiditySV.ForeColor = System.Drawing.Color.White
        Me.lblHumiditySV.Location = New System.Drawing.Point(196, 139)
        Me.lblHumiditySV.Name = "lblHumiditySV"
        Me.lblHumiditySV.Size = New System.Drawing.Size(93, 31)
        Me.lblHumiditySV.TabIndex = 71
        Me.lblHumiditySV.Text = "0.0"
        Me.lblHumiditySV.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHumidityPV
        '
        Me.lblHumidityPV.BackColor = System.Drawing.Color.Green
        Me.lblHumidityPV.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHumidityPV.ForeColor = System.Drawing.Color.White
        Me.lblHumidityPV.Location = New System.Drawing.Point(309, 139)
        Me.lblHumidityPV.Name = "lblHumidityPV"
        Me.lblHumidityPV.Size = New System.Drawing.Size(93, 31)
        Me.lblHumidityPV.TabIndex = 72
        Me.lblHumidityPV.Text = "0.0"
        Me.lblHumidityPV.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSterValue
        '
        Me.lblSterValue.BackColor = System.Drawing.Color.Brown
        Me.lblSterValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSterValue.ForeColor = System.Drawing.Color.White
        Me.lblSterValue.Location = New System.Drawing.Point(196, 181)
        Me.lblSterValue.Name = "lblSterValue"
        Me.lblSterValue.Size = New System.Drawing.Size(206, 31)
        Me.lblSterValue.TabIndex = 75
        Me.lblSterValue.Text = "0.0"
        Me.lblSterValue.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblSterValue.Visible = False
        '
        'lblSterTime
        '
        Me.lblSterTime.BackColor = System.Drawing.Color.MistyRose
        Me.lblSterTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSterTime.ForeColor = System.Drawing.Color.Black
        Me.lblSterTime.Location = New System.Drawing.Point(20, 181)
        Me.lblSterTime.Name = "lblSterTime"
        Me.lblSterTime.Size = New System.Drawing.Size(159, 31)
        Me.lblSterTime.TabIndex = 74
        Me.lblSterTime.Text = "Ster. Time (min)"
        Me.lblSterTime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSterTime.Visible = False
        '
        'uc_RealTimeSummary
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.SteelBlue
        Me.Controls.Add(Me.lblSterValue)
        Me.Controls.Add(Me.lblSterTime)
        Me.Controls.Add(Me.lblEuqipmentBatchStatus)
        Me.Controls.Add(Me.lblHumidityPV)
        Me.Controls.Add(Me.lblHumiditySV)
        Me.Controls.Add(Me.lblTempPV)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.lblEquipmentName)
        Me.Controls.Add(Me.lblTemp)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblTempSV)
        Me.Controls.Add(Me.lblHumidity)
        Me.Name = "uc_RealTimeSummary"
        Me.Size = New System.Drawing.Size(415, 174)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents lblEquipmentName As Label
    Friend WithEvents lblTemp As Label
    Friend WithEvents lblTempSV As Label
    Friend WithEvents lblHumidity As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents lblStatus As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents lblTempPV As Label
    Friend WithEvents lblHumiditySV As Label
    Friend WithEvents lblHumidityPV As Label
    Friend WithEvents lblEuqipmentBatchStatus As Label
    Friend WithEvents lblSterValue As Label
    Friend WithEvents lblSterTime As Label
End Class
