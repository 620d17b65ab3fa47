Public Class uc_Parameter
    Public strEquipmentsDeviceParameterId As String
    Public strDeviceMasterParameterNo As String
    ''' <summary>
    ''' Not wired to any control by a Handles clause here; each check sets e.Handled to reject the
    ''' key, and a later check can reject a key an earlier one allowed.
    ''' </summary>
    Private Sub txtParameterSetValue_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim txtBox As TextBox = DirectCast(sender, TextBox)
        ' Allow only digits, control characters, one decimal point and one minus sign.
        If Not (Char.IsDigit(e.KeyChar) Or Char.IsControl(e.KeyChar) Or
               e.KeyChar = "." And txtBox.Text.IndexOf(".") < 0 Or
               e.KeyChar = "-" And txtBox.Text.IndexOf("-") < 0) Then
            e.Handled = True
        End If
        ' Caps input at four decimal places: for "12.3456" the point is at 2 and 2+5 equals the
        ' length 7, so with the caret at 6 or 7 every key is rejected, Backspace included.
        If txtBox.SelectionStart > txtBox.Text.Length - 2 And
            txtBox.Text.IndexOf(".") >= 0 And txtBox.Text.IndexOf(".") + 5 = txtBox.Text.Length Then
            e.Handled = True
        End If
        ' A minus anywhere but the first position makes every later key be rejected.
        If txtBox.Text.IndexOf("-") > 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Only the resolution and color combos are filled on load; the axis and limit-type fillers are
    ''' left to callers.
    ''' </summary>
    Private Sub uc_ParameterSetting_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        PopulateResolutionComboBox(cmbParameterResolution)
        PopulateColor(cmbParameterColor)
    End Sub
    Sub PopulateAxisComboBox(ByVal cmbObj As ComboBox)
        Try
            cmbObj.Items.Clear()
            cmbObj.Items.Add(New clsMyList("Primary", 0))
            cmbObj.Items.Add(New clsMyList("Secondary", 1))
            cmbObj.Items.Add(New clsMyList("NA", 2))        '26-06-2018
            ' The string "0" is converted to the Integer index, which selects Primary; any
            ' exception is swallowed and leaves the combo as far as it got.
            cmbObj.SelectedIndex = "0" 'Primary
        Catch ex As Exception
        End Try
    End Sub
    Sub PopulateLimitTypeComboBox(ByVal cmbObj As ComboBox)
        Try
            cmbObj.Items.Clear()
            cmbObj.Items.Add(New clsMyListText("LL", "LL"))
            cmbObj.Items.Add(New clsMyListText("LH", "LH"))
            cmbObj.Items.Add(New clsMyListText("HH", "HH"))
            ' Index 1 is "LH", the middle entry.
            cmbObj.SelectedIndex = "1" 'LH
        Catch ex As Exception
        End Try
    End Sub
    Sub PopulateResolutionComboBox(ByVal cmbObj As ComboBox)
        Try
            cmbObj.Items.Clear()
            ' Each item's value is its count of decimal places, for example "0.01" maps to 2.
            cmbObj.Items.Add(New clsMyList("1", 0))
            cmbObj.Items.Add(New clsMyList("0.1", 1))
            cmbObj.Items.Add(New clsMyList("0.01", 2))
            cmbObj.Items.Add(New clsMyList("0.001", 3))
            cmbObj.Items.Add(New clsMyList("0.0001", 4))
            If (strApplicationCode <> "QE_2_2") Then
                cmbObj.Items.Add(New clsMyList("NA", 5))
            Else

            End If
            cmbObj.Items.Add(New clsMyList("NA", 5))    '27-06-2018

            If (strApplicationCode <> "QE_2_2") Then
                cmbObj.Items.Add(New clsMyList("NA", 5))    '27-06-2018
            Else

            End If
            cmbObj.SelectedIndex = "0"
        Catch ex As Exception
        End Try
    End Sub
    Private Sub cmbParameterColor_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbParameterColor.SelectedIndexChanged
    End Sub

    Private Sub cmbParameterColor_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbParameterColor.DrawItem
        ' An index of -1 means there is no item to draw.
        If e.Index = -1 Then Return
        ' Each item's text is used as a color name.
        Dim b As Brush = New SolidBrush(Color.FromName(CStr(cmbParameterColor.Items(e.Index))))
        ' A 30-pixel outlined swatch sits two pixels in from the item's left, with its fill inset
        ' by one more pixel; the text starts at a fixed x of 35, just past the swatch.
        e.Graphics.DrawRectangle(New Pen(Brushes.Black), e.Bounds.Left + 2, e.Bounds.Top + 2, 30, e.Bounds.Height - 5)
        e.Graphics.FillRectangle(b, e.Bounds.Left + 3, e.Bounds.Top + 3, 29, e.Bounds.Height - 6)
        e.Graphics.DrawString(CStr(cmbParameterColor.Items(e.Index)), cmbParameterColor.Font, Brushes.Black, 35, e.Bounds.Top + 2)
    End Sub
End Class
