''' <summary>
''' Shows the vendor details and database version from the Company_Info table in the configuration
''' database, or offers a one-time schema update when that table yields no row. The load handler
''' fills the labels and stores DB_Version in strVersion. The update button reads strVersion to
''' decide whether to create Company_Info, seed it and add columns to Reports_Query. The email and
''' web labels open the shell's mail or browser handler using their displayed text.
''' </summary>
Public NotInheritable Class AboutUs
    Dim strVersion As String = String.Empty
    Dim strQuery As String
    Private Sub AboutUs_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call FormSettings(Me, ToolTip)

        Dim dtDetails As DataTable = GetDataTable("Select * from Company_Info", strConfigDBName)
        ' A Nothing result or an empty table is taken to mean Company_Info is absent, so the details
        ' panel is hidden and only the update prompt and button stay visible.
        If dtDetails Is Nothing OrElse dtDetails.Rows.Count = 0 Then
            TableLayoutPanel1.Visible = False
            TableLayoutPanel1.Height = 100
            ' Places the button just below the top of the shrunken panel, and sizes the form to
            ' the panel plus the button plus a 25-pixel margin.
            cmdUpdateVersion.Top = TableLayoutPanel1.Top + 10
            Me.Height = (TableLayoutPanel1.Height) + cmdUpdateVersion.Height + 25
            lblVersion.Visible = True
            lblVersion.Top = cmdUpdateVersion.Top
            lblVersion.Text = "APPLICATION REQUIRES AN UPDATE. PLEASE UPDATE VERSION"
            Exit Sub
        End If
        ' COMPANY DETAILS
        lblCompanyName.Text = dtDetails.Rows(0)("CompanyName").ToString() & ""
        lblAddress.Text = dtDetails.Rows(0)("Address").ToString() & ""
        lblTelephone.Text = dtDetails.Rows(0)("Telephone").ToString() & ""
        lblEmail.Text = dtDetails.Rows(0)("Email1").ToString() & ""
        ' A second address is joined to the first with "/" (for example "a/b"); lblEmail_Click
        ' depends on that separator.
        If dtDetails.Rows(0)("Email2").ToString() & "" <> String.Empty Then
            lblEmail.Text = lblEmail.Text & "/" & dtDetails.Rows(0)("Email2").ToString()
        End If
        lblWeb.Text = dtDetails.Rows(0)("Web").ToString() & ""
        If Not dtDetails Is Nothing Then dtDetails.Dispose()

        lblApplicationVersion.Text = "Application Version" & ControlChars.NewLine & My.Application.Info.ProductName.ToString & ControlChars.NewLine & " ( " & My.Application.Info.Version.ToString & ")"

        ' strVersion keeps its String.Empty initial value when the earlier branch exits, so an
        ' empty value here or a missing table both leave the update button willing to run.
        strVersion = dtDetails.Rows(0)("DB_Version").ToString() & ""
        lblApplicationVersion.Text = lblApplicationVersion.Text & ControlChars.NewLine & ControlChars.NewLine & strVersion
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub Label10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        System.Diagnostics.Process.Start("http://www.vendor.example/")
    End Sub

    Private Sub Label9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        System.Diagnostics.Process.Start("mailto:sales@vendor.example")
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub lblEmail_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblEmail.Click
        ' Turns the "/" joined addresses into a semicolon list, so "a/b" becomes "mailto:a;b" and
        ' the mail client gets both recipients.
        System.Diagnostics.Process.Start("mailto:" & lblEmail.Text.Replace("/", ";"))
    End Sub

    Private Sub lblWeb_Click(sender As Object, e As EventArgs) Handles lblWeb.Click
        System.Diagnostics.Process.Start("http://" & lblWeb.Text)
    End Sub

    Private Sub cmdUpdateVersion_Click(sender As Object, e As EventArgs) Handles cmdUpdateVersion.Click
        ' Any answer other than No continues with the update.
        If MsgBox("ARE YOU SURE YOU UPDATE VERSION", MsgBoxStyle.YesNo) = vbNo Then
            Exit Sub
        End If
        If strVersion = String.Empty Then
            ' The tab characters act only as whitespace between each column name and its TEXT
            ' type.
            strQuery = "CREATE TABLE Company_Info (CompanyName TEXT,Address" & vbTab & "TEXT,Telephone" & vbTab & "TEXT,Email1" & vbTab & "TEXT,Email2" & vbTab & "TEXT,Web TEXT,DB_Version TEXT);"
            If UpdateTabelQuery(strQuery, strConfigDBName) = 1 Then
                ' The seeded row sets DB_Version, so the next load shows the details and a
                ' non-empty strVersion, and a second run goes to the "already updated" branch.
                strQuery = "INSERT INTO Company_Info (CompanyName,Address,Telephone,Email1,Email2,Web,DB_Version)"
                strQuery = strQuery & " Values ('Sample Vendor Pvt. Ltd.','1 Example Road, Example Park, Example City 000000','+00 0000000000','sales@vendor.example','','www.vendor.example','1.0.0.1')"
                ' Five open/close bracket column pairs are added to Reports_Query in the same
                ' semicolon-separated batch as the insert.
                strQuery = strQuery & "; ALTER TABLE Reports_Query ADD COLUMN WhereOpenBracket1 TEXT"
                strQuery = strQuery & "; ALTER TABLE Reports_Query ADD COLUMN WhereCloseBracket1 TEXT"
                strQuery = strQuery & "; ALTER TABLE Reports_Query ADD COLUMN WhereOpenBracket2 TEXT"
                strQuery = strQuery & "; ALTER TABLE Reports_Query ADD COLUMN WhereCloseBracket2 TEXT"
                strQuery = strQuery & "; ALTER TABLE Reports_Query ADD COLUMN WhereOpenBracket3 TEXT"
                strQuery = strQuery & "; ALTER TABLE Reports_Query ADD COLUMN WhereCloseBracket3 TEXT"
                strQuery = strQuery & "; ALTER TABLE Reports_Query ADD COLUMN WhereOpenBracket4 TEXT"
                strQuery = strQuery & "; ALTER TABLE Reports_Query ADD COLUMN WhereCloseBracket4 TEXT"
                strQuery = strQuery & "; ALTER TABLE Reports_Query ADD COLUMN WhereOpenBracket5 TEXT"
                strQuery = strQuery & "; ALTER TABLE Reports_Query ADD COLUMN WhereCloseBracket5 TEXT"

                ' A success message appears only when the call returns 1; any other result shows
                ' nothing.
                If InsertRecordQuery(strQuery, strConfigDBName) = 1 Then
                    MsgBox("VERSION UPDATED SUCESSUFULLY", MsgBoxStyle.Information)
                End If
            End If
        Else
            MsgBox("APPLICATION IS ALREADY UPDATED", MsgBoxStyle.Information)
        End If
    End Sub
End Class
