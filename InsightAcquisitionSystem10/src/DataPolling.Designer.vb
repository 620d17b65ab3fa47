<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DataPolling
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DataPolling))
        Me.bgwDataProcessing = New System.ComponentModel.BackgroundWorker()
        Me.bgwEquipmentPoll = New System.ComponentModel.BackgroundWorker()
        Me.bgwAutoBackup = New System.ComponentModel.BackgroundWorker()
        Me.trmFormLoad = New System.Windows.Forms.Timer(Me.components)
        Me.tmrLoop = New System.Windows.Forms.Timer(Me.components)
        Me.bgwFileDownlaod = New System.ComponentModel.BackgroundWorker()
        Me.SuspendLayout()
        '
        'tmrLoop
        '
        Me.tmrLoop.Interval = 1000
        '
        'DataPolling
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 261)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "DataPolling"
        Me.Text = "DataPooling"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents bgwDataProcessing As System.ComponentModel.BackgroundWorker
    Friend WithEvents bgwEquipmentPoll As System.ComponentModel.BackgroundWorker
    Friend WithEvents bgwAutoBackup As System.ComponentModel.BackgroundWorker
    Friend WithEvents trmFormLoad As System.Windows.Forms.Timer
    Friend WithEvents tmrLoop As System.Windows.Forms.Timer
    Friend WithEvents bgwFileDownlaod As System.ComponentModel.BackgroundWorker
End Class
