Namespace My
    ''' <summary>
    ''' Before the main window: the database check, the application setup (licence, logout time)
    ''' and the login. Without a database or a login the program ends.
    ''' </summary>
    Partial Friend Class MyApplication
        Private Sub MyApplication_Startup(sender As Object, e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            Dim strError As String = ConnectDatbase()
            If strError <> String.Empty Then
                MsgBox(strError, MsgBoxStyle.Critical, strApplicationName)
                e.Cancel = True
                Exit Sub
            End If
            CheckApplicationSetup()
            MenuControl()
            e.Cancel = New frmLogin().ShowDialog() <> DialogResult.OK
        End Sub
    End Class
End Namespace
