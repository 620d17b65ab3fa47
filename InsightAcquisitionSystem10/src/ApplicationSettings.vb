' Edits the first ApplicationSetup row of the configuration database through a form: company and
' department text, header and footer notes, the logo, backup path and time, lock count,
' auto-logout time, header cell colour, report fonts and two date-time format strings. Loading is
' deferred. Load enables Timer1, and its one-shot Tick fills the combo boxes, creates the shared
' font selector and calls DisplayOperation to copy the row into the controls. The format combo
' boxes build two labels through their change handlers, and blnDisplayFlag and blnADisplayFlag
' stop those handlers from mirroring separators while DisplayOperation is setting them.
' cmdSave_Click validates the input, updates the row, writes an audit entry for each changed field
' and reloads the form; the logo is stored separately as a file under the startup folder.
#Region "NameSpace - System"
Imports System.IO
#End Region

Public Class ApplicationSettings

#Region "General Declaration"
    ''' <summary>
    ''' Holds the dataset most recently read by DisplayOperation; it is replaced on every reload.
    ''' </summary>
    Dim MyDisplayDataSet As DataSet
    ''' <summary>
    ''' Created once in Timer1_Tick and shared by every font button, so the last button clicked
    ''' decides which textbox it is pointed at.
    ''' </summary>
    Dim ucFontSelector As ucFonts
    ''' <summary>
    ''' True while DisplayOperation is writing the data-log (blnDisplayFlag) and audit
    ''' (blnADisplayFlag) format combo boxes. While True, the change handlers skip separator
    ''' mirroring and time-only changes. Both are reset to False only when a setup row was found.
    ''' </summary>
    Private blnDisplayFlag, blnADisplayFlag As Boolean

#End Region
    ''' <summary>
    ''' Index 0 is a "Select" placeholder that cmdSave_Click rejects, so the user must pick YES or
    ''' NO. Any exception while filling the list is swallowed and the box may be left partly filled.
    ''' </summary>
    Public Sub PopulateReportDisplayComboBox(ByVal cmbObj As ComboBox)
        Try
            cmbObj.Items.Clear()
            cmbObj.Items.Add(New clsMyList("Select", "0", ""))
            cmbObj.Items.Add(New clsMyList("YES", "YES", ""))
            cmbObj.Items.Add(New clsMyList("NO", "NO", ""))
            cmbObj.SelectedIndex = 0
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Only prepares the form; the data itself is loaded later by Timer1_Tick.
    ''' </summary>
    Private Sub ApplicationSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Call modFunctions.FormSettings(Me, ToolTip1)
            ' Starts disabled; DisplayOperation enables it only when the stored VisibleLogo is
            ' "1".
            cmdBrowseLogo.Enabled = False
            ' Deferring the load to the first tick lets the form appear before the database reads
            ' and combo filling run.
            Timer1.Enabled = True
            If strApplicationCode = strOSW_1_1 And 0 = 1 Then
                Call SetControls(Me)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Copies the first ApplicationSetup row into the controls. The combo boxes must already be
    ''' filled (Timer1_Tick does this first), because values are chosen with FindStringExact or by
    ''' matching existing items. Errors are shown in a message box rather than raised.
    ''' </summary>
    Public Sub DisplayOperation()
        Dim i As Integer
        Dim sLogo As String
        Dim arrReportDateTimeFormat() As String

        Try
            ' A default that stays only if no row is found, because both format labels are
            ' overwritten from the row further down.
            lblLogDateTimeFormat.Text = "dd/mm/yyyy HH:mm:ss"

            ' Raised before any combo box is touched, so the separator and time change handlers
            ' fired by the assignments below do not run their mirroring logic.
            blnDisplayFlag = True
            blnADisplayFlag = True
            i = 0

            'a. Company Name
            'b. Department Name
            'd. Header Note
            'e. Footer Note
            'f. Visible Logo 
            'g. BackupLocalPath
            MyDisplayDataSet = GetDataSet("Select * FROM ApplicationSetup", strConfigDBName)
            ' A Nothing dataset leaves the controls as they are, and both display flags stay True.
            If MyDisplayDataSet Is Nothing Then Return

            With MyDisplayDataSet
                If .Tables(0).Rows.Count > 0 Then
                    ' The logo is read from a fixed file under the startup folder, the same path
                    ' cmdBrowseLogo_Click writes to, not from the database.
                    sLogo = Path.Combine(Application.StartupPath, "Logo", "Logo_L.jpg")
                    ' The key is kept in a hidden textbox and later used in the WHERE clause of
                    ' both the snapshot query and the UPDATE in cmdSave_Click.
                    hdnRecordKeyId.Text = .Tables(0).Rows(0).Item("ApplicationSetupId").ToString & ""
                    txtCompanyName.Text = .Tables(0).Rows(0).Item("CompanyName").ToString & ""
                    txtDepartmentName.Text = .Tables(0).Rows(0).Item("DepartmentName").ToString & ""
                    txtHeaderNote.Text = .Tables(0).Rows(0).Item("HeaderNote").ToString & ""
                    txtFooterNote.Text = .Tables(0).Rows(0).Item("FooterNote").ToString & ""
                    txtCompanyCode.Text = .Tables(0).Rows(0).Item("CompanyCode").ToString & ""
                    If .Tables(0).Rows(0).Item("VisibleLogo").ToString = "1" Then
                        chkDisplayLogo.Checked = True
                        cmdBrowseLogo.Enabled = True
                    Else
                        chkDisplayLogo.Checked = False
                        cmdBrowseLogo.Enabled = False
                    End If
                    ' The bitmap is re-encoded into memory and the file-based image disposed, so
                    ' the picture box does not keep Logo_L.jpg locked. This lets
                    ' cmdBrowseLogo_Click delete and replace the file later.
                    If System.IO.File.Exists(sLogo) Then
                        Dim source_image As Image = Bitmap.FromFile(sLogo)
                        Dim ms As New System.IO.MemoryStream
                        source_image.Save(ms, System.Drawing.Imaging.ImageFormat.Gif)
                        source_image.Dispose()
                        ' Wrapping the stream image in a new Bitmap copies its pixels, which is
                        ' why the memory stream can be disposed straight after.
                        pictLogo.Image = New Bitmap(Bitmap.FromStream(ms))
                        ms.Dispose()
                    End If
                    txtAutoDatabaseBackupPath.Text = .Tables(0).Rows(0).Item("BackupLocalPath").ToString
                    cmbRptDisplayDateTime.Text = .Tables(0).Rows(0).Item("ReportDisplayDateTime").ToString
                    cmbUserLockCount.Text = .Tables(0).Rows(0).Item("PasswordLockCount").ToString
                    cmbAutoLogoutTime.Text = .Tables(0).Rows(0).Item("SystemAutoLogoutTime").ToString
                    txtEmailSMSTimeDelay.Text = .Tables(0).Rows(0).Item("EmailSMSTimeDelay").ToString

                    ' The colour list must already be filled by PopulateColor; a stored name that
                    ' is not in the list gives -1 and no selection.
                    cmbHeaderCellBgColor.SelectedIndex = cmbHeaderCellBgColor.FindStringExact(.Tables(0).Rows(0).Item("HeaderCellBgColor"))
                    dtpBackupTime.Value = .Tables(0).Rows(0).Item("BackupTime").ToString
                    ''''''''''''' Data Log Date Time
                    arrReportDateTimeFormat = .Tables(0).Rows(0).Item("LogDateTimeFormat").ToString.Replace("/", "@").Replace("-", "@").Replace(".", "@").Replace(" ", "@").Split("@")
                    ' cmbDD must be set first, because its change handler rebuilds the item lists
                    ' of cmbMM and cmbYYYY that the next two lookups search.
                    cmbDD.SelectedIndex = cmbDD.FindStringExact(arrReportDateTimeFormat(0))
                    cmbMM.SelectedIndex = cmbMM.FindStringExact(arrReportDateTimeFormat(1))
                    cmbYYYY.SelectedIndex = cmbYYYY.FindStringExact(arrReportDateTimeFormat(2))
                    ' The separator is found by testing "/", then ".", then "-", in that order,
                    ' and mapped to index 0, 1 or 2 of both separator boxes. A format holding none
                    ' of them leaves both separator boxes as they were.
                    If .Tables(0).Rows(0).Item("LogDateTimeFormat").ToString.Contains("/") Then
                        cmbDDSP.SelectedIndex = 0
                        cmbMMSP.SelectedIndex = 0
                    ElseIf .Tables(0).Rows(0).Item("LogDateTimeFormat").ToString.Contains(".") Then
                        cmbDDSP.SelectedIndex = 1
                        cmbMMSP.SelectedIndex = 1
                    ElseIf .Tables(0).Rows(0).Item("LogDateTimeFormat").ToString.Contains("-") Then
                        cmbDDSP.SelectedIndex = 2
                        cmbMMSP.SelectedIndex = 2
                    End If
                    i = 0
                    ' Matches the time part against each item and selects the first equal one; if
                    ' none matches, cmbTime keeps whatever index its handler set.
                    For Each cbotem As Object In cmbTime.Items
                        If cbotem = arrReportDateTimeFormat(3) Then
                            cmbTime.SelectedIndex = i
                            Exit For
                        End If
                        i = i + 1
                    Next
                    ''''''''''' Audit & Timestamp Date Time
                    arrReportDateTimeFormat = .Tables(0).Rows(0).Item("AuditDateTimeFormat").ToString.Replace("/", "@").Replace("-", "@").Replace(".", "@").Replace(" ", "@").Split("@")
                    cmbADD.SelectedIndex = cmbADD.FindStringExact(arrReportDateTimeFormat(0))
                    cmbAMM.SelectedIndex = cmbAMM.FindStringExact(arrReportDateTimeFormat(1))
                    cmbAYYYY.SelectedIndex = cmbAYYYY.FindStringExact(arrReportDateTimeFormat(2))
                    If .Tables(0).Rows(0).Item("AuditDateTimeFormat").ToString.Contains("/") Then
                        cmbADDSP.SelectedIndex = 0
                        cmbAMMSP.SelectedIndex = 0
                    ElseIf .Tables(0).Rows(0).Item("AuditDateTimeFormat").ToString.Contains(".") Then
                        cmbADDSP.SelectedIndex = 1
                        cmbAMMSP.SelectedIndex = 1
                    ElseIf .Tables(0).Rows(0).Item("AuditDateTimeFormat").ToString.Contains("-") Then
                        cmbADDSP.SelectedIndex = 2
                        cmbAMMSP.SelectedIndex = 2
                    End If
                    i = 0
                    For Each cbotem As Object In cmbATime.Items
                        If cbotem = arrReportDateTimeFormat(3) Then
                            cmbATime.SelectedIndex = i
                            Exit For
                        End If
                        i = i + 1
                    Next
                    ' Restores the labels to the stored strings exactly, replacing whatever the
                    ' change handlers assembled while the combo boxes were being set.
                    lblLogDateTimeFormat.Text = .Tables(0).Rows(0).Item("LogDateTimeFormat").ToString
                    lblAuditDateTimeFormat.Text = .Tables(0).Rows(0).Item("AuditDateTimeFormat").ToString
                    txtCompanyFont.Text = .Tables(0).Rows(0).Item("CompanyFont")
                    txtDeparmentFont.Text = .Tables(0).Rows(0).Item("DeparmentFont")
                    txtReportNameFont.Text = .Tables(0).Rows(0).Item("ReportNameFont")
                    txtFooterFont.Text = .Tables(0).Rows(0).Item("FooterFont")
                    txtHeaderFont.Text = .Tables(0).Rows(0).Item("HeaderFont")
                    txtHeaderSectionFont.Text = .Tables(0).Rows(0).Item("HeaderSectionFont")
                    txtHeaderCellFont.Text = .Tables(0).Rows(0).Item("HeaderCellFont")
                    txtContentFont.Text = .Tables(0).Rows(0).Item("ContentFont")

                    ' The email/SMS delay panel is shown if either option is "Y"; a value other
                    ' than "Y" counts as off.
                    If .Tables(0).Rows(0).Item("EmailOption").ToString = "Y" Or .Tables(0).Rows(0).Item("SMSOption").ToString = "Y" Then
                        pnlEmailSMS.Visible = True
                    Else
                        pnlEmailSMS.Visible = False
                    End If

                    ' Cleared only after every combo box has been set, so user changes from now on
                    ' mirror separators and rebuild the labels.
                    blnDisplayFlag = False
                    blnADisplayFlag = False
                End If
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Application Settings Display")
        End Try
    End Sub

    ''' <summary>
    ''' Validation stops at the first failing field, shows a message and focuses that control. Only
    ''' after all checks pass is the row updated and compared with its previous values.
    ''' </summary>
    Private Sub cmdSave_Click(sender As System.Object, e As System.EventArgs) Handles cmdSave.Click
        If txtCompanyName.Text = "" Then
            MsgBox("PLEASE ENTER COMPANY NAME.".ToUpper, MsgBoxStyle.Information)
            txtCompanyName.Focus()
            Exit Sub
        ElseIf txtDepartmentName.Text.Trim = "" Then
            MsgBox("PLEASE ENTER DEPARTMENT NAME.".ToUpper, MsgBoxStyle.Information)
            txtDepartmentName.Focus()
            Exit Sub
        ElseIf txtHeaderNote.Text.Trim = "" Then
            MsgBox("PLEASE ENTER HEADER NOTE.".ToUpper, MsgBoxStyle.Information)
            txtHeaderNote.Focus()
            Exit Sub
        ElseIf txtFooterNote.Text.Trim = "" Then
            MsgBox("PLEASE ENTER FOOTER NOTE.".ToUpper, MsgBoxStyle.Information)
            txtFooterNote.Focus()
            Exit Sub
        ElseIf cmbRptDisplayDateTime.SelectedIndex = 0 Then
            MsgBox("Please Select Report Display DateTime...".ToUpper, MsgBoxStyle.Information)
            cmbRptDisplayDateTime.Focus()
            Exit Sub
        ElseIf cmbUserLockCount.SelectedIndex = 0 Then
            MsgBox("Please Select User Lock Count...".ToUpper, MsgBoxStyle.Information)
            cmbUserLockCount.Focus()
            Exit Sub
        ElseIf txtEmailSMSTimeDelay.Text.Trim = "" Then
            MsgBox("PLEASE ENTER Email SMS Time Delay.".ToUpper, MsgBoxStyle.Information)
            txtEmailSMSTimeDelay.Focus()
            Exit Sub
        End If

        ' VisibleLogo is stored as the text "1" or "0", the same values DisplayOperation tests.
        If chkDisplayLogo.Checked = True Then
            strLogoVisible = "1"
        Else
            strLogoVisible = "0"
        End If
        Dim strUpdateSQL As String
        ' The row is read before the UPDATE so that the old values can be compared with the new
        ' ones for the audit trail below.
        Dim dtOldSetup As DataTable = GetDataTable("SELECT * from ApplicationSetup where ApplicationSetupId = '" & ReplaceStr1(hdnRecordKeyId.Text) & "' ", strConfigDBName)
        strUpdateSQL = "UPDATE ApplicationSetup SET CompanyName='" & ReplaceStr1(txtCompanyName.Text.Trim) & "'"
        strUpdateSQL += ",DepartmentName='" & ReplaceStr1(txtDepartmentName.Text.Trim) & "'"
        strUpdateSQL += ",HeaderNote='" & ReplaceStr1(txtHeaderNote.Text.Trim) & "'"
        strUpdateSQL += ",FooterNote='" & ReplaceStr1(txtFooterNote.Text.Trim) & "'"
        strUpdateSQL += ",VisibleLogo='" & strLogoVisible & "'"
        strUpdateSQL += ",BackupLocalPath='" & ReplaceStr1(txtAutoDatabaseBackupPath.Text.Trim) & "'"
        strUpdateSQL += ",ReportDisplayDateTime='" & ReplaceStr1(cmbRptDisplayDateTime.Text) & "'"
        strUpdateSQL += ",PasswordLockCount='" & ReplaceStr1(cmbUserLockCount.Text) & "'"
        strUpdateSQL += ",SystemAutoLogoutTime='" & ReplaceStr1(cmbAutoLogoutTime.Text) & "'"
        ' BackupTime is written as the current date joined to the chosen time, so only its time
        ' part carries the user's setting.
        strUpdateSQL += ",BackupTime='" & TranslateDate(Now.ToString) & " " & TranslateTime(dtpBackupTime.Value, True) & "'"
        strUpdateSQL += ",HeaderCellBgColor='" & ReplaceStr1(cmbHeaderCellBgColor.Text) & "'"
        strUpdateSQL += ",LogDateTimeFormat='" & ReplaceStr1(lblLogDateTimeFormat.Text) & "'"
        strUpdateSQL += ",AuditDateTimeFormat='" & ReplaceStr1(lblAuditDateTimeFormat.Text) & "'"
        strUpdateSQL += ",CompanyFont='" & ReplaceStr1(txtCompanyFont.Text) & "'"
        strUpdateSQL += ",DeparmentFont='" & ReplaceStr1(txtDeparmentFont.Text) & "'"
        strUpdateSQL += ",ReportNameFont='" & ReplaceStr1(txtReportNameFont.Text) & "'"
        strUpdateSQL += ",FooterFont='" & ReplaceStr1(txtFooterFont.Text) & "'"
        strUpdateSQL += ",HeaderFont='" & ReplaceStr1(txtHeaderFont.Text) & "'"
        strUpdateSQL += ",HeaderSectionFont='" & ReplaceStr1(txtHeaderSectionFont.Text) & "'"
        strUpdateSQL += ",HeaderCellFont='" & ReplaceStr1(txtHeaderCellFont.Text) & "'"
        strUpdateSQL += ",ContentFont='" & ReplaceStr1(txtContentFont.Text) & "'"
        strUpdateSQL += ",EmailSMSTimeDelay='" & ReplaceStr1(txtEmailSMSTimeDelay.Text) & "' where ApplicationSetupId = '" & ReplaceStr1(hdnRecordKeyId.Text) & "'"
        ' A result of 0 ends the method with no audit entries, no success message and no reload.
        If UpdateTabelQuery(strUpdateSQL, strConfigDBName) = 0 Then Return
        'WRITING THE MODIFICATION DETAILS IN USER TRAIL TABLE
        intLogOutTime = Val(cmbAutoLogoutTime.Text) * 60
        intPasswordLockCount = Val(cmbUserLockCount.Text)
        ' Each field is compared with its snapshot value, and an entry is written only for fields
        ' that differ. Company, department and delay entries include both old and new text, while
        ' note and font entries only record that a change happened.
        If dtOldSetup.Rows(0)("CompanyName").ToString <> txtCompanyName.Text.Trim Then UpdateUserAuditTrail("Company Name Changed From " & ReplaceStr1(dtOldSetup.Rows(0)("CompanyName").ToString) & " To " & ReplaceStr1(txtCompanyName.Text) & "")
        If dtOldSetup.Rows(0)("DepartmentName").ToString <> txtDepartmentName.Text.Trim Then Call UpdateUserAuditTrail("Department Name Changed From " & ReplaceStr1(dtOldSetup.Rows(0)("DepartmentName").ToString) & " To " & ReplaceStr1(txtDepartmentName.Text) & "")
        If dtOldSetup.Rows(0)("HeaderNote").ToString <> txtHeaderNote.Text.Trim Then Call UpdateUserAuditTrail("Header Note Changed")
        If dtOldSetup.Rows(0)("FooterNote").ToString <> txtFooterNote.Text.Trim Then Call UpdateUserAuditTrail("Footer Note Changed")
        If dtOldSetup.Rows(0)("VisibleLogo").ToString <> strLogoVisible Then Call UpdateUserAuditTrail("Logo Visibility Changed From " & IIf(dtOldSetup.Rows(0)("VisibleLogo").ToString = "0", "No", "Yes") & " To " & IIf(strLogoVisible = "0", "No", "Yes") & "")
        ' A changed backup path, like a changed backup time below, restarts the service. If both
        ' change, RestartService runs twice.
        If dtOldSetup.Rows(0)("BackupLocalPath").ToString <> txtAutoDatabaseBackupPath.Text.Trim Then
            Call UpdateUserAuditTrail("Auto Database Backup Path Changed")
            Call RestartService()
        End If

        If dtOldSetup.Rows(0)("PasswordLockCount").ToString <> cmbUserLockCount.Text Then Call UpdateUserAuditTrail("User Lock Count Changed From " & dtOldSetup.Rows(0)("PasswordLockCount") & " To " & cmbUserLockCount.Text & "")
        If dtOldSetup.Rows(0)("SystemAutoLogoutTime").ToString <> cmbAutoLogoutTime.Text.Trim Then Call UpdateUserAuditTrail("Auto Logout Time Changed From " & dtOldSetup.Rows(0)("SystemAutoLogoutTime").ToString & " To " & cmbAutoLogoutTime.Text & "")
        ' Both sides go through TranslateTime, so only the time of day is compared and the date
        ' part written by the UPDATE does not count as a change.
        If TranslateTime(dtOldSetup.Rows(0)("BackupTime"), True).ToString <> TranslateTime(dtpBackupTime.Value, True).ToString Then
            Call UpdateUserAuditTrail("Auto Backup Time Changed From " & TranslateTime(dtOldSetup.Rows(0)("BackupTime"), True).ToString & " To " & TranslateTime(dtpBackupTime.Value, True).ToString & "")
            Call RestartService()
        End If
        If dtOldSetup.Rows(0)("HeaderCellBgColor").ToString <> cmbHeaderCellBgColor.Text Then Call UpdateUserAuditTrail("Header Cell Bg Color Changed From " & dtOldSetup.Rows(0)("HeaderCellBgColor").ToString & " To " & cmbHeaderCellBgColor.Text & "")
        If dtOldSetup.Rows(0)("LogDateTimeFormat").ToString <> lblLogDateTimeFormat.Text Then Call UpdateUserAuditTrail("Data Log Date Time Format Changed From " & dtOldSetup.Rows(0)("LogDateTimeFormat").ToString & " To " & lblLogDateTimeFormat.Text & "")
        If dtOldSetup.Rows(0)("AuditDateTimeFormat").ToString <> lblAuditDateTimeFormat.Text Then Call UpdateUserAuditTrail("Audit & Time Stamp Format Changed From " & dtOldSetup.Rows(0)("AuditDateTimeFormat").ToString & " To " & lblAuditDateTimeFormat.Text & "")
        If dtOldSetup.Rows(0)("CompanyFont").ToString <> txtCompanyFont.Text Then Call UpdateUserAuditTrail("Company Name Font Changed")
        If dtOldSetup.Rows(0)("DeparmentFont").ToString <> txtDeparmentFont.Text Then Call UpdateUserAuditTrail("Deparment Name Font Changed")
        If dtOldSetup.Rows(0)("HeaderFont").ToString <> txtHeaderFont.Text Then Call UpdateUserAuditTrail("Header Note Font Changed")
        If dtOldSetup.Rows(0)("FooterFont").ToString <> txtFooterFont.Text Then Call UpdateUserAuditTrail("Footer Note Font Changed")
        If dtOldSetup.Rows(0)("ReportNameFont").ToString <> txtReportNameFont.Text Then Call UpdateUserAuditTrail("Report Name Font Changed")
        If dtOldSetup.Rows(0)("HeaderSectionFont").ToString <> txtHeaderSectionFont.Text Then Call UpdateUserAuditTrail("Report Header Section Font Changed")
        If dtOldSetup.Rows(0)("HeaderCellFont").ToString <> txtHeaderCellFont.Text Then Call UpdateUserAuditTrail("Report Header Cell Font Changed")
        If dtOldSetup.Rows(0)("ContentFont").ToString <> txtContentFont.Text Then Call UpdateUserAuditTrail("Report Content Font Changed")
        If dtOldSetup.Rows(0)("EmailSMSTimeDelay").ToString <> txtEmailSMSTimeDelay.Text Then Call UpdateUserAuditTrail("Email SMS Time Delay Changed From " & ReplaceStr1(dtOldSetup.Rows(0)("EmailSMSTimeDelay").ToString) & " To " & ReplaceStr1(txtEmailSMSTimeDelay.Text) & "")
        MsgBox("APPLICATION SETUP UPDATED SUCCESSFULLY", MsgBoxStyle.Information)
        ' Reloads the form from the database so it shows the values as stored.
        Call DisplayOperation()

    End Sub

    ''' <summary>
    ''' Fills the backup path only when the dialog returns OK; cancelling keeps the previous path.
    ''' </summary>
    Private Sub cmdHMIFilePath1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHMIFilePath1.Click
        Dim getFilePath As New FolderBrowserDialog
        With getFilePath
            .RootFolder = System.Environment.SpecialFolder.Desktop
            .SelectedPath = "c:\"
            .Description = "SELECT DESTINATION DIRECTORY"
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                txtAutoDatabaseBackupPath.Text = .SelectedPath
            End If
        End With
    End Sub
    ''' <summary>
    ''' Returns a new image that the caller owns. With aspect ratio kept, each axis is scaled only
    ''' when it is larger than its limit (200 wide, 100 high), and the smaller factor is applied to
    ''' both axes. For example, 400x200 fitted to 100x50 gives factors 0.25 and 0.25 and a 100x50
    ''' result. An image of 150x300 gives factors 1 and 0.1667, which produces 25x50.
    ''' </summary>
    Public Shared Function ResizeImage(ByVal image As Image, ByVal size As Size, Optional ByVal preserveAspectRatio As Boolean = True) As Image
        Dim newWidth As Integer
        Dim newHeight As Integer
        If preserveAspectRatio Then
            Dim originalWidth As Integer = image.Width
            Dim originalHeight As Integer = image.Height

            Dim percentWidth As Single
            If originalWidth <= 200 Then
                percentWidth = 1
            Else
                percentWidth = CSng(size.Width) / CSng(originalWidth)
            End If

            Dim percentHeight As Single
            If originalHeight <= 100 Then
                percentHeight = 1
            Else
                percentHeight = CSng(size.Height) / CSng(originalHeight)
            End If

            ' Using the smaller factor keeps the result inside the target box on the tighter axis.
            Dim percent As Single = If(percentHeight < percentWidth, percentHeight, percentWidth)
            newWidth = CInt(originalWidth * percent)
            newHeight = CInt(originalHeight * percent)
        Else
            newWidth = size.Width
            newHeight = size.Height
        End If
        ' Without aspect ratio, the image is stretched to the exact requested size.
        Dim newImage As Image = New Bitmap(newWidth, newHeight)
        Using graphicsHandle As Graphics = Graphics.FromImage(newImage)
            graphicsHandle.PixelOffsetMode = Drawing2D.PixelOffsetMode.HighQuality
            graphicsHandle.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            graphicsHandle.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
            graphicsHandle.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            graphicsHandle.DrawImage(image, 0, 0, newWidth, newHeight)
        End Using
        Return newImage
    End Function
    ''' <summary>
    ''' Returns the first codec whose FormatID equals the format's Guid, or Nothing if none matches.
    ''' </summary>
    Private Function GetEncoder(format As Imaging.ImageFormat) As Imaging.ImageCodecInfo

        Dim codecs As Imaging.ImageCodecInfo() = Imaging.ImageCodecInfo.GetImageDecoders()

        Dim codec As Imaging.ImageCodecInfo
        For Each codec In codecs
            If codec.FormatID = format.Guid Then
                Return codec
            End If
        Next
        Return Nothing

    End Function
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Call Me.Close()
    End Sub
    ''' <summary>
    ''' Also runs when DisplayOperation sets Checked, which keeps the browse button in step with the
    ''' stored visibility.
    ''' </summary>
    Private Sub chkDisplayLogo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDisplayLogo.CheckedChanged
        If chkDisplayLogo.Checked = True Then
            cmdBrowseLogo.Enabled = True
        Else
            cmdBrowseLogo.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Replaces the logo file at once, without waiting for Save. If the dialog is cancelled,
    ''' FileName is empty, Bitmap.FromFile throws and the Catch shows the message before the
    ''' existing file is deleted.
    ''' </summary>
    Private Sub cmdBrowseLogo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowseLogo.Click
        If MsgBox("ARE YOU SURE YOU WANT TO UPDATE LOGO", MsgBoxStyle.YesNo, strApplicationName) = MsgBoxResult.No Then Exit Sub
        Dim OpenFileDialog1 As New OpenFileDialog
        Dim sFilePath As String
        sFilePath = Path.Combine(Application.StartupPath, "Logo", "Logo_L.jpg")
        With OpenFileDialog1
            .ShowDialog()
            Try
                Dim imgLogo As Image = Bitmap.FromFile(.FileName)
                ' The old file is deleted first because File.Copy and Image.Save are both given
                ' the same target path.
                If System.IO.File.Exists(sFilePath) = True Then System.IO.File.Delete(sFilePath)
                Dim gallaryimagethumb As Image
                Dim ms As New System.IO.MemoryStream
                ' A logo at most 50 high and 100 wide is copied byte for byte. Anything larger is
                ' scaled to fit 100x50 by ResizeImage and saved as JPEG.
                If imgLogo.Height <= 50 And imgLogo.Width <= 100 Then
                    System.IO.File.Copy(OpenFileDialog1.FileName, sFilePath)
                    pictLogo.Image = System.Drawing.Bitmap.FromFile(OpenFileDialog1.FileName)
                Else
                    gallaryimagethumb = ResizeImage(imgLogo, New Size(100, 50), True)
                    Dim jgpEncoder As Imaging.ImageCodecInfo = GetEncoder(Imaging.ImageFormat.Jpeg)
                    Dim myEncoder As System.Drawing.Imaging.Encoder = Imaging.Encoder.Quality
                    Dim myEncoderParameters As Imaging.EncoderParameters = New Imaging.EncoderParameters(1)
                    Dim myEncoderParameter1 As Imaging.EncoderParameter = New Imaging.EncoderParameter(myEncoder, 500L)
                    myEncoderParameters.Param(0) = myEncoderParameter1

                    gallaryimagethumb.Save(sFilePath, jgpEncoder, myEncoderParameters)
                    pictLogo.Image = gallaryimagethumb
                End If
                imgLogo.Dispose()
                ' The logo change is audited here, separately from the VisibleLogo change audited
                ' by cmdSave_Click.
                Call UpdateUserAuditTrail("Logo Changed")
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Information)
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Enter (13) and Backspace (8) pass through. Any other key that IsNumeric rejects is swallowed
    ''' by setting Handled.
    ''' </summary>
    Private Sub txtEmailSMSTimeDelay_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs)
        If Asc(e.KeyChar) = 13 Then
        ElseIf Asc(e.KeyChar) = 8 Then
        ElseIf Not IsNumeric(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' One handler serves all six data-log format boxes and rebuilds lblLogDateTimeFormat after
    ''' every change. The two separator boxes are kept on the same index. This does not loop: the
    ''' mirrored assignment fires the handler once more, but that sets an index that is already
    ''' equal, so no further change event follows.
    ''' </summary>
    Private Sub cmbDD_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbTime.SelectedIndexChanged, cmbMMSP.SelectedIndexChanged, cmbMM.SelectedIndexChanged, cmbYYYY.SelectedIndexChanged, cmbDDSP.SelectedIndexChanged, cmbDD.SelectedIndexChanged
        If sender.name = "cmbDDSP" Then
            If blnDisplayFlag Then Exit Sub
            cmbMMSP.SelectedIndex = cmbDDSP.SelectedIndex
        End If
        If sender.name = "cmbMMSP" Then
            If blnDisplayFlag Then Exit Sub
            cmbDDSP.SelectedIndex = cmbMMSP.SelectedIndex
        End If
        If sender.name = "cmbTime" Then
            If blnDisplayFlag Then Exit Sub
        End If
        ' Choosing the first part rebuilds the other two lists. At index 0 the middle part is MM
        ' or MMM and the last is yy or yyyy. At index 1 or 2 the middle is fixed to "dd" and the
        ' last is yy or yyyy. Above 2 the middle is MM or MMM and the last is fixed to "dd".
        If sender.name = "cmbDD" Then
            ' Clearing the lists resets their selection to -1, so those parts drop out of the
            ' label until the user picks them again.
            cmbMM.Items.Clear()
            cmbYYYY.Items.Clear()
            ' A default separator is set only after loading, so DisplayOperation's own separator
            ' choice is not replaced by index 0.
            If cmbDDSP.SelectedIndex = -1 And blnDisplayFlag = False Then cmbDDSP.SelectedIndex = 0
            If cmbTime.SelectedIndex = -1 Then cmbTime.SelectedIndex = 0
            If cmbDD.SelectedIndex = 0 Then
                cmbMM.Items.Add("MM")
                cmbMM.Items.Add("MMM")
                cmbYYYY.Items.Add("yy")
                cmbYYYY.Items.Add("yyyy")
            ElseIf cmbDD.SelectedIndex = 1 Or cmbDD.SelectedIndex = 2 Then
                cmbMM.Items.Add("dd")
                cmbMM.SelectedIndex = 0
                cmbYYYY.Items.Add("yy")
                cmbYYYY.Items.Add("yyyy")
            ElseIf cmbDD.SelectedIndex > 2 Then
                cmbMM.Items.Add("MM")
                cmbMM.Items.Add("MMM")
                cmbYYYY.Items.Add("dd")
                cmbYYYY.SelectedIndex = 0
            End If
        End If
        ' The label is assembled from whichever parts have a selection. For example, dd, "/", MM,
        ' "/", yyyy and HH:mm:ss give "dd/MM/yyyy HH:mm:ss", and the time is always added after a
        ' space.
        lblLogDateTimeFormat.Text = String.Empty

        If cmbDD.SelectedIndex <> -1 Then lblLogDateTimeFormat.Text = cmbDD.Text
        If cmbDDSP.SelectedIndex <> -1 Then lblLogDateTimeFormat.Text += cmbDDSP.Text
        If cmbMM.SelectedIndex <> -1 Then lblLogDateTimeFormat.Text += cmbMM.Text
        If cmbMMSP.SelectedIndex <> -1 Then lblLogDateTimeFormat.Text += cmbMMSP.Text
        If cmbYYYY.SelectedIndex <> -1 Then lblLogDateTimeFormat.Text += cmbYYYY.Text
        If cmbTime.SelectedIndex <> -1 Then lblLogDateTimeFormat.Text += " " & cmbTime.Text
    End Sub
    ''' <summary>
    ''' Disabling the timer first makes this a one-shot load. The combo boxes and the font selector
    ''' are created before DisplayOperation because it selects values in them.
    ''' </summary>
    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        Call DisplayPleaseWaitControl(frmWait, True)
        Call Delay(1)
        Call PopulateReportDisplayComboBox(cmbRptDisplayDateTime)
        Call PopulateUserLockCountComboBox(cmbUserLockCount)
        Call modGeneralFunctions.PopulateColor(cmbHeaderCellBgColor)
        ucFontSelector = AddFontsUserControl(Me)
        Call DisplayOperation()
        '''''''''''''''''''''''''''''' For Configuration Form
        '100000
        If strFormAccess.Substring(1, 1) = 1 Then
            cmdSave.Enabled = True
        Else
            cmdSave.Enabled = False
        End If

        ' With access, the browse button keeps the state DisplayOperation gave it from
        ' VisibleLogo; without access, it is forced off.
        If strFormAccess.Substring(1, 1) = 1 Then
            If cmdBrowseLogo.Enabled = True Then
                cmdBrowseLogo.Enabled = True
            End If
        Else
            cmdBrowseLogo.Enabled = False
        End If
        Call DisplayPleaseWaitControl(frmWait, False)
    End Sub

    ''' <summary>
    ''' Audit-format version of cmbDD_SelectedIndexChanged. It uses the same part lists, the same
    ''' separator mirroring and blnADisplayFlag, and writes lblAuditDateTimeFormat.
    ''' </summary>
    Private Sub cmbADD_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbATime.SelectedIndexChanged, cmbAYYYY.SelectedIndexChanged, cmbAMMSP.SelectedIndexChanged, cmbAMM.SelectedIndexChanged, cmbADDSP.SelectedIndexChanged, cmbADD.SelectedIndexChanged
        If sender.name = "cmbADDSP" Then
            If blnADisplayFlag Then Exit Sub
            cmbAMMSP.SelectedIndex = cmbADDSP.SelectedIndex
        End If
        If sender.name = "cmbAMMSP" Then
            If blnADisplayFlag Then Exit Sub
            cmbADDSP.SelectedIndex = cmbAMMSP.SelectedIndex
        End If
        If sender.name = "cmbATime" Then
            If blnADisplayFlag Then Exit Sub
        End If
        If sender.name = "cmbADD" Then
            cmbAMM.Items.Clear()
            cmbAYYYY.Items.Clear()
            If cmbADDSP.SelectedIndex = -1 And blnADisplayFlag = False Then cmbADDSP.SelectedIndex = 0
            If cmbATime.SelectedIndex = -1 Then cmbATime.SelectedIndex = 0
            If cmbADD.SelectedIndex = 0 Then
                cmbAMM.Items.Add("MM")
                cmbAMM.Items.Add("MMM")
                cmbAYYYY.Items.Add("yy")
                cmbAYYYY.Items.Add("yyyy")
            ElseIf cmbADD.SelectedIndex = 1 Or cmbADD.SelectedIndex = 2 Then
                cmbAMM.Items.Add("dd")
                cmbAMM.SelectedIndex = 0
                cmbAYYYY.Items.Add("yy")
                cmbAYYYY.Items.Add("yyyy")
            ElseIf cmbADD.SelectedIndex > 2 Then
                cmbAMM.Items.Add("MM")
                cmbAMM.Items.Add("MMM")
                cmbAYYYY.Items.Add("dd")
                cmbAYYYY.SelectedIndex = 0
            End If
        End If
        lblAuditDateTimeFormat.Text = String.Empty

        If cmbADD.SelectedIndex <> -1 Then lblAuditDateTimeFormat.Text = cmbADD.Text
        If cmbADDSP.SelectedIndex <> -1 Then lblAuditDateTimeFormat.Text += cmbADDSP.Text
        If cmbAMM.SelectedIndex <> -1 Then lblAuditDateTimeFormat.Text += cmbAMM.Text
        If cmbAMMSP.SelectedIndex <> -1 Then lblAuditDateTimeFormat.Text += cmbAMMSP.Text
        If cmbAYYYY.SelectedIndex <> -1 Then lblAuditDateTimeFormat.Text += cmbAYYYY.Text
        If cmbATime.SelectedIndex <> -1 Then lblAuditDateTimeFormat.Text += " " & cmbATime.Text
    End Sub

    Private Sub cmbHeaderCellBgColor_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cmbHeaderCellBgColor.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Owner-draws each colour entry as a swatch built with Color.FromName from the item text. It
    ''' draws a 30-pixel outlined box, fills it one pixel inside, and writes the name at x = 35. An
    ''' index of -1 means there is no item to draw.
    ''' </summary>
    Private Sub cmbHeaderCellBgColor_DrawItem(sender As Object, e As System.Windows.Forms.DrawItemEventArgs) Handles cmbHeaderCellBgColor.DrawItem
        If e.Index = -1 Then Exit Sub
        Dim backgroundColorBrush As Brush = New SolidBrush(Color.FromName(cmbHeaderCellBgColor.Items(e.Index)))
        e.Graphics.DrawRectangle(New Pen(Brushes.Black), e.Bounds.Left + 2, e.Bounds.Top + 2, 30, e.Bounds.Height - 5)
        e.Graphics.FillRectangle(backgroundColorBrush, e.Bounds.Left + 3, e.Bounds.Top + 3, 29, e.Bounds.Height - 6)
        e.Graphics.DrawString(cmbHeaderCellBgColor.Items(e.Index), cmbHeaderCellBgColor.Font, Brushes.Black, 35, e.Bounds.Top + 2)
    End Sub

    ''' <summary>
    ''' Each font button points the shared selector at its own textbox through txtFontText, then
    ''' passes that textbox's current text to DisplayReportFont and shows the selector in front of
    ''' the other controls.
    ''' </summary>
    Private Sub cmdHeaderSectionFont_Click(sender As Object, e As System.EventArgs) Handles cmdHeaderSectionFont.Click
        ucFontSelector.Visible = True
        ucFontSelector.lblTitle.Text = "Header Section Font Settings"
        ucFontSelector.txtFontText = txtHeaderSectionFont
        ucFontSelector.DisplayReportFont(txtHeaderSectionFont.Text)
        ucFontSelector.BringToFront()
    End Sub

    ''' <summary>
    ''' Same pattern as the header section button, aimed at the header cell font textbox.
    ''' </summary>
    Private Sub cmdHeaderCellFont_Click(sender As System.Object, e As System.EventArgs) Handles cmdHeaderCellFont.Click
        ucFontSelector.Visible = True
        ucFontSelector.lblTitle.Text = "Header Cell Font Settings"
        ucFontSelector.txtFontText = txtHeaderCellFont
        ucFontSelector.DisplayReportFont(txtHeaderCellFont.Text)
        ucFontSelector.BringToFront()
    End Sub

    ''' <summary>
    ''' Same pattern, aimed at the report content font textbox.
    ''' </summary>
    Private Sub cmdContentFont_Click(sender As System.Object, e As System.EventArgs) Handles cmdContentFont.Click
        ucFontSelector.Visible = True
        ucFontSelector.lblTitle.Text = "Content Font Settings"
        ucFontSelector.txtFontText = txtContentFont
        ucFontSelector.DisplayReportFont(txtContentFont.Text)
        ucFontSelector.BringToFront()
    End Sub

    ''' <summary>
    ''' Same pattern, aimed at the company name font textbox.
    ''' </summary>
    Private Sub cmdCompanyFont_Click(sender As System.Object, e As System.EventArgs) Handles cmdCompanyFont.Click
        ucFontSelector.Visible = True
        ucFontSelector.lblTitle.Text = "Company Font Settings"
        ucFontSelector.txtFontText = txtCompanyFont
        ucFontSelector.DisplayReportFont(txtCompanyFont.Text)
        ucFontSelector.BringToFront()
    End Sub

    ''' <summary>
    ''' Same pattern, aimed at the report name font textbox.
    ''' </summary>
    Private Sub cmdReportNameFont_Click(sender As System.Object, e As System.EventArgs) Handles cmdReportNameFont.Click
        ucFontSelector.Visible = True
        ucFontSelector.lblTitle.Text = "Report Name Font Settings"
        ucFontSelector.txtFontText = txtReportNameFont
        ucFontSelector.DisplayReportFont(txtReportNameFont.Text)
        ucFontSelector.BringToFront()
    End Sub

    ''' <summary>
    ''' Same pattern, aimed at the department font textbox, whose name and column keep the
    ''' "Deparment" spelling.
    ''' </summary>
    Private Sub cmdDeparmentFont_Click(sender As System.Object, e As System.EventArgs) Handles cmdDeparmentFont.Click
        ucFontSelector.Visible = True
        ucFontSelector.lblTitle.Text = "Deparment Font Settings"
        ucFontSelector.txtFontText = txtDeparmentFont
        ucFontSelector.DisplayReportFont(txtDeparmentFont.Text)
        ucFontSelector.BringToFront()
    End Sub

    ''' <summary>
    ''' Same pattern, aimed at the header note font textbox.
    ''' </summary>
    Private Sub cmdHeaderFont_Click(sender As System.Object, e As System.EventArgs) Handles cmdHeaderFont.Click
        ucFontSelector.Visible = True
        ucFontSelector.lblTitle.Text = "Header Font Settings"
        ucFontSelector.txtFontText = txtHeaderFont
        ucFontSelector.DisplayReportFont(txtHeaderFont.Text)
        ucFontSelector.BringToFront()
    End Sub

    ''' <summary>
    ''' Same pattern, aimed at the footer font textbox, though its title reads "Header Footer".
    ''' </summary>
    Private Sub cmdFooterFont_Click(sender As System.Object, e As System.EventArgs) Handles cmdFooterFont.Click
        ucFontSelector.Visible = True
        ucFontSelector.lblTitle.Text = "Header Footer Font Settings"
        ucFontSelector.txtFontText = txtFooterFont
        ucFontSelector.DisplayReportFont(txtFooterFont.Text)
        ucFontSelector.BringToFront()
    End Sub
End Class
