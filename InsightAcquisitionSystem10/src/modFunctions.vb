''' <summary>
''' Shared helpers for the forms. They load settings and licence state from the first row of
''' ApplicationSetup into module-level variables, set the look of forms and their child controls,
''' and build or run SQL against the configuration database for logins, access rights and equipment
''' set-up. Two methods map raw device readings to status words. CheckApplicationSetup passes its
''' results only through shared variables declared outside this module, not through its return
''' value. The please-wait helpers share the frmWait field, so AddPleaseWaitControl has to run
''' before DisplayPleaseWaitControl has anything to show. Several methods catch exceptions and
''' report them by message box, or by a False or empty result.
''' </summary>
Module modFunctions
    ''' <summary>
    ''' Holds the full path of the panel image that FormSettings applied last. It is set only when
    ''' that image exists and the form is not the "Database Backup" form.
    ''' </summary>
    Friend strBgImage As String

    ''' <summary>
    ''' Reads only the first row of ApplicationSetup and copies its columns into shared variables.
    ''' The return value stays String.Empty on every path, and any error is shown in a message box
    ''' instead of being raised.
    ''' </summary>
    Public Function CheckApplicationSetup() As String
        Dim strLicenseKey As String
        Dim strSerialNo As String
        CheckApplicationSetup = String.Empty
        Try
            Dim DsApplicationSetup As DataSet = modDBFunctions.GetDataSet("Select * from ApplicationSetup", strConfigDBName)
            If IsNothing(DsApplicationSetup) = False Then
                ' A Nothing dataset or an empty table leaves every shared setting unchanged.
                If DsApplicationSetup.Tables(0).Rows.Count > 0 Then
                    '--------------------Application Licencing Work ----------------------------------------------------------
                    If IsDBNull(DsApplicationSetup.Tables(0).Rows(0).Item("ActivationKey")) Or DsApplicationSetup.Tables(0).Rows(0).Item("ActivationKey").ToString() = "" Then
                        strApplicationLicense = "NL"
                    Else
                        '-----To Validate The Dongle ------------------------
                        strLicenseKey = Insight_Acquisition_System_1_0.Security.FingerPrint.Value.ToString
                        strLicenseKey = Replace(strLicenseKey, "-", "")
                        ' Hyphens are removed from the machine fingerprint, and its first five
                        ' characters go through FromBase36 and SerialFromKey. The result must
                        ' equal the stored ActivationKey for strApplicationLicense to become "L";
                        ' otherwise it is "NL", as when no key is stored. A fingerprint shorter
                        ' than five characters makes Substring raise, which lands in the Catch.
                        strSerialNo = SerialFromKey(FromBase36(strLicenseKey.Substring(0, 5)))
                        If strSerialNo = DsApplicationSetup.Tables(0).Rows(0).Item("ActivationKey") Then
                            strApplicationLicense = "L"
                        Else
                            strApplicationLicense = "NL"
                        End If
                    End If
                    '----------------------------------------------------------------------------------------------------------------------------------------
                    strCompanyName = DsApplicationSetup.Tables(0).Rows(0).Item("CompanyName") & ""
                    ' Appending "" turns a DBNull column into empty text instead of raising.
                    ' Columns read without it, such as LogOutTime or BackUpLocalPath, raise on
                    ' DBNull and end in the Catch, leaving the later settings unset.
                    strHeaderNote = DsApplicationSetup.Tables(0).Rows(0).Item("HeaderNote") & ""
                    strFooterNote = DsApplicationSetup.Tables(0).Rows(0).Item("FooterNote") & ""
                    strReportDisplayDateTime = DsApplicationSetup.Tables(0).Rows(0).Item("ReportDisplayDateTime") & ""
                    intPasswordLockCount = DsApplicationSetup.Tables(0).Rows(0).Item("PasswordLockCount") & ""

                    intLogOutTime = DsApplicationSetup.Tables(0).Rows(0).Item("LogOutTime")
                    strDBBackupPath = DsApplicationSetup.Tables(0).Rows(0).Item("BackUpLocalPath")

                    strLogoVisible = DsApplicationSetup.Tables(0).Rows(0).Item("VisibleLogo")
                    ' This assignment replaces the LogOutTime value read above, so intLogOutTime
                    ' ends up as SystemAutoLogoutTime times 60; for example, 5 becomes 300.
                    intLogOutTime = DsApplicationSetup.Tables(0).Rows(0).Item("SystemAutoLogoutTime") * 60
                End If
                DsApplicationSetup.Dispose()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, vbInformation)
        End Try
    End Function
    ''' <summary>
    ''' For the listed application codes, sets MenuLock to 'N' on one fixed menu and module row so
    ''' that menu is unlocked. For any other code nothing changes, and database errors are ignored.
    ''' </summary>
    Public Sub MenuControl()
        Try
            If strApplicationCode = strITH_1_0 Or strApplicationCode = strOSW_1_0 Or strApplicationCode = strMI_1_0 Or strApplicationCode = strKE_1_0 Or strApplicationCode = strQseal_1_0 Or strApplicationCode = strITH_1_0_1 Then
                Dim strQuery As String = "Update Project_Menu Set MenuLock = 'N' where MenuCode = '000036' and ModuleCode = '000004'"
                UpdateTabelQuery(strQuery, strConfigDBName)
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Wraps DateTime.TryParse using the current culture's formats. Empty or Nothing input returns
    ''' False, and the parsed value is discarded.
    ''' </summary>
    Public Function IsDate(ByVal input As String) As Boolean
        Dim dateout As DateTime
        Return DateTime.TryParse(input, dateout)
    End Function
    ''' <summary>
    ''' Picks the form's background from strApplicationCode and intBackDesigne, places the form at
    ''' 0,0 and sets the tooltip timings when a tooltip is passed. A Nothing tooltip is skipped.
    ''' </summary>
    Public Sub FormSettings(ByVal frmActiveFrom As Form, ByVal objToolTip As ToolTip)
        If strApplicationCode = strOSW_1_1 And intBackDesigne = 0 Then
            ' The path is built from the startup folder and the application code, so each code
            ' needs its own Images_ folder holding Panel.jpg. When the file is missing the user is
            ' told, and the form keeps its current colour.
            If System.IO.File.Exists(Application.StartupPath & "\Images\Images_" & modApplicationSetup.strApplicationCode & "\Panel.jpg") Then
                ' The form titled "Database Backup" gets the dark back colour but no panel image.
                If frmActiveFrom.Text <> "Database Backup" Then
                    strBgImage = Application.StartupPath & "\Images\Images_" & modApplicationSetup.strApplicationCode & "\Panel.jpg"
                    frmActiveFrom.BackgroundImage = Image.FromFile(strBgImage)
                End If
                frmActiveFrom.BackColor = Color.FromArgb(83, 65, 63)
            Else
                MsgBox("Please Add Panel Image In Images Folder")
            End If
        ElseIf strApplicationCode = strOSW_1_1 And intBackDesigne = 1 Then
            frmActiveFrom.BackColor = Color.FromArgb(218, 203, 193)
        Else
            ' All other codes take the colour from the shared intToolBarR, intToolBarG and
            ' intToolBarB values. Each must be between 0 and 255, or FromArgb raises.
            frmActiveFrom.BackColor = Color.FromArgb(intToolBarR, intToolBarG, intToolBarB)
        End If
        frmActiveFrom.Top = 0
        frmActiveFrom.Left = 0
        If IsNothing(objToolTip) = False Then
            objToolTip.ShowAlways = True
            objToolTip.ReshowDelay = 50
            objToolTip.AutomaticDelay = 0
            objToolTip.AutoPopDelay = 5000
            objToolTip.InitialDelay = 500
        End If
    End Sub
    ''' <summary>
    ''' Walks the control tree depth first, children before the parent. Labels, buttons, radio
    ''' buttons, check boxes and group boxes get white text, and picture boxes get a 3D border;
    ''' other control types are left as they are.
    ''' </summary>
    Public Sub SetControls(parent As Control)
        For Each child As Control In parent.Controls
            SetControls(child)
        Next
        If TypeOf parent Is Label Then
            CType(parent, Label).ForeColor = Color.White
        End If
        If TypeOf parent Is Button Then
            CType(parent, Button).ForeColor = Color.White
        End If
        If TypeOf parent Is RadioButton Then
            CType(parent, RadioButton).ForeColor = Color.White
        End If
        If TypeOf parent Is CheckBox Then
            CType(parent, CheckBox).ForeColor = Color.White
        End If
        If TypeOf parent Is PictureBox Then
            CType(parent, PictureBox).BorderStyle = BorderStyle.Fixed3D
        End If
        If TypeOf parent Is GroupBox Then
            CType(parent, GroupBox).ForeColor = Color.White
        End If
    End Sub
    ''' <summary>
    ''' Starts the batch named by strServiceBatchName from the startup folder and does not wait for
    ''' it to finish. Returns an empty string when the process starts, or the error text followed by
    ''' the full batch path when the start fails.
    ''' </summary>
    Public Function RestartService() As String
        Dim strMessage As String
        Dim strLocation As String = "1"
        Try
            Dim p As New System.Diagnostics.ProcessStartInfo(Application.StartupPath & "\" & strServiceBatchName)
            p.CreateNoWindow = False
            p.WindowStyle = ProcessWindowStyle.Normal
            ' Shell execution is what lets the "runas" verb below take effect. The later Hidden
            ' style replaces the Normal style set above.
            p.UseShellExecute = True
            p.WindowStyle = ProcessWindowStyle.Hidden
            If strApplicationCode = strOSW_1_1 Then
                ' For this code the batch starts elevated, so Windows may show a consent prompt.
                ' Declining it raises an exception that ends in the Catch.
                p.Verb = "runas"
            End If
            strLocation = "2"
            strMessage = String.Empty
            Dim Proc As Process = System.Diagnostics.Process.Start(p)
        Catch ex As Exception
            strMessage = ex.Message & " " & Application.StartupPath & "\" & strServiceBatchName
        End Try
        Return strMessage
    End Function


    ''' <summary>
    ''' Returns the input unchanged unless the device type is ILOG, AC or ACMP and the value, with
    ''' its dots removed, equals a reserved code of either sign. For example, "3276.6" becomes
    ''' "32766" and gives "Open", and "-3276.8" gives "NC".
    ''' </summary>
    Public Function GetILogDataRange(ByVal TempDeviceType As String, ByVal StrValue As String) As String

        ' Set before the dots are removed, so an unmatched value such as "12.5" comes back with
        ' its decimal point.
        GetILogDataRange = StrValue
        If StrValue.Contains(".") Then

            StrValue = StrValue.Replace(".", "")
        End If
        If TempDeviceType = "ILOG" Or TempDeviceType = "AC" Or TempDeviceType = "ACMP" Then
            If StrValue = "32768" Or StrValue = "-32768" Then
                GetILogDataRange = "NC"
            ElseIf StrValue = "32766" Or StrValue = "-32766" Then
                GetILogDataRange = "Open"
            ElseIf StrValue = "32764" Or StrValue = "-32764" Then
                GetILogDataRange = "Over"
            ElseIf StrValue = "32762" Or StrValue = "-32762" Then
                GetILogDataRange = "Under"
            ElseIf StrValue = "32760" Or StrValue = "-32760" Then
                GetILogDataRange = "DO"
            ElseIf StrValue = "32752" Or StrValue = "-32752" Then
                GetILogDataRange = "LWL"
            End If
        End If

    End Function

    ''' <summary>
    ''' Same pattern but for AC and ACMP only, with fixed signs: "32767" gives "Open", "32752" gives
    ''' "Over" and "-32768" gives "Under". For example, "-3276.8" becomes "-32768" and gives
    ''' "Under", while "32768" is returned unchanged.
    ''' </summary>
    Public Function GetMappingDataRange(ByVal TempDeviceType As String, ByVal StrValue As String) As String
        GetMappingDataRange = StrValue
        If StrValue.Contains(".") Then
            StrValue = StrValue.Replace(".", "")
        End If
        If TempDeviceType = "AC" Or TempDeviceType = "ACMP" Then
            If StrValue = "32767" Then
                GetMappingDataRange = "Open"
            ElseIf StrValue = "32752" Then
                GetMappingDataRange = "Over"
            ElseIf StrValue = "-32768" Then
                GetMappingDataRange = "Under"
            End If

        End If

    End Function
    Private strAuditQuery As String
    ''' <summary>
    ''' The single wait control used by the two methods below. Each call to AddPleaseWaitControl
    ''' replaces it with a new instance.
    ''' </summary>
    Friend frmWait As ucWait
    ''' <summary>
    ''' Adds a hidden wait control to the form and centres it from the form's size. For a form 800
    ''' wide and a control 200 wide, the left edge is 800 - 400 - 100 = 300.
    ''' </summary>
    Public Function AddPleaseWaitControl(frmActive As Form) As UserControl
        frmWait = New Insight_Acquisition_System_1_0.ucWait
        frmActive.Controls.Add(frmWait)
        frmWait.Location = New Point(frmActive.Width - (frmActive.Width / 2) - (frmWait.Width / 2), frmActive.Height - (frmActive.Height / 2) - (frmWait.Height / 2))
        frmWait.Visible = False
        Return frmWait
    End Function

    ''' <summary>
    ''' Acts on the frmWait field, the control AddPleaseWaitControl created last. Before any such
    ''' call frmWait is Nothing, and the resulting error is ignored. BringToFront keeps the control
    ''' above controls added after it.
    ''' </summary>
    Public Sub DisplayPleaseWaitControl(ucWait As UserControl, blnDisplayStatus As Boolean)
        Try
            frmWait.Visible = blnDisplayStatus
            frmWait.BringToFront()
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Resets inputs across the whole control tree: text boxes are emptied, combo boxes go to their
    ''' first item, check boxes are cleared and list boxes lose their selection. Each combo box
    ''' needs at least one item, since index 0 on an empty list raises and nothing here catches it.
    ''' </summary>
    Public Sub ClearControls(parent As Control)
        For Each child As Control In parent.Controls
            ClearControls(child)
        Next
        If TypeOf parent Is TextBox Then
            CType(parent, TextBox).Text = String.Empty
        End If
        If TypeOf parent Is ComboBox Then
            CType(parent, ComboBox).SelectedIndex = 0
        End If
        If TypeOf parent Is CheckBox Then
            CType(parent, CheckBox).Checked = False
        End If
        If TypeOf parent Is ListBox Then
            CType(parent, ListBox).SelectedIndex = -1
        End If
    End Sub
    ''' <summary>
    ''' Waits by polling the clock and calling Application.DoEvents until the target time passes, so
    ''' the form keeps handling events, which can run other handlers during the wait. The loop keeps
    ''' the CPU busy. For example, Delay(2) at 10:00:00 returns at the first check after 10:00:02.
    ''' </summary>
    Public Sub Delay(ByVal dblSecs As Double)
        Const ONE_SECOND As Double = 1 / 86400
        Dim oneSec As DateTime = Now
        Dim dtTarget As Date
        oneSec = oneSec.AddSeconds(ONE_SECOND)
        dtTarget = oneSec.AddSeconds(dblSecs)
        Do Until Now > dtTarget
            Application.DoEvents()
        Loop
    End Sub
    ''' <summary>
    ''' Returns True only when the login row exists, UserStatus is not 2 and the stored UserPassword
    ''' equals clsCryptography.Encrypt of the typed password. Stored passwords must therefore be in
    ''' that encrypted form. Each failed check shows its own message; a Nothing dataset or any
    ''' exception returns False without one.
    ''' </summary>
    Public Function CheckLoginPassword(ByVal strLogin As String, ByVal strPasswrd As String) As Boolean
        Try
            CheckLoginPassword = False
            Dim dtsPasswordCheck As DataSet
            ' ReplaceStr is applied to the login name before it is placed between quotes in the
            ' query.
            dtsPasswordCheck = modDBFunctions.GetDataSet("Select * from Users Where LoginName='" & modDBFunctions.ReplaceStr(strLogin) & "'", modApplicationSetup.strConfigDBName)
            If IsNothing(dtsPasswordCheck) = False Then
                If dtsPasswordCheck.Tables(0).Rows.Count = 0 Then
                    MsgBox("INVALID LOGIN NAME", vbInformation)
                    Exit Function
                End If
                ' Only the first returned row is checked, so with duplicate login names the row
                ' the database returns first decides.
                If dtsPasswordCheck.Tables(0).Rows(0)("UserStatus") = 2 Then 'User Status = 2  Denotes LOcked 
                    MsgBox("USER ACCOUNT IS LOCKED. PLEASE CONTACT APPLICATION ADMINISTRATOR", vbInformation)
                    Exit Function
                End If

                If dtsPasswordCheck.Tables(0).Rows(0)("UserPassword").ToString <> clsCryptography.Encrypt(strPasswrd) Then
                    MsgBox("INVALID LOGIN PASSWORD", vbInformation)
                    ' Only the wrong-password case writes an audit entry; an unknown name or a
                    ' locked account does not.
                    modProjectRelatedFunction.UpdateUserAuditTrail("Wrong Password Attempt By User " & strUserName)
                    Exit Function
                End If
                CheckLoginPassword = True
            End If
        Catch ex As Exception
            CheckLoginPassword = False
        End Try
    End Function
    ''' <summary>
    ''' Only builds the query text for the caller to run. With the default of 0, the subqueries look
    ''' up rights for group id 0.
    ''' </summary>
    Public Function ProjectAccess_ListData(Optional ByVal intUserGroupId As Integer = 0) As String
        ' Both halves of the UNION ALL must keep the same column count and order. Module rows come
        ' back with MenuLevel 0 and every right as the text 'True' or 'False'. A module with no
        ' row in the subquery gets 1 from ifnull and so shows as 'True'. intUserGroupId is an Integer,
        ' so only a number is placed into the query text.
        ProjectAccess_ListData = "SELECT pm.ModuleCode as MenuCode,pm.ModuleCode,
                pm.ModuleCode as ModuleGroup,0 as MenuLevel,pm.ModuleName as MenuName,pm.ModuleSno as SrNo,0 as UserGroupId,
                0 as ProjectAccessId,
                CASE WHEN ifnull(patientlookup.MenuShowRight,1) = 1 then 'True' ELSE 'False' END AS  MenuShowRight,
                'False' as MenuAddRight,'False' as MenuEditRight,'False' as MenuDeleteRight, 'False' as MenuShowPrint  ,
                pm.ImageName as ImagePath,
                '' as MenuCommand,'' as MenuType

                FROM Project_Module pm
                Left outer join(
                SELECT PMENU.ModuleCode, case when ifnull(Count(PA.AccessId),0) > 0  then 1 else 0 END MenuShowRight
                FROM Users_Access AS PA INNER JOIN
                Project_Menu AS PMENU ON PA.MenuCode = PMENU.MenuCode INNER JOIN
                Project_Module AS PMODULE ON PMENU.ModuleCode = PMODULE.ModuleCode
                Where PA.UserGroupId= " & intUserGroupId & " and PA.ViewRight=1 
                group by PMENU.ModuleCode		
                ) patientlookup on patientlookup.ModuleCode = pm.ModuleCode 
                WHERE ModuleLock='N'
               
                UNION ALL
      
                SELECT PRM.MenuCode, PRM.ModuleCode,(CASE WHEN MenuLevel = 1 THEN PRM.MenuCode ELSE ' ' END) AS ModuleGroup,MenuLevel, 
                (CASE WHEN MenuLevel = 1 THEN  '          '   || Menuname When MenuLevel = 2 THEN  '          '   || Menuname 
                When MenuLevel = 3 THEN  '          '   || Menuname End) as MenuName
                ,MenuSno as SrNo,1 as UserGroupId,
                ifnull((Select PA.AccessId from Users_Access PA Where PA.MenuCode= PRM.MenuCode and UserGroupId=" & intUserGroupId & "),0) as ProjectAccessId,
                CASE WHEN ifnull((Select PA.ViewRight from Users_Access PA Where PA.MenuCode= PRM.MenuCode and UserGroupId=" & intUserGroupId & "),0) =1 THEN 'True' else 'False' end  
                as MenuShowRight,
                CASE WHEN ifnull((Select PA.AddRight from Users_Access PA Where PA.MenuCode= PRM.MenuCode and UserGroupId=" & intUserGroupId & "),0) =1 THEN 'True' else 'False' end   as MenuAddRight,
                CASE WHEN ifnull((Select PA.EditRight from Users_Access PA Where PA.MenuCode= PRM.MenuCode and UserGroupId=" & intUserGroupId & "),0)  =1 THEN 'True' else 'False' end  as MenuEditRight,
                CASE WHEN ifnull((Select PA.DeleteRight from Users_Access PA Where PA.MenuCode= PRM.MenuCode and UserGroupId=" & intUserGroupId & "),0)=1 THEN 'True' else 'False' end    as MenuDeleteRight,
                CASE WHEN ifnull((Select PA.PrintRight from Users_Access PA Where PA.MenuCode= PRM.MenuCode and UserGroupId=" & intUserGroupId & "),0) =1 THEN 'True' else 'False' end  as MenuShowPrint,
                ImageName as ImagePath, MenuCommand, MenuType
                FROM Project_Menu PRM WHERE MenuLock ='N'
                ORDER BY ModuleCode,ModuleGroup,MenuLevel,SrNo"

    End Function

    ''' <summary>
    ''' Counts each character class with a regular expression and returns False at the first rule
    ''' that fails. With the defaults, "Abcde1!x" passes: 8 characters, one capital, five lower-case
    ''' letters, one digit and one special character. Anything outside A-Z, a-z and 0-9, including
    ''' spaces and accented letters, counts as special. Nothing has length 0 and fails the default
    ''' length check.
    ''' </summary>
    Public Function ValidatePassword(ByVal pwd As String, Optional ByVal minLength As Integer = 8, Optional ByVal numUpper As Integer = 1,
        Optional ByVal numLower As Integer = 2, Optional ByVal numNumbers As Integer = 1, Optional ByVal numSpecial As Integer = 1) As Boolean
        Dim upper As New System.Text.RegularExpressions.Regex("[A-Z]")
        Dim lower As New System.Text.RegularExpressions.Regex("[a-z]")
        Dim number As New System.Text.RegularExpressions.Regex("[0-9]")
        Dim special As New System.Text.RegularExpressions.Regex("[^a-zA-Z0-9]")

        If Len(pwd) < minLength Then Return False
        If upper.Matches(pwd).Count < numUpper Then Return False
        If lower.Matches(pwd).Count < numLower Then Return False
        If number.Matches(pwd).Count < numNumbers Then Return False
        If special.Matches(pwd).Count < numSpecial Then Return False

        Return True
    End Function

    ''' <summary>
    ''' Copies each DeviceTypeParameter row of the device type into EquipmentsDeviceParameter under
    ''' the equipment id. BGColor fills both colour columns, the limit type is 'LH', and the layout
    ''' and font columns get fixed defaults: position 0,0, size 10, black text, status 0. Returns
    ''' True only when at least one row was inserted, so a device type with no parameters gives
    ''' False, as does any error.
    ''' </summary>
    Public Function InsertEquipmentParameter(ByVal strEquipmentId As String, ByVal strDeviceId As String)
        InsertEquipmentParameter = False
        Try
            Dim strQuery As String = "Insert into [EquipmentsDeviceParameter] ( EquipmentDeviceId,ParameterId,ParameterName,ParameterCode,ParameterResolution, 
                          ParameterUnit,ParameterColor,ParameterColorCode,ParameterLowerLimit,ParameterRealValue,ParameterAxis,ParameterLimitType,
                          ParameterDataLog,ParameterDisplay,ParameterLabelDisplay,SMSAlert,
                          EmailAlert,Xvalue,Yvalue,Font_Bold,Font_Size,Font_Name    
                          ,Font_Effect,Font_Color,CWidth,CHeight,Status)
                          select '" & modDBFunctions.ReplaceStr(strEquipmentId) & "',ParameterId,ParameterName,ParameterCode,ParameterResolution,
                          ParameterUnit,BGColor,BGColor,ParameterLowLimit,ParameterDefaultValue,ParameterAxis,'LH',DataLog,
                          ParameterDisplay,ParameterLabelDisplay,SMSAlert,EmailAlert,0,0,'N',10,'Microsoft Sans Serif',Null,'Black',0,0,0 
						  from DeviceTypeParameter where  DeviceTypeId='" & modDBFunctions.ReplaceStr(strDeviceId) & "'"

            If modDBFunctions.InsertRecordQuery(strQuery, strConfigDBName) > 0 Then
                InsertEquipmentParameter = True
            End If
        Catch ex As Exception
            InsertEquipmentParameter = False
        End Try
    End Function
    ''' <summary>
    ''' Copies every IOStatus row into Equipments_IO for the equipment. An empty IOStatus table or
    ''' any error returns False.
    ''' </summary>
    Public Function InsertEquipmentIO(ByVal strEquipmentId As String, ByVal strDeviceId As String)
        InsertEquipmentIO = False
        Try
            Dim strQuery As String

            strQuery = "INSERT INTO Equipments_IO(EquipmentId,IOStatusId,IOType,IOSrNo,IOName)
		                    Select '" & modDBFunctions.ReplaceStr(strEquipmentId) & "',IOStatusId, IOType,IOSrNo,IOName from IOStatus"
            If modDBFunctions.InsertRecordQuery(strQuery, strConfigDBName) > 0 Then
                InsertEquipmentIO = True
            End If
        Catch ex As Exception
            InsertEquipmentIO = False
        End Try
    End Function
    ''' <summary>
    ''' Checks for a file at strDBPath joined directly to the name, so strDBPath must already end
    ''' with a path separator for the check to find the file.
    ''' </summary>
    Public Function DuplicateDataBase(ByVal strActiveDB As String) As Boolean
        If System.IO.File.Exists(strDBPath & strActiveDB) Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Compares the Name of each open form with the given form's Name, activates the first match
    ''' and returns True. A second instance of the same form class counts as open, and a form that
    ''' is already open matches itself.
    ''' </summary>
    Public Function CheckOpenForm(ByVal frmActiveFrom As Form) As Boolean
        CheckOpenForm = False
        Dim Fcolls As FormCollection = Application.OpenForms
        Dim fcount As Short
        Dim thisForm As Form

        For fcount = 0 To Fcolls.Count - 1
            If Fcolls(fcount).Name = frmActiveFrom.Name Then
                thisForm = Fcolls(fcount)
                thisForm.Activate()
                CheckOpenForm = True
                Exit For
            End If
        Next

    End Function
End Module
