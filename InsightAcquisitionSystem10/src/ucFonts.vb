''' <summary>
''' The report-font picker of ApplicationSettings. DisplayReportFont shows a font given as
''' "name,size,style,#colour" (style "Bold" or "Regular"); OK writes the chosen font back into
''' txtFontText in the same form and hides the picker, Cancel only hides it.
''' </summary>
Public Class ucFonts
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents lblTitle As New Label With {.Dock = DockStyle.Top, .Height = 24, .TextAlign = ContentAlignment.MiddleCenter, .Font = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Bold)}
    Friend WithEvents cmbFontName As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(10, 32), .Width = 200}
    ''' <summary>
    ''' The 4 to 72 range also bounds the size that DisplayReportFont accepts from a stored string.
    ''' </summary>
    Friend WithEvents nudFontSize As New NumericUpDown With {.Location = New Point(220, 32), .Width = 60, .Minimum = 4, .Maximum = 72, .Value = 10}
    Friend WithEvents chkBold As New CheckBox With {.Text = "Bold", .Location = New Point(10, 62), .Width = 80}
    Friend WithEvents cmdColor As New Button With {.Text = "Colour", .Location = New Point(100, 60), .Width = 80}
    Friend WithEvents lblSample As New Label With {.Text = "AaBbCc 123", .Location = New Point(10, 92), .Size = New Size(270, 40), .BorderStyle = BorderStyle.FixedSingle, .TextAlign = ContentAlignment.MiddleCenter}
    Friend WithEvents cmdOk As New Button With {.Text = "OK", .Location = New Point(120, 140), .Width = 75}
    Friend WithEvents cmdCancel As New Button With {.Text = "Cancel", .Location = New Point(205, 140), .Width = 75}
    ''' <summary>
    ''' The host's text box that holds the font string being edited.
    ''' </summary>
    Public txtFontText As TextBox

    Public Sub New()
        ' Only installed families are listed here; DisplayReportFont adds any other stored name on
        ' demand.
        For Each objFamily As FontFamily In FontFamily.Families
            cmbFontName.Items.Add(objFamily.Name)
        Next
        Me.Controls.AddRange(New Control() {cmbFontName, nudFontSize, chkBold, cmdColor, lblSample, cmdOk, cmdCancel, lblTitle})
        Me.BorderStyle = BorderStyle.FixedSingle
        Me.BackColor = Color.White
        Me.Size = New Size(292, 174)
    End Sub

    Public Sub DisplayReportFont(ByVal strFont As String)
        ' Appending ",,," ensures indexes 1 to 3 exist, so "Arial" alone splits into "Arial", "",
        ' "", "" and gets default size, style and colour.
        Dim strParts() As String = (strFont & ",,,").Split(","c)
        ' An unknown name is added so it can be selected and written back unchanged. An empty name
        ' selects nothing, and ShowSample then falls back to its default face.
        If cmbFontName.Items.IndexOf(strParts(0)) < 0 And strParts(0) <> "" Then cmbFontName.Items.Add(strParts(0))
        cmbFontName.SelectedItem = strParts(0)
        ' Val reads the leading number and the result is clamped, so "100" gives 72 and "" gives
        ' 4.
        nudFontSize.Value = Math.Max(nudFontSize.Minimum, Math.Min(nudFontSize.Maximum, CDec(Val(strParts(1)))))
        ' Any style other than exactly "Bold" shows unchecked and is saved as "Regular".
        chkBold.Checked = strParts(2) = "Bold"
        ' The colour lives only in the sample label's ForeColor. FromHtml reads both "#RRGGBB" and
        ' colour names.
        lblSample.ForeColor = If(strParts(3) = "", Color.Black, ColorTranslator.FromHtml(strParts(3)))
        ' The change handlers fire only when a value actually changes, so this call refreshes the
        ' sample even when nothing moved.
        ShowSample()
    End Sub

    Private Sub ShowSample() Handles cmbFontName.SelectedIndexChanged, nudFontSize.ValueChanged, chkBold.CheckedChanged
        lblSample.Font = New Font(If(cmbFontName.Text = "", "Microsoft Sans Serif", cmbFontName.Text), CSng(nudFontSize.Value), If(chkBold.Checked, FontStyle.Bold, FontStyle.Regular))
    End Sub

    Private Sub cmdColor_Click(sender As Object, e As EventArgs) Handles cmdColor.Click
        Using dlgColor As New ColorDialog With {.Color = lblSample.ForeColor}
            If dlgColor.ShowDialog() = DialogResult.OK Then lblSample.ForeColor = dlgColor.Color
        End Using
    End Sub

    Private Sub cmdOk_Click(sender As Object, e As EventArgs) Handles cmdOk.Click
        ' txtFontText must be set by the host before OK is clicked. ToHtml may give a colour name
        ' instead of hex, which FromHtml reads back.
        txtFontText.Text = cmbFontName.Text & "," & nudFontSize.Value & "," & If(chkBold.Checked, "Bold", "Regular") & "," & ColorTranslator.ToHtml(lblSample.ForeColor)
        Me.Visible = False
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.Visible = False
    End Sub
End Class
