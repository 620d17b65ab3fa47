' Loads the SMS and email notification settings from the ApplicationSetup table into two Yes/No
' option pairs and up to five mobile-number and five email-address boxes. It checks the user's
' edits and writes the options and comma-joined lists back with one UPDATE. It then records an
' audit entry for each changed option or slot, reloads and calls RestartService. DisplayOperation
' must run before a save, because cmdSave_Click compares the boxes against the MyDisplayDataSet
' row and the strSMSNo and strEmailAddress arrays that it fills. Load only starts Timer1, whose
' single tick performs that first load.
Imports System.Resources

Public Class Email_SMS_User

    ''' <summary>
    ''' Holds the ApplicationSetup rows read by DisplayOperation; cmdSave_Click reads its first
    ''' row's SMSOption and EmailOption to word the option audit entries, so it must still hold the
    ''' pre-save values at that point.
    ''' </summary>
    Dim MyDisplayDataSet As DataSet

    ''' <summary>
    ''' After DisplayOperation each array holds exactly five entries, where entry k-1 is the stored
    ''' value of box k and unused slots are empty strings; until a row is loaded they stay Nothing,
    ''' which is what the Save guard tests.
    ''' </summary>
    Dim strSMSNo(), strEmailAddress() As String ' ARRAY DECLARATION FORM SMS NO, EMAIL ADDRESS FROM DATABASE

    Private Sub ApplicationSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            Call FormSettings(Me, ToolTip1)

            If strApplicationCode = strOSW_1_1 And 0 Then
                Call SetControls(Me)
            End If
            ' Save is enabled only when the second character of strFormAccess is 1.
            If strFormAccess.Substring(1, 1) = 1 Then
                cmdSave.Enabled = True
            Else
                cmdSave.Enabled = False
            End If
            ' The data read is left to Timer1, whose tick is handled after Load has returned.
            Timer1.Enabled = True
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Reads the first ApplicationSetup row and selects a radio button per option; their
    ''' CheckedChanged handlers then enable or disable the matching panel. Any stored option value
    ''' other than "N" selects Yes. It then fills the boxes and pads both arrays to five entries for
    ''' cmdSave_Click.
    ''' </summary>
    Public Sub DisplayOperation() ' DISPLAY FUNCTION FOR DISPLAY RECORDS FROM DATABASE
        Try
            MyDisplayDataSet = GetDataSet("Select * FROM ApplicationSetup", strConfigDBName)

            If MyDisplayDataSet Is Nothing Then Exit Sub ' CHECKING THE DATASET VALUE IS NULL OR NOT IF NULL RETURN TO MAIN APPLICATION SETTINGS FORM
            ' With no rows the boxes keep their text, and on a first load the arrays stay Nothing,
            ' so Save will refuse.
            If MyDisplayDataSet.Tables(0).Rows.Count > 0 Then ' COUNTING THE TABLE ROWS VALUE IE>0 THEN FURTHER OPERATION WILL BE EXECUTED

                ' PURPOSE TO CHECK THE DATABASE VALUE AND ACCORDING CHECKED THE FIELDS OPTIONS

                If MyDisplayDataSet.Tables(0).Rows(0)("SMSOption") = "N" Then
                    optSMSNo.Checked = True
                Else
                    optSMSYes.Checked = True
                End If

                If MyDisplayDataSet.Tables(0).Rows(0)("EmailOption") = "N" Then
                    optEmailNo.Checked = True
                Else
                    optEmailYes.Checked = True
                End If

                ' SPLIT SMS AND EMAIL ADDRESS BY COMMA (,) AND STORE EACH VALUE INTO THE ARRAY
                strSMSNo = MyDisplayDataSet.Tables(0).Rows(0)("SMSNo").ToString.Split(",")
                ' Splitting an empty column gives one empty entry, so box 1 is cleared and slots 2
                ' to 5 are handled by the padding loop; "111,222" gives two entries.
                strEmailAddress = MyDisplayDataSet.Tables(0).Rows(0)("EmailAddress").ToString.Split(",")

                ' PURPOSE TO DECLARATION OF CONTROL ARRAY VARIABLES AND CHECK THE VALUES AVAILABLE OR NOT AVAILABLE IN THE DATABASE 
                ' IF AVAILABLE DISPLAY IN THE RESPECTIVE FIELD AND ALSO IF VALUE IS LESS THAN 5 NO OF FIELDS THEN REMAINING VALUE ARRAY REPLACE BY EMPTY
                ' THIS IS FOR BOTH SMS AND EMAIL

                Dim DisplaySMS() As Control = Nothing
                Dim DisplayEmail() As Control = Nothing

                ' SMS NUMBER DISPLAY

                Dim i As Integer
                Dim j As Integer

                ' Box i+1 takes entry i; names that Find cannot locate are skipped. When the loop
                ' ends, i equals the entry count, which is the first slot left to blank.
                For i = 0 To strSMSNo.Length - 1
                    DisplaySMS = pnlSMS.Controls.Find("txtMobileNo" & i + 1, True)
                    If DisplaySMS.Length > 0 Then
                        TryCast(DisplaySMS(0), TextBox).Text = strSMSNo(i)
                    End If
                Next
                ' Five elements (0 to 4) let cmdSave_Click index slots 1 to 5 as k-1, and entries
                ' past the fifth are dropped. With "111,222", i is 2, so j runs from 2 to 4 and
                ' clears boxes 3 to 5 and elements 2 to 4. With six or more entries i is above 4
                ' and no clearing runs.
                ReDim Preserve strSMSNo(4)
                For j = i To 4
                    DisplaySMS = pnlSMS.Controls.Find("txtMobileNo" & j + 1, True)
                    If DisplaySMS.Length > 0 Then
                        TryCast(DisplaySMS(0), TextBox).Text = String.Empty
                    End If
                    strSMSNo(j) = String.Empty
                Next

                ' EMAIL ADDRESS DISPLAY

                For i = 0 To strEmailAddress.Length - 1
                    DisplayEmail = pnlEmail.Controls.Find("txtEmailAddress" & i + 1, True)
                    If DisplayEmail.Length > 0 Then
                        TryCast(DisplayEmail(0), TextBox).Text = strEmailAddress(i)
                    End If
                Next
                ' Same padding as for SMS: the email array becomes five entries and every box past
                ' the stored addresses is cleared.
                ReDim Preserve strEmailAddress(4)
                For j = i To 4
                    DisplayEmail = pnlEmail.Controls.Find("txtEmailAddress" & j + 1, True)
                    If DisplayEmail.Length > 0 Then
                        TryCast(DisplayEmail(0), TextBox).Text = String.Empty
                    End If
                    strEmailAddress(j) = String.Empty
                Next
            End If
        Catch ex As Exception
            ' The error is reported here and the method returns normally, so a caller such as
            ' Timer1_Tick carries on and hides its own wait control.
            Call DisplayPleaseWaitControl(frmWait, False)
            MsgBox(ex.Message, MsgBoxStyle.Information, "Application Settings Display")
        End Try
    End Sub


    ''' <summary>
    ''' Validates the enabled lists, then compares each of the five boxes with the stored array
    ''' entry to build audit texts and the new comma lists. It issues a single UPDATE and writes the
    ''' audit entries only if that update returns 1, before reloading the form.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click

        ' APPLICATION SETTINGS ALL VALUES UPDATION CODE

        ' DECLARATION OF MAIN VARIABLES
        Dim strSMSOpt As String = "N"
        ' These "N" and "Disabled" defaults remain when No is selected; each Yes branch overwrites
        ' them with "Y" and "Enabled".
        Dim strEmailOpt As String = "N"
        Dim strSMSOLd As String = "Disabled"
        Dim strEmailOLd As String = "Disabled"

        Dim strSMSNew, strEmailNew As String

        ' A slot gets text only when it was added, removed or changed; untouched slots stay
        ' Nothing and are skipped when the audit trail is written.
        Dim AudittrailSMSStr(5), AudittrailEmailStr(5) As String

        ' Without a loaded ApplicationSetup row there are no stored values to compare with or to
        ' update.
        If strSMSNo Is Nothing Then
            MsgBox("SAVE OPERATION FAILED", MsgBoxStyle.Information)
            Exit Sub
        End If

        ' CHECK THE IF STATEMENT VALUES VALIDATION

        ' SMS NUMBER VALIDATION
        If optSMSYes.Checked = True Then
            strSMSOpt = "Y"
            strSMSOLd = "Enabled"

            Dim CtrlObjSMS() As Control = Nothing
            Dim txtSMS As TextBox

            ' With SMS on, box 1 must hold something; this test does not trim the text.
            If txtMobileNo1.Text = String.Empty Then
                MsgBox("PLEASE ENTER MOBILE NO.".ToUpper, MsgBoxStyle.Information)
                txtMobileNo1.Focus()
                Exit Sub
            End If

            ' Sequence rule: a non-blank box whose predecessor is blank after trimming is
            ' rejected, so filled boxes form an unbroken run from box 1. For example, with boxes 1
            ' and 3 filled and 2 empty, the check fails at i=3 and focus goes to box 2.
            For i = 2 To 5
                CtrlObjSMS = pnlSMS.Controls.Find("txtMobileNo" & i, True)
                txtSMS = TryCast(CtrlObjSMS(0), TextBox)

                CtrlObjSMS = pnlSMS.Controls.Find("txtMobileNo" & i - 1, True)

                If TryCast(CtrlObjSMS(0), TextBox).Text.Trim = String.Empty And txtSMS.Text.Trim <> String.Empty Then
                    MsgBox("PLEASE ENTER SMS NUMBERS IN SEQUENCE.", MsgBoxStyle.Information)
                    TryCast(CtrlObjSMS(0), TextBox).Focus()
                    Exit Sub
                End If
            Next
        End If

        ' EMAIL ADDRESS VALIDATION
        If optEmailYes.Checked = True Then
            strEmailOpt = "Y"
            strEmailOLd = "Enabled"

            Dim CtrlObjEmail() As Control = Nothing
            Dim txtEmail As TextBox

            ' With email on, box 1 must be filled and must pass IsValidEmailFormat before the
            ' other boxes are looked at.
            If txtEmailAddress1.Text = String.Empty Then
                MsgBox("PLEASE ENTER EMAIL ADDRESS.".ToUpper, MsgBoxStyle.Information)
                txtEmailAddress1.Focus()
                Exit Sub
            End If

            If Not IsValidEmailFormat(txtEmailAddress1.Text) Then
                MsgBox("PLEASE ENTER VALID EMAIL ADDRESS", MsgBoxStyle.Information)
                txtEmailAddress1.Focus()
                Exit Sub
            End If

            ' Each later box is checked in order for the sequence rule and, when filled, for
            ' format, so the first failing box receives the focus and nothing is saved.
            For i = 2 To 5
                CtrlObjEmail = pnlEmail.Controls.Find("txtEmailAddress" & i, True)
                txtEmail = TryCast(CtrlObjEmail(0), TextBox)

                CtrlObjEmail = pnlEmail.Controls.Find("txtEmailAddress" & i - 1, True)
                If TryCast(CtrlObjEmail(0), TextBox).Text.Trim = String.Empty And txtEmail.Text.Trim <> String.Empty Then
                    MsgBox("PLEASE ENTER EMAIL ADDRESS IN SEQUENCE.", MsgBoxStyle.Information)
                    TryCast(CtrlObjEmail(0), TextBox).Focus()
                    Exit Sub
                End If

                If txtEmail.Text <> String.Empty And txtEmailAddress1.Text.Trim = String.Empty Then
                    MsgBox("PLEASE ENTER EMAIL ADDRESS IN SEQUENCE", MsgBoxStyle.Information)
                    txtEmailAddress1.Focus()
                    Exit Sub
                End If

                If txtEmail.Text <> String.Empty Then
                    If Not IsValidEmailFormat(txtEmail.Text) Then
                        MsgBox("PLEASE ENTER VALID EMAIL ADDRESS", MsgBoxStyle.Information)
                        txtEmail.Focus()
                        Exit Sub
                    End If
                End If
            Next
        End If

        ' The wait control is shown only after every check has passed, so none of the early exits
        ' above can leave it on screen.
        Call DisplayPleaseWaitControl(frmWait, True)
        Call Delay(1)

        ' SMS NUMBER UPDATION

        Dim CtrlObjSMSUpd() As Control = Nothing
        Dim txtSMSNoUpd As TextBox

        strSMSNew = String.Empty ' STORE FINAL SMS VALUES AFTER UPDATION OPERATION
        ' Per slot, an empty box over a stored value gives "Removed", a filled box over an empty
        ' slot gives "Added", and a differing filled box gives "Changed From". Only filled boxes
        ' join strSMSNo's replacement list, in box order, whichever option is selected. With
        ' stored "111,222" and boxes "111","333","444", slot 2 becomes "Changed From 222 To 333",
        ' slot 3 becomes "444 Added", and strSMSNew is "111,333,444".
        For k = 1 To 5 ' START LOOP
            CtrlObjSMSUpd = pnlSMS.Controls.Find("txtMobileNo" & k, True)
            If CtrlObjSMSUpd.Length = 0 Then Continue For
            txtSMSNoUpd = TryCast(CtrlObjSMSUpd(0), TextBox)
            ' IF NO TEXT BOX AVAILABLE THEN LOOP CONTINUES

            ' PURPOSE TO UPDATE SMS NO AND WITH APPROPRIATE MESSAGE PASSED IN STRING

            ' DELETE SMS NO
            If txtSMSNoUpd.Text = String.Empty And strSMSNo(k - 1) <> String.Empty Then
                AudittrailSMSStr(k - 1) = "Mobile No " & k & " " & strSMSNo(k - 1) & " Removed"
            End If
            ' ADD SMS NO
            If txtSMSNoUpd.Text <> String.Empty And strSMSNo(k - 1) = String.Empty Then
                AudittrailSMSStr(k - 1) = "Mobile No " & k & " " & txtSMSNoUpd.Text & " Added"
                ' A comma is added only between entries, never before the first.
                If strSMSNew <> String.Empty Then strSMSNew = strSMSNew & ","
                strSMSNew = strSMSNew & txtSMSNoUpd.Text
            End If
            ' CHANGED EXISTING SMS NO
            If txtSMSNoUpd.Text <> String.Empty And strSMSNo(k - 1) <> String.Empty Then
                ' An unchanged number produces no audit text but is still carried into the new
                ' list below.
                If txtSMSNoUpd.Text <> strSMSNo(k - 1) Then
                    AudittrailSMSStr(k - 1) = "Mobile No " & k & " " & "Changed From " & strSMSNo(k - 1) & " To " & txtSMSNoUpd.Text
                End If
                If strSMSNew <> String.Empty Then strSMSNew = strSMSNew & ","
                strSMSNew = strSMSNew & txtSMSNoUpd.Text
            End If

        Next '  END LOOP

        ' EMAIL ADDRESS UPDATION

        Dim CtrlObjEmailUpd() As Control = Nothing
        Dim txtEmailNoUpd As TextBox

        strEmailNew = String.Empty
        ' Mirrors the SMS loop: it builds the per-slot email audit texts and strEmailNew from the
        ' filled boxes.
        For k = 1 To 5
            CtrlObjEmailUpd = pnlEmail.Controls.Find("txtEmailAddress" & k, True)
            If CtrlObjEmailUpd.Length = 0 Then Continue For
            txtEmailNoUpd = TryCast(CtrlObjEmailUpd(0), TextBox)

            ' DELETE EMAIL NO
            If txtEmailNoUpd.Text = String.Empty And strEmailAddress(k - 1) <> String.Empty Then
                AudittrailEmailStr(k - 1) = "Email Address " & k & " " & strEmailAddress(k - 1) & " Removed"
            End If
            ' ADD EMAIL NO
            If txtEmailNoUpd.Text <> String.Empty And strEmailAddress(k - 1) = String.Empty Then
                AudittrailEmailStr(k - 1) = "Email Address " & k & " " & txtEmailNoUpd.Text & " Added"
                If strEmailNew <> String.Empty Then strEmailNew = strEmailNew & ","
                strEmailNew = strEmailNew & txtEmailNoUpd.Text
            End If
            ' CHANGED EXISTING EMAIL NO
            If txtEmailNoUpd.Text <> String.Empty And strEmailAddress(k - 1) <> String.Empty Then
                If txtEmailNoUpd.Text <> strEmailAddress(k - 1) Then
                    AudittrailEmailStr(k - 1) = "Email Address " & k & " " & "Changed From " & strEmailAddress(k - 1) & " To " & txtEmailNoUpd.Text
                End If
                If strEmailNew <> String.Empty Then strEmailNew = strEmailNew & ","
                strEmailNew = strEmailNew & txtEmailNoUpd.Text
            End If
        Next

        ' FINAL UPDATION OPERATION CODE

        Dim strUpdate As String

        ' Apostrophes in the lists are doubled for the SQL literals, while the option values can
        ' only be "Y" or "N". With no WHERE clause every ApplicationSetup row receives these
        ' values, and DisplayOperation reads only the first.
        strUpdate = "UPDATE ApplicationSetup SET SMSOption = '" & strSMSOpt & "',SMSNo='" & strSMSNew.Replace("'", "''") & "', EmailOption='" & strEmailOpt & "',EmailAddress='" & strEmailNew.Replace("'", "''") & "'"
        ' Audit entries, the reload and the service restart happen only when UpdateTabelQuery
        ' returns 1; otherwise it has shown the error and the wait control is hidden.
        If UpdateTabelQuery(strUpdate, strConfigDBName) = 1 Then
            ' The old label treats a stored "N" as Disabled and anything else as Enabled, and the
            ' new label is strSMSOLd in upper case. A stored "N" with Yes checked gives "SMS
            ' Option Changed From Disabled To ENABLED". This must run before DisplayOperation
            ' replaces the dataset.
            If strSMSOpt <> MyDisplayDataSet.Tables(0).Rows(0)("SMSOption").ToString Then
                Call UpdateUserAuditTrail("SMS Option Changed From " & IIf(MyDisplayDataSet.Tables(0).Rows(0)("SMSOption").ToString = "N", "Disabled", "Enabled") & " To " & strSMSOLd.ToUpper)
            End If
            If strEmailOpt <> MyDisplayDataSet.Tables(0).Rows(0)("EmailOption").ToString Then
                Call UpdateUserAuditTrail("EMAIL Option Changed From " & IIf(MyDisplayDataSet.Tables(0).Rows(0)("EmailOption").ToString = "N", "Disabled", "Enabled") & " To " & strEmailOLd.ToUpper)
            End If

            ' Slot audits are written in slot order, with the SMS entry before the email entry for
            ' each slot; index 5 of both arrays is never filled.
            For i = 0 To 4
                If AudittrailSMSStr(i) IsNot Nothing Then
                    Call UpdateUserAuditTrail(AudittrailSMSStr(i))
                End If
                If AudittrailEmailStr(i) IsNot Nothing Then
                    Call UpdateUserAuditTrail(AudittrailEmailStr(i))
                End If
            Next
            Call DisplayPleaseWaitControl(frmWait, False)
            MsgBox("SETTINGS UPDATED SUCCESSFULLY", MsgBoxStyle.Information)
            ' The reload refreshes the dataset and both arrays, so the next save compares against
            ' what was just stored.
            Call DisplayOperation()
            Call RestartService()
        Else
            Call DisplayPleaseWaitControl(frmWait, False)
        End If

    End Sub

    ' OPTIONS CODE
    ' IF SMS, EMAIL OPTION = DISABLED THEN YES/NO FILELD REMAINING OR APPRICATION OPERATION NOT EXECUTED
    ' ONLY VALUE IS DISPLAY 

    Private Sub optSMSNo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSMSNo.CheckedChanged
        ' When the selection moves, CheckedChanged fires for both buttons of the pair, and only
        ' the one becoming checked sets the panel. SetControls runs on every change, checked or
        ' not.
        If optSMSNo.Checked = True Then
            pnlSMS.Enabled = False
        End If
        Call SetControls(Me)
    End Sub

    Private Sub optSMSYes_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSMSYes.CheckedChanged
        ' Turning Yes on re-enables the SMS boxes for editing; their text is kept either way and
        ' is saved regardless of the option.
        If optSMSYes.Checked = True Then
            pnlSMS.Enabled = True
        End If
        Call SetControls(Me)
    End Sub

    Private Sub optEmailNo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optEmailNo.CheckedChanged
        ' Disables the email panel when No becomes checked; the addresses stay in the boxes and
        ' are still written by Save.
        If optEmailNo.Checked = True Then
            pnlEmail.Enabled = False
        End If
        Call SetControls(Me)
    End Sub

    Private Sub optEmailYes_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optEmailYes.CheckedChanged
        ' Enables the email panel so the addresses can be edited and are validated on Save.
        If optEmailYes.Checked = True Then
            pnlEmail.Enabled = True
        End If
        Call SetControls(Me)
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The timer is switched off first so that this tick runs a single load.
        Timer1.Enabled = False
        Call DisplayPleaseWaitControl(frmWait, True)
        Call Delay(1)
        Call DisplayOperation()
        Call DisplayPleaseWaitControl(frmWait, False)
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub


    '  TEXT BOX KEYPRESS EVENT
    '  THIS FUNCTION WILL ACCEPT ONLY NUMERICS AND + SIGN
    '  ALSO EXCEPT BACKSPACE IN CHARACTER ARRAY

    Private Sub txtMobileNo1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMobileNo1.KeyPress
        ' Backspace (8) is always accepted. '+' (43) is refused once the box already contains one,
        ' and any other character outside the digits 48 to 57 is refused. In "+91", another '+' is
        ' refused, '5' is accepted and 'a' is refused; the single '+' may be typed at any
        ' position.
        If Asc(e.KeyChar) <> 8 Then
            If txtMobileNo1.Text.Trim.Contains("+") And Asc(e.KeyChar) = 43 Then
                e.Handled = True
            ElseIf (Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57) And (Asc(e.KeyChar) <> 43) Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub txtMobileNo2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMobileNo2.KeyPress
        ' Same filter as box 1, checked against this box's own text.
        If Asc(e.KeyChar) <> 8 Then
            If txtMobileNo2.Text.Trim.Contains("+") And Asc(e.KeyChar) = 43 Then
                e.Handled = True
            ElseIf (Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57) And (Asc(e.KeyChar) <> 43) Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub txtMobileNo3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMobileNo3.KeyPress
        ' Same filter as box 1, checked against this box's own text.
        If Asc(e.KeyChar) <> 8 Then
            If txtMobileNo3.Text.Trim.Contains("+") And Asc(e.KeyChar) = 43 Then
                e.Handled = True
            ElseIf (Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57) And (Asc(e.KeyChar) <> 43) Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub txtMobileNo4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMobileNo4.KeyPress
        ' Same filter as box 1, checked against this box's own text.
        If Asc(e.KeyChar) <> 8 Then
            If txtMobileNo4.Text.Trim.Contains("+") And Asc(e.KeyChar) = 43 Then
                e.Handled = True
            ElseIf (Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57) And (Asc(e.KeyChar) <> 43) Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub txtMobileNo5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMobileNo5.KeyPress
        ' Same filter as box 1, checked against this box's own text.
        If Asc(e.KeyChar) <> 8 Then
            If txtMobileNo5.Text.Trim.Contains("+") And Asc(e.KeyChar) = 43 Then
                e.Handled = True
            ElseIf (Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57) And (Asc(e.KeyChar) <> 43) Then
                e.Handled = True
            End If
        End If
    End Sub

End Class
