<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Public Class Service1
    Inherits System.ServiceProcess.ServiceBase
    ''' <summary>
    ''' Holds only the most recently started worker; each Start in OnStart overwrites it.
    ''' </summary>
    Private Shared objNewThread As Threading.Thread

    ''' <summary>
    ''' CREATING SERVICE DIAGNOSIS FOLDER AND FILE, CHECKING DATABASE CONNECTION AND APPLICATION SETTING
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub OnStart(ByVal args() As String)
        'CREATE A SERVICE DIAGNOSIS FOLDER FROM APPLICATION STARTUP
        Call CreateServiceDiagnosis()
        ' Exceptions are logged rather than rethrown, so OnStart still returns and the service
        ' reports as running even if some workers never started.
        Try
            '------ check DB connection, if DB connection does not exist, the existing thread is stopped and instance for 
            'the next thread i.e DB connection check thread is made.
            If ConnectDatbase() <> String.Empty Then
                Dim objCheckDBConnection As New clsCheckDBConnection
                ' Background threads do not keep the process alive and end when it exits.
                objNewThread = New Threading.Thread(AddressOf objCheckDBConnection.CheckDBConnection)
                'Name the thread
                objNewThread.IsBackground = True
                objNewThread.Name = "trCheckDBConnection"

                'start the thread
                objNewThread.Start()

            Else
                Call StartWorkers()
            End If

        Catch ex As Exception
            'FOR TROUBLESHOOT        
            WriteErrorLogFile(ex.Message & vbCrLf & strConnectionString, "GETTING DB CONNECTION INFO")
        End Try
    End Sub

    ''' <summary>
    ''' What runs once the database answers: at start, or later from clsCheckDBConnection.
    ''' </summary>
    Friend Shared Sub StartWorkers()
        'Database connection is successful

        'Update Service Log
        UpdateServiceDiagnosis("DB CONNECTION SUCESSFUL AT " & Translate_DateTime(Now.ToString), 5)

        '******Retrieve application setting information*******
        Dim ds_Equipment As DataSet = GetEquipmentDetails()
        Dim ds_ApplicationSetUp As DataSet = GetApplicationSetUp()
        Dim ds_IOSetup As DataSet = GetIOSetup()
        Dim ds_DeviceAlarmLookUp As DataSet = GetDataSet("SELECT * FROM DeviceAlarmLookUp", strDeviceDBName)
        ' Ordered so rows for each DeviceTypeId come together, in ParameterGroupNo then
        ' ParameterSrNo order.
        Dim ds_DeviceTypeParameter As DataSet = GetDataSet("SELECT * FROM DeviceTypeParameter Order By DeviceTypeId,ParameterGroupNo,ParameterSrNo", strDeviceDBName)

        '******IF ACTIVATION KEY VALUE IS EMPTY FOR FIRST TIME AFTER INSTALL, UPDATE WITH RIGHT VALUE*******
        Call UpdateActivationKey(ds_ApplicationSetUp)

        '******Retrieve communication settings from 'CommunicationSUb' folder with 'Config.ini' file*******
        GetCommunicationDetails()

        'Auto Backup Button Enable/Disable Handling
        Dim clsAutoBackup As New clsDabaseBackup(ds_ApplicationSetUp)
        objNewThread = New Threading.Thread(AddressOf clsAutoBackup.AutoBackup)
        'Name the thread
        objNewThread.IsBackground = True
        objNewThread.Name = "trAutoBackup"
        'start the thread
        objNewThread.Start()

        'If Database connection is succesful, start polling equipment
        Call CreateEquipmentDiagnosis(ds_Equipment)
        Dim clsRealTime As New clsDataLog(ds_Equipment, ds_IOSetup, ds_DeviceAlarmLookUp, ds_ApplicationSetUp, ds_DeviceTypeParameter)
        objNewThread = New Threading.Thread(AddressOf clsRealTime.PollEquipment)
        'Name the thread
        objNewThread.IsBackground = True
        objNewThread.Name = "trRealTime"
        'start the thread
        objNewThread.Start()


        ' Only the first setup row is read; an empty table throws here after the backup
        ' and polling threads are already running. Or evaluates both sides, and the match
        ' is case-sensitive, so "y" does not enable alerts.
        If ds_ApplicationSetUp.Tables(0).Rows(0)("SMSOption").ToString = "Y" _
            Or ds_ApplicationSetUp.Tables(0).Rows(0)("EmailOption").ToString = "Y" Then
            'If SMS and Email Option is Enabled, start the service
            Dim clsEmail_SMS As New clsEmail_SMS(ds_Equipment, ds_ApplicationSetUp)
            objNewThread = New Threading.Thread(AddressOf clsEmail_SMS.SMS_Email)
            'Name the thread
            objNewThread.IsBackground = True
            objNewThread.Name = "trEmailSend"
            'start the thread
            objNewThread.Start()
        End If
    End Sub

    ''' <summary>
    ''' No stop signal is sent to the workers; they end only when the process exits.
    ''' </summary>
    Protected Overrides Sub OnStop()
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub

    'UserService overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not (components Is Nothing) Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    ' The main entry point for the process
    <MTAThread()> _
    <System.Diagnostics.DebuggerNonUserCode()> _
    Shared Sub Main()
        Dim ServicesToRun() As System.ServiceProcess.ServiceBase

        ServicesToRun = New System.ServiceProcess.ServiceBase() {New Service1}

        ' Run blocks until the service stops.
        System.ServiceProcess.ServiceBase.Run(ServicesToRun)
    End Sub

    'Required by the Service Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Service Designer
    ' It can be modified using the Service Designer.  
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        ' 
        'Service1
        '
        Me.ServiceName = strApplicationName
    End Sub

End Class
