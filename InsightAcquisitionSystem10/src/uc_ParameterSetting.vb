''' <summary>
''' A settings row control that lets the user enter one parameter either by choosing from a
''' drop-down or by typing into a text box. The caller fills the public fields and hands the option
''' list to one of the two populate methods. These methods split the list into text and code pairs
''' and size the drop-down to its widest text. Key-press filtering limits numeric entry, and hover
''' handlers show the description as a tooltip with '@' turned into line breaks.
''' </summary>
Public Class uc_ParameterSetting
    Public strSettingParameterCode As String
    Public strParameterLowLimit As String
    Public strParameterUpperLimit As String
    Public strLengthSettingParameterValue As String
    ''' <summary>
    ''' '@' characters in this text become line breaks in the tooltips.
    ''' </summary>
    Public strSettingParameterDescription As String
    Public strCommunicationFunction As String
    Public strCommunicationReadAddress As String
    Public strCommunicationWriteAddress As String
    Public strParameterDropDownValue As String
    Public intParameterResolution As Integer
    ''' <summary>
    ''' Only the value "0" is tested here: it blocks the decimal point in numeric entry.
    ''' </summary>
    Public strIsdecimal As String
    Public strOldValue As String

    ''' <summary>
    ''' Fills the drop-down with plain items; compare PopulateParameterValueByBinding, which also
    ''' binds a key lookup.
    ''' </summary>
    Public Sub PopulateParameterValue(ByVal strParameterValues As String)
        Dim intCounterPV As Integer
        Dim strSplitParameterValues() As String
        Dim strSplitParameterValue() As String
        Dim newItem As clsMyListText
        Dim intCmbWidth As Integer = 205
        Dim intMaxCmbWidth As Integer
        Dim intMeasureStringWidth As Integer
        Try
            ' Entries are separated by '@' and each holds display text and code separated by '#'.
            ' For example, "Low#1@High#2" gives the items Low (1) and High (2).
            strSplitParameterValues = strParameterValues.Split("@")
            cmbParameterValue.Items.Clear()
            For intCounterPV = 0 To UBound(strSplitParameterValues)
                ' An entry without '#' makes index 1 fail. The Catch then ends population
                ' silently, keeping the items already added.
                strSplitParameterValue = strSplitParameterValues(intCounterPV).Split("#")
                newItem = New clsMyListText(strSplitParameterValue(0), strSplitParameterValue(1))
                cmbParameterValue.Items.Add(newItem)
                ' The width is measured in the combo's own font, so the sizing follows font
                ' changes.
                intMeasureStringWidth = TextRenderer.MeasureText(strSplitParameterValue(0), cmbParameterValue.Font).Width
                If intMeasureStringWidth > intMaxCmbWidth Then
                    intMaxCmbWidth = intMeasureStringWidth
                End If
            Next
            ' Widest text 150 gives a width of 180 (30 spare for the arrow). Widest text 250 is
            ' capped at 205.
            If intMaxCmbWidth > intCmbWidth Then
                cmbParameterValue.Width = intCmbWidth
            Else
                cmbParameterValue.Width = intMaxCmbWidth + 30
            End If

        Catch ex As Exception

        End Try
    End Sub

    Public Sub PopulateParameterValueByBinding(ByVal strParameterValues As String)
        Dim intCounterPV As Integer
        Dim strSplitParameterValues() As String
        Dim strSplitParameterValue() As String
        Dim newItem As clsMyListText
        Dim intCmbWidth As Integer = 205
        Dim intMaxCmbWidth As Integer
        Dim intMeasureStringWidth As Integer
        Try
            strSplitParameterValues = strParameterValues.Split("@")
            cmbParameterValue.Items.Clear()
            ' Maps code to display text, so the code is the Key and the text is the Value.
            Dim lookUp As New Dictionary(Of String, String)
            For intCounterPV = 0 To UBound(strSplitParameterValues)
                strSplitParameterValue = strSplitParameterValues(intCounterPV).Split("#")
                newItem = New clsMyListText(strSplitParameterValue(0), strSplitParameterValue(1))
                cmbParameterValue.Items.Add(newItem)
                ' Add throws on a repeated code. The Catch then skips binding and sizing.
                lookUp.Add(strSplitParameterValue(1), strSplitParameterValue(0))
                intMeasureStringWidth = TextRenderer.MeasureText(strSplitParameterValue(0), cmbParameterValue.Font).Width
                If intMeasureStringWidth > intMaxCmbWidth Then
                    intMaxCmbWidth = intMeasureStringWidth
                End If
            Next
            ' Binding the dictionary makes SelectedValue return the code, while the list shows the
            ' text. For "Off#0@On#1", choosing On gives "1".
            cmbParameterValue.DataSource = New BindingSource(lookUp, Nothing)
            cmbParameterValue.DisplayMember = "Value"
            cmbParameterValue.ValueMember = "Key"
            If intMaxCmbWidth > intCmbWidth Then
                cmbParameterValue.Width = intCmbWidth
            Else
                cmbParameterValue.Width = intMaxCmbWidth + 30
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub txtParameterValue_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtParameterValue.KeyPress

        ' Tag "TN" selects numeric filtering and "TT" selects free text. Tag must be set, or
        ' ToString fails.
        If txtParameterValue.Tag.ToString() = "TN" Then
            If e.KeyChar = "." And strIsdecimal = "0" Then
                e.Handled = True
            End If
            Dim textbox As TextBox = sender
            ' Accepts only digits, control keys, a first decimal point and a first minus sign.
            If Not (Char.IsDigit(e.KeyChar) Or Char.IsControl(e.KeyChar) Or (e.KeyChar = "." And textbox.Text.IndexOf(".") < 0) Or (e.KeyChar = "-" And textbox.Text.IndexOf("-") < 0)) Then
                e.Handled = True
            End If

            ' With three digits already after the point and the caret on the last character or at
            ' the end, every key but a control key such as Backspace is rejected, e.g. "12.345"
            ' (point at 2, 2 + 4 = 6 = length).
            If (textbox.SelectionStart > textbox.Text.Length - 2) And Not (textbox.Text.IndexOf(".") < 0) And Not (textbox.Text.IndexOf(".") + 4 <> textbox.Text.Length) And Not Char.IsControl(e.KeyChar) Then
                e.Handled = True
            End If
            ' A minus sign is taken at the first position only.
            If e.KeyChar = "-" And textbox.SelectionStart > 0 Then
                e.Handled = True
            End If

            ' Alignment is reapplied on every key press and follows the Tag.
            txtParameterValue.TextAlign = HorizontalAlignment.Right
        ElseIf (txtParameterValue.Tag.ToString() = "TT") Then
            txtParameterValue.TextAlign = HorizontalAlignment.Left
        End If
    End Sub

    Private Sub txtParameterValue_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtParameterValue.TextChanged

    End Sub

    Private Sub txtDateMasked_MaskInputRejected(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MaskInputRejectedEventArgs)
    End Sub

    Private Sub uc_ParameterSetting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The date picker starts at the moment the control loads.
        dtpDateTime.Value = DateTime.Now
    End Sub

    Private Sub lblParameterName_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblParameterName.MouseHover
        ' The tooltip is rebuilt on each hover from the current description.
        ToolTip.SetToolTip(lblParameterName, strSettingParameterDescription.Replace("@", Environment.NewLine))
    End Sub

    Private Sub cmbParameterValue_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbParameterValue.MouseHover
        ToolTip.SetToolTip(cmbParameterValue, strSettingParameterDescription.Replace("@", Environment.NewLine))
    End Sub

    Private Sub txtParameterValue_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtParameterValue.MouseHover
        ToolTip.SetToolTip(txtParameterValue, strSettingParameterDescription.Replace("@", Environment.NewLine))
    End Sub
End Class
