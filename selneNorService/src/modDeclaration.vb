''' <summary>
''' Names shared by every part of the service. The database names and folder are the ones the
''' program uses (its modApplicationSetup), since both read the same files.
''' </summary>
Module modDeclaration

    Public strApplicationName As String = "selneNorService"
    ''' <summary>
    ''' This code also names the data folder inside strDBPath.
    ''' </summary>
    Public strApplicationCode As String = "ITH_1_0"

    Public strConfigDBName As String = "Config_DB.db"
    Public strDeviceDBName As String = "Device_DB.db"
    Public strTransDBName As String = "Transaction_DB.db"
    ''' <summary>
    ''' The path ends in "\", so database file names are appended directly. Module fields initialize
    ''' in order, so strApplicationCode must be declared before this line.
    ''' </summary>
    Public strDBPath As String = System.Windows.Forms.Application.StartupPath & "\Data\" & strApplicationCode & "\"
    ''' <summary>
    ''' An empty value gives connection strings that end in "Password =" with nothing after it.
    ''' </summary>
    Public strDBPassword As String = String.Empty
    ''' <summary>
    ''' This is used only for the SQL Server stored-procedure call; the SQLite connections build
    ''' their own strings.
    ''' </summary>
    Public strConnectionString As String

    ''' <summary>
    ''' Each array has one slot, index 0, which GetCommunicationDetails overwrites.
    ''' </summary>
    Public intComPort(0) As Integer
    Public strParity(0) As String
    Public intBaudRate(0) As Integer
    Public intDataBit(0) As Integer
    Public intStopBit(0) As Integer

    Public strModBusMessage As String = String.Empty
    Public blnCommunicationStatus As Boolean
    Public blnWriteSingleInputRegister As Boolean

    Public strTSensorValue As String = String.Empty
    Public strTSetValue As String = String.Empty
    Public strHSensorValue As String = String.Empty
    Public strHSetValue As String = String.Empty
    ''' <summary>
    ''' The arrays have indexes 0 to 255, 256 slots.
    ''' </summary>
    Public strHSensorLL(255) As String
    Public strHSensorUL(255) As String
    Public strEquipmentChannelCount As String

    Public strActivationKeyTxt As String = System.Windows.Forms.Application.StartupPath & "\ActivationKey.txt"
    Public strActivationKeyDll As String = System.Windows.Forms.Application.StartupPath & "\ActivationKey.dll"
    ''' <summary>
    ''' This stays "NL" until UpdateActivationKey finds a matching key and sets "L".
    ''' </summary>
    Public strApplicationLicense As String = "NL"

End Module
