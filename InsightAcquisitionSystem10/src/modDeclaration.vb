''' <summary>
''' Holds global state shared across the program: fixed names, plus session, user, filter, report
''' and progress values that other modules set and read. strDBPassword is appended to every
''' connection string in modDBFunctions, and strConnectionString is used only by RecordFind, so both
''' must be assigned before those helpers run. SetAssemblyInformation compares the application code
''' but changes nothing.
''' </summary>
Module modDeclaration

    Public strProjectName As String = "BATCH DATALOG APPLICATION"
    Public strBatchDBName As String = "Batch.sqlite"
    Public strServiceBatchName As String = "ServiceRestart.bat"

    Public strFormAccess As String
    Public intTempChannelNo As Integer
    Public intPressureChannelNo As Integer
    ''' <summary>
    ''' Full connection string for RecordFind, which uses it instead of a path built from strDBPath.
    ''' </summary>
    Public strConnectionString As String
    Public strAuditTrailhdnType As String
    Public strDataLogType As String
    Public strComment As String
    Public strFromDate As String
    Public strToDate As String
    Public strRecordsFromDate As String
    Public strRecordsToDate As String
    Public strFilterFromDate As String
    Public strFilterToDate As String
    Public strReportName As String
    Public strRptEquipmentName As String
    Public intMaxRowCount As Integer
    Public strRptHumLL As String
    Public strRptHumUL As String
    Public strRptTempLL As String
    Public strRptTempUL As String
    Public strRptLL As String
    Public strRptUL As String
    Public TmpFlg As Integer
    Public HumFlg As Integer
    Public strDBBackupPath As String
    Public strLogoVisible As String

    Public strCompanyName As String
    Public strCompanyCode As String
    Public strHeaderNote As String
    Public strFooterNote As String
    Public strReportDisplayDateTime As String
    Public intPasswordFrequency As Integer
    Public intPasswordLockCount As Integer
    Public intLogOutTime As Integer
    Public intUserId As Integer
    Public intGroupId As Integer
    Public strUserName As String
    Public strLoginName As String
    Public strEquipmentName As String
    Public strEquipmentId As String
    Public strTempLL As String
    Public strTempUL As String
    Public strHumidityLL As String
    Public strHumidityUL As String
    Public strFilterText As String
    Public intFilterClick As Integer
    Public intFilterColumnIndex As Integer
    Public intFilterColumnCount As Integer
    ''' <summary>
    ''' Kept separately from the filter text so a view can be reset to its default filter.
    ''' </summary>
    Public strDefaultWhereClause As String
    Public strPDFFromDate As String
    Public strPDFToDate As String
    Public strPDFtitle As String
    Public MainWidth As Integer
    Public MainHeight As Integer

    Public strProgress As String
    Public lngProgress As Long
    Public strcancel As String
    Public strReportError As String
    Public strReportPressureUnit As String
    Public strDeviceCode As String
    Public isReviewApprove As Boolean

    Public blnAutoLogOut As Boolean
    Public blnCheckLogin As Boolean = False
    ''' <summary>
    ''' Empty until assigned, and every helper in modDBFunctions appends it after "Password =", so
    ''' it must hold the database password before the first query.
    ''' </summary>
    Public strDBPassword As String = String.Empty
    Public strPasswordChange As String = "N"

    Public strReportBatchStartTime As String
    Public strReportBatchEndTime As String
    Public strReportBatchNo As String
    Public strReportBatchPara As String

    Public strApplicationLicense As String = "L"
    Public intApplicationTimeLeft As Integer = 0

    Public strPrinDateTime As String = String.Empty
    Public strFileNameType As String = "A"

    Public strEquipmentDevice_Code As String = String.Empty
    ''' <summary>
    ''' Three values named as the red, green and blue parts of the toolbar colour, declared together
    ''' on one line.
    ''' </summary>
    Public intToolBarR As Integer = 213, intToolBarG As Integer = 239, intToolBarB As Integer = 212
    Public intSystemAutoLogoutTime As Integer = 60 'Min

    ''' <summary>
    ''' IsReport and IsGraph are separate flags, so both can be set at the same time.
    ''' </summary>
    Public IsReport As Boolean
    Public IsGraph As Boolean
    ''' <summary>
    ''' Sets company Information according to Application
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetAssemblyInformation()
        If strApplicationCode = strIAS_1_0 Then
        End If
    End Sub

End Module
