''' <summary>
''' The "please wait" panel that AddPleaseWaitControl centres on a form and DisplayPleaseWaitControl
''' shows and hides around slow work.
''' </summary>
Public Class ucWait
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents lblWait As System.Windows.Forms.Label

    Public Sub New()
        lblWait = New System.Windows.Forms.Label
        lblWait.Dock = DockStyle.Fill
        lblWait.TextAlign = ContentAlignment.MiddleCenter
        lblWait.Font = New Font("Microsoft Sans Serif", 12.0F, FontStyle.Bold)
        lblWait.Text = "PLEASE WAIT..."
        Me.BorderStyle = BorderStyle.FixedSingle
        Me.BackColor = Color.White
        Me.Size = New Size(220, 70)
        Me.Controls.Add(lblWait)
    End Sub
End Class
