''' <summary>
''' The main window: an MDI parent whose menu is built from the group's rights
''' (ProjectAccess_ListData). A menu opens the form named by its MenuCommand inside this window,
''' with strFormAccess and strAuditTrailhdnType set from its row; an open one is brought forward.
''' After intLogOutTime seconds without input the user is logged out.
''' </summary>
Public Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnuMain As New MenuStrip
    Friend WithEvents mnuSession As New ToolStripMenuItem("Session")
    Friend WithEvents mnuLogOut As New ToolStripMenuItem("Log Out")
    Friend WithEvents mnuExit As New ToolStripMenuItem("Exit")
    Friend WithEvents stsMain As New StatusStrip
    Friend WithEvents lblStatus As New ToolStripStatusLabel
    Friend WithEvents tmrIdle As New Timer With {.Interval = 1000}
    Private objIdleTime As New clsIdleTime

    Public Sub New()
        mnuSession.DropDownItems.AddRange(New ToolStripItem() {mnuLogOut, mnuExit})
        stsMain.Items.Add(lblStatus)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = mnuMain
        Me.Controls.Add(mnuMain)
        Me.Controls.Add(stsMain)
        Me.WindowState = FormWindowState.Maximized
        Me.Size = New Size(1280, 800)
    End Sub

    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        MainWidth = Me.ClientSize.Width
        MainHeight = Me.ClientSize.Height - mnuMain.Height - stsMain.Height
        AddPleaseWaitControl(Me)
        ShowSession()
    End Sub

    ''' <summary>
    ''' Title, status, menu and idle timer of the logged-in user.
    ''' </summary>
    Private Sub ShowSession()
        Me.Text = strApplicationName & " - " & strAssemblyCompany & If(strApplicationLicense = "NL", " (UNLICENSED)", "")
        lblStatus.Text = "User: " & strUserName & " (" & strLoginName & ")"
        BuildMenu()
        blnAutoLogOut = False
        tmrIdle.Enabled = intLogOutTime > 0
    End Sub

    ''' <summary>
    ''' Modules as top menus and their menus under them, only those the group may view.
    ''' </summary>
    Public Sub BuildMenu()
        mnuMain.Items.Clear()
        Dim MyMenuTable As DataTable = GetDataTable(ProjectAccess_ListData(intGroupId), strConfigDBName)
        If MyMenuTable IsNot Nothing Then
            Dim dicModules As New Dictionary(Of String, ToolStripMenuItem)
            For Each MyRow As DataRow In MyMenuTable.Select("MenuLevel = 0 AND MenuShowRight = 'True'")
                dicModules(MyRow("ModuleCode")) = New ToolStripMenuItem(MyRow("MenuName").ToString.Trim)
            Next
            For Each MyRow As DataRow In MyMenuTable.Select("MenuLevel > 0 AND MenuShowRight = 'True'", "SrNo")
                If dicModules.ContainsKey(MyRow("ModuleCode")) Then
                    Dim mnuItem As New ToolStripMenuItem(MyRow("MenuName").ToString.Trim) With {.Tag = MyRow, .Name = "mnu" & MyRow("MenuCode")}
                    AddHandler mnuItem.Click, AddressOf Menu_Click
                    dicModules(MyRow("ModuleCode")).DropDownItems.Add(mnuItem)
                End If
            Next
            For Each mnuModule As ToolStripMenuItem In dicModules.Values
                If mnuModule.DropDownItems.Count > 0 Then mnuMain.Items.Add(mnuModule)
            Next
        End If
        mnuMain.Items.Add(mnuSession)
    End Sub

    Private Sub Menu_Click(sender As Object, e As EventArgs)
        Dim MyRow As DataRow = CType(sender, ToolStripMenuItem).Tag
        strFormAccess = String.Empty
        For Each strRight As String In {"MenuShowRight", "MenuAddRight", "MenuEditRight", "MenuDeleteRight", "MenuShowPrint"}
            strFormAccess &= If(MyRow(strRight).ToString = "True", "1", "0")
        Next
        strAuditTrailhdnType = MyRow("MenuType") & ""
        OpenForm(MyRow("MenuCommand") & "")
    End Sub

    ''' <summary>
    ''' Shows the form class strFormName inside this window, or brings its open copy (same class
    ''' and MenuType) forward.
    ''' </summary>
    Public Function OpenForm(ByVal strFormName As String) As Form
        Dim objType As Type = GetType(frmMain).Assembly.GetType("Insight_Acquisition_System_1_0." & strFormName)
        If objType Is Nothing Then
            MsgBox("SCREEN " & strFormName & " NOT FOUND", MsgBoxStyle.Information)
            Return Nothing
        End If
        Dim frmChild As Form = Activator.CreateInstance(objType)
        frmChild.Name = strFormName & "_" & strAuditTrailhdnType
        If CheckOpenForm(frmChild) Then
            frmChild.Dispose()
            Return Me.ActiveMdiChild
        End If
        frmChild.MdiParent = Me
        frmChild.Show()
        Return frmChild
    End Function

    ''' <summary>
    ''' Closes every screen, hides this window and asks for a login again; without one the
    ''' program ends.
    ''' </summary>
    Public Sub LogOut()
        tmrIdle.Enabled = False
        For Each frmChild As Form In Me.MdiChildren
            frmChild.Close()
        Next
        Me.Hide()
        If New frmLogin().ShowDialog() = DialogResult.OK Then
            ShowSession()
            Me.Show()
        Else
            blnAutoLogOut = True
            Me.Close()
        End If
    End Sub

    Private Sub mnuLogOut_Click(sender As Object, e As EventArgs) Handles mnuLogOut.Click
        UpdateUserAuditTrail("User Logged Out Successfully")
        LogOut()
    End Sub

    Private Sub mnuExit_Click(sender As Object, e As EventArgs) Handles mnuExit.Click
        Me.Close()
    End Sub

    Private Sub tmrIdle_Tick(sender As Object, e As EventArgs) Handles tmrIdle.Tick
        Dim tsIdle As TimeSpan? = objIdleTime.GetInactiveTime()
        If tsIdle.HasValue AndAlso tsIdle.Value.TotalSeconds >= intLogOutTime Then
            blnAutoLogOut = True
            UpdateUserAuditTrail("User Auto Logged Out Successfully")
            LogOut()
        End If
    End Sub

    Private Sub frmMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If blnAutoLogOut Then Exit Sub
        If MsgBox("ARE YOU SURE YOU WANT TO EXIT", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No Then
            e.Cancel = True
        Else
            UpdateUserAuditTrail("User Logged Out Successfully")
        End If
    End Sub
End Class
