''' <summary>
''' Holds the product identity constants and a set of application-code strings, one of which is
''' chosen as strApplicationCode. The data folder and images folder names are built from that code
''' when the module's fields are initialized, so the chosen code decides which Data subfolder the
''' database helpers open.
''' </summary>
Module modApplicationSetup

    Public Const strAssemblyTitle As String = "Northwind Devices"
    Public Const strAssemblyCompany As String = "Northwind Devices"
    Public Const strAssemblyProduct As String = "selneNor 1.0.0"
    Public Const strAssemblyVersion As String = "1.0.0"
    Public Const strAssemblyFileVersion As String = "1.0.0.1"
    Public strIAS_1_0 As String = "IAS_1_0"
    Public strQE_2_2 As String = "QE_2_2"
    Public strPD_2_1 As String = "PD_2_1"
    Public strSP_1_0 As String = "SP_1_0"
    Public strMEA_1_0 As String = "MEA_1_0"
    Public strITH_1_0 As String = "ITH_1_0"
    Public strITH_1_0_1 As String = "ITH_1_0_1"

    Public strOSW_1_0 As String = "OSW_1_0"
    Public strOSW_1_1 As String = "OSW_1_1"
    Public strMI_1_0 As String = "MI_1_0"
    Public strKE_1_0 As String = "KE_1_0"
    Public strLMAS_1_0 As String = "LMAS_1_0"
    Public strQseal_1_0 As String = "Qseal_1_0"
    ''' <summary>
    ''' Module fields are initialized in declaration order, so the code strings above are already
    ''' set here; changing this value also moves strDBPath and strImagesFolderName.
    ''' </summary>
    Public strApplicationCode As String = strITH_1_0
    Public strApplicationName As String = strAssemblyProduct

    Public strConfigDBName As String = "Config_DB.db"
    Public strDeviceDBName As String = "Device_DB.db"
    Public strTransDBName As String = "Transaction_DB.db"
    Public strTransArchiveDBName As String = "TansactionDB_Archive.db"

    ''' <summary>
    ''' For example, this gives "&lt;startup folder&gt;\Data\ITH_1_0\"; the trailing backslash lets
    ''' the helpers append a database file name directly.
    ''' </summary>
    Public strDBPath As String = Application.StartupPath & "\Data\" & strApplicationCode & "\"

    Public strImagesFolderName As String = "Images\Images_" & strApplicationCode
    Public strIconName As String = "MenuIcons"
End Module
