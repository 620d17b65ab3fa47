<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AboutUs
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AboutUs))
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblApplicationVersion = New System.Windows.Forms.Label()
        Me.lblWeb = New System.Windows.Forms.Label()
        Me.lblEmail = New System.Windows.Forms.Label()
        Me.lblTelephone = New System.Windows.Forms.Label()
        Me.lblAddress = New System.Windows.Forms.Label()
        Me.lblCompanyName = New System.Windows.Forms.Label()
        Me.cmdUpdateVersion = New System.Windows.Forms.Button()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lblApplicationVersion, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.lblWeb, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.lblEmail, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lblTelephone, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblAddress, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblCompanyName, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(12, 11)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 6
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(657, 494)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'lblApplicationVersion
        '
        Me.lblApplicationVersion.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblApplicationVersion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblApplicationVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblApplicationVersion.Image = CType(resources.GetObject("lblApplicationVersion.Image"), System.Drawing.Image)
        Me.lblApplicationVersion.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblApplicationVersion.Location = New System.Drawing.Point(4, 423)
        Me.lblApplicationVersion.Name = "lblApplicationVersion"
        Me.lblApplicationVersion.Size = New System.Drawing.Size(649, 70)
        Me.lblApplicationVersion.TabIndex = 6
        Me.lblApplicationVersion.Text = "ApplicationVersion"
        Me.lblApplicationVersion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblWeb
        '
        Me.lblWeb.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblWeb.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblWeb.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWeb.Image = CType(resources.GetObject("lblWeb.Image"), System.Drawing.Image)
        Me.lblWeb.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblWeb.Location = New System.Drawing.Point(4, 364)
        Me.lblWeb.Name = "lblWeb"
        Me.lblWeb.Size = New System.Drawing.Size(649, 58)
        Me.lblWeb.TabIndex = 5
        Me.lblWeb.Text = "Web"
        Me.lblWeb.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblEmail
        '
        Me.lblEmail.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblEmail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEmail.Image = CType(resources.GetObject("lblEmail.Image"), System.Drawing.Image)
        Me.lblEmail.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblEmail.Location = New System.Drawing.Point(4, 305)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Size = New System.Drawing.Size(649, 58)
        Me.lblEmail.TabIndex = 4
        Me.lblEmail.Text = "Email"
        Me.lblEmail.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTelephone
        '
        Me.lblTelephone.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTelephone.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTelephone.Image = CType(resources.GetObject("lblTelephone.Image"), System.Drawing.Image)
        Me.lblTelephone.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTelephone.Location = New System.Drawing.Point(4, 246)
        Me.lblTelephone.Name = "lblTelephone"
        Me.lblTelephone.Size = New System.Drawing.Size(649, 58)
        Me.lblTelephone.TabIndex = 3
        Me.lblTelephone.Text = "Tel"
        Me.lblTelephone.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblAddress
        '
        Me.lblAddress.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAddress.Image = CType(resources.GetObject("lblAddress.Image"), System.Drawing.Image)
        Me.lblAddress.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblAddress.Location = New System.Drawing.Point(4, 99)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(649, 146)
        Me.lblAddress.TabIndex = 2
        Me.lblAddress.Text = "Address"
        Me.lblAddress.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCompanyName
        '
        Me.lblCompanyName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblCompanyName.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompanyName.Image = CType(resources.GetObject("lblCompanyName.Image"), System.Drawing.Image)
        Me.lblCompanyName.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblCompanyName.Location = New System.Drawing.Point(4, 1)
        Me.lblCompanyName.Name = "lblCompanyName"
        Me.lblCompanyName.Size = New System.Drawing.Size(649, 97)
        Me.lblCompanyName.TabIndex = 0
        Me.lblCompanyName.Text = "Comapany Name"
        Me.lblCompanyName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdUpdateVersion
        '
        Me.cmdUpdateVersion.BackColor = System.Drawing.Color.Transparent
        Me.cmdUpdateVersion.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdUpdateVersion.FlatAppearance.BorderSize = 0
        Me.cmdUpdateVersion.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdUpdateVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdUpdateVersion.ForeColor = System.Drawing.Color.Black
        Me.cmdUpdateVersion.Image = CType(resources.GetObject("cmdUpdateVersion.Image"), System.Drawing.Image)
        Me.cmdUpdateVersion.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdUpdateVersion.Location = New System.Drawing.Point(453, 512)
        Me.cmdUpdateVersion.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdUpdateVersion.Name = "cmdUpdateVersion"
        Me.cmdUpdateVersion.Size = New System.Drawing.Size(216, 83)
        Me.cmdUpdateVersion.TabIndex = 9
        Me.cmdUpdateVersion.Text = "&Update Version"
        Me.cmdUpdateVersion.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdUpdateVersion.UseVisualStyleBackColor = False
        '
        'lblVersion
        '
        Me.lblVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersion.ForeColor = System.Drawing.Color.Red
        Me.lblVersion.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblVersion.Location = New System.Drawing.Point(7, 512)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(418, 83)
        Me.lblVersion.TabIndex = 10
        Me.lblVersion.Text = "Comapany Name"
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblVersion.Visible = False
        '
        'AboutUs
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(681, 602)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.cmdUpdateVersion)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AboutUs"
        Me.Padding = New System.Windows.Forms.Padding(12, 11, 12, 11)
        Me.ShowInTaskbar = False
        Me.Text = "ABOUT US"
        Me.TopMost = True
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblWeb As Label
    Friend WithEvents lblEmail As Label
    Friend WithEvents lblTelephone As Label
    Friend WithEvents lblAddress As Label
    Friend WithEvents lblCompanyName As Label
    Friend WithEvents lblApplicationVersion As Label
    Friend WithEvents cmdUpdateVersion As Button
    Friend WithEvents lblVersion As Label
End Class
