Imports System.Reflection
Imports System.Windows.Forms
Imports Insight_Acquisition_System_1_0

''' <summary>
''' The configuration screens, each driven through its own buttons as the administrator on fresh
''' databases. A timer on the test's thread answers the modal dialogs the screens open: message
''' boxes (noting their text), the e-signature, the search window and the file dialog.
''' </summary>
<Collection("App")>
Public Class ScreenTests
    Implements IDisposable
    Private ReadOnly lstMessages As New List(Of String)
    Private strAnswer As String = "Yes"             ' the button pressed on a Yes/No message box
    Private strSignPassword As String = "Admin@123"  ' typed into the e-signature
    Private strPick As String                        ' the file to open, or the login to pick in the search
    Private lstDialogFiles As List(Of String)         ' what the file dialog listed
    Private WithEvents tmrAnswer As New Timer With {.Interval = 100, .Enabled = True}

    Public Sub New()
        strDBPath = TestDatabases.CreateDatabases()
        intUserId = 1 : strUserName = "Administrator" : strLoginName = "admin" : strFormAccess = "11111"
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        tmrAnswer.Dispose()
        For Each frmOpen As Form In Application.OpenForms.Cast(Of Form).ToList
            frmOpen.Dispose()
        Next
    End Sub

    ''' <summary>Answers the topmost dialog only, so a dialog opened by an answer waits for the next tick.</summary>
    Private Sub tmrAnswer_Tick(sender As Object, e As EventArgs) Handles tmrAnswer.Tick
        Dim frmTop As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Visible)
        If frmTop Is Nothing Then Exit Sub
        Dim lstButtons = frmTop.Controls.OfType(Of Button)()
        Select Case frmTop.GetType.Name
            Case "MessageBoxForm"
                lstMessages.Add(frmTop.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frmTop))
                lstButtons.First(Function(b) b.Text = strAnswer OrElse b.Text = "OK").PerformClick()
            Case "LoginCheck"
                Dim frmSign As LoginCheck = frmTop
                frmSign.txtPassword.Text = strSignPassword
                frmSign.txtComment.Text = "checked"
                frmSign.BeginInvoke(New Action(AddressOf frmSign.cmdOk.PerformClick))
            Case "Search_Form"
                Dim grdFound As DataGridView = CType(frmTop, Search_Form).grdSearch
                If grdFound.Rows.Count = 0 Then Exit Sub
                grdFound.CurrentCell = grdFound.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells(2).Value = strPick).Cells(1)
                frmTop.BeginInvoke(New Action(AddressOf CType(frmTop, Search_Form).cmdSelect.PerformClick))
            Case "DialogForm"
                lstDialogFiles = frmTop.Controls.OfType(Of ListView).First.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToList
                frmTop.Controls.OfType(Of ComboBox).First(Function(c) c.Text = "").Text = strPick
                lstButtons.First(Function(b) b.Text = "Open").PerformClick()
        End Select
    End Sub

    ''' <summary>Runs the message loop for the given time, or until fnDone holds.</summary>
    Private Sub Pump(ByVal intMilliseconds As Integer, Optional ByVal fnDone As Func(Of Boolean) = Nothing)
        Dim dtEnd As DateTime = Now.AddMilliseconds(intMilliseconds)
        Do While Now < dtEnd AndAlso (fnDone Is Nothing OrElse Not fnDone())
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    Private Function Shown(Of T As {Form, New})(Optional ByVal intMilliseconds As Integer = 1500) As T
        Dim frmScreen As New T
        frmScreen.Show()
        Pump(intMilliseconds)
        Return frmScreen
    End Function

    ''' <summary>Clicks a button and returns the messages it raised.</summary>
    Private Function Click(ByVal cmdButton As Button) As List(Of String)
        lstMessages.Clear()
        cmdButton.PerformClick()
        Pump(300)
        Return lstMessages.ToList
    End Function

    Private Shared Sub Pick(ByVal cmbList As ComboBox, ByVal strText As String)
        cmbList.SelectedIndex = cmbList.FindStringExact(strText)
    End Sub

    <Fact>
    Public Sub CommParaSavesThePortSettingsSignedAndAudited()
        Dim frmComm = Shown(Of CommPara)(2500)
        Assert.Equal({"COM7", "None", "9600", "8", "1"}, {frmComm.cmbComPort.Text, frmComm.cmbParity.Text, frmComm.cmbBaudRate.Text, frmComm.cmbDataBits.Text, frmComm.cmbStopBits.Text})
        frmComm.cmbParity.SelectedIndex = 0
        Assert.Equal({"PLEASE SELECT PARITY"}, Click(frmComm.cmdSave))
        Pick(frmComm.cmbComPort, "COM3") : Pick(frmComm.cmbParity, "Even") : Pick(frmComm.cmbBaudRate, "19200") : Pick(frmComm.cmbDataBits, "7") : Pick(frmComm.cmbStopBits, "2")
        strSignPassword = "Admin@12"
        Assert.Equal({"ARE YOU SURE YOU WANT TO SAVE RECORD", "INVALID LOGIN PASSWORD"}, Click(frmComm.cmdSave))
        Assert.Equal(7L, Config("SELECT CommunicationPort FROM CommunicationParameter"))
        strSignPassword = "Admin@123"
        Assert.Equal({"ARE YOU SURE YOU WANT TO SAVE RECORD", "DATA SAVED SUCCESSFULLY"}, Click(frmComm.cmdSave))
        Assert.Equal("3,Even,19200,7,2", Config("SELECT CommunicationPort || ',' || Parity || ',' || BaudRate || ',' || DataBits || ',' || StopBits FROM CommunicationParameter"))
        Assert.Equal({"Wrong Password Attempt By User Administrator", "Com Port Changed from COM7 to COM3", "Parity Changed from None to Even", "Baud Rate Changed from 9600 to 19200",
                      "Data Bit Changed from 8 to 7", "Stop Bit Changed from 1 to 2"}, Audit())
    End Sub

    <Fact>
    Public Sub EmailSmsUserSavesTheListsInOrderAndClearsEmptiedBoxes()
        TestDatabases.RunScript(strDBPath & strConfigDBName, "UPDATE ApplicationSetup SET SMSOption = 'Y', SMSNo = '111,222,333,444', EmailOption = 'Y', EmailAddress = 'a@x.com'")
        Dim frmUsers = Shown(Of Email_SMS_User)(2000)
        Assert.Equal({"111", "222", "333", "444", ""}, {frmUsers.txtMobileNo1.Text, frmUsers.txtMobileNo2.Text, frmUsers.txtMobileNo3.Text, frmUsers.txtMobileNo4.Text, frmUsers.txtMobileNo5.Text})
        frmUsers.txtMobileNo2.Text = "" : frmUsers.txtMobileNo3.Text = ""
        Assert.Equal({"PLEASE ENTER SMS NUMBERS IN SEQUENCE."}, Click(frmUsers.cmdSave))
        frmUsers.optSMSNo.Checked = True : frmUsers.txtEmailAddress2.Text = "b@x"
        Assert.Equal({"PLEASE ENTER VALID EMAIL ADDRESS"}, Click(frmUsers.cmdSave))
        frmUsers.txtEmailAddress2.Text = "b@x.org"
        Assert.Equal({"SETTINGS UPDATED SUCCESSFULLY"}, Click(frmUsers.cmdSave))
        Assert.Equal("N|111,444|Y|a@x.com,b@x.org", Config("SELECT SMSOption || '|' || SMSNo || '|' || EmailOption || '|' || EmailAddress FROM ApplicationSetup"))
        Assert.Equal({"111", "444", "", "", ""}, {frmUsers.txtMobileNo1.Text, frmUsers.txtMobileNo2.Text, frmUsers.txtMobileNo3.Text, frmUsers.txtMobileNo4.Text, frmUsers.txtMobileNo5.Text})
        Assert.Equal({"SMS Option Changed From Enabled To DISABLED", "Mobile No 2 222 Removed", "Email Address 2 b@x.org Added", "Mobile No 3 333 Removed"}, Audit())
    End Sub

    Private Function Config(ByVal strSql As String) As Object
        Return TestDatabases.Scalar(strDBPath & strConfigDBName, strSql)
    End Function

    Private Function Audit(Optional ByVal strTable As String = "Users_AuditTrail", Optional ByVal strColumn As String = "LogEvent") As String()
        Return GetDataTable("SELECT " & strColumn & " FROM " & strTable & " ORDER BY rowid", strTransDBName).AsEnumerable.Select(Function(r) r(0).ToString).ToArray
    End Function
End Class
