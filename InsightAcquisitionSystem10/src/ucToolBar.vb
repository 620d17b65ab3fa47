''' <summary>
''' The record toolbar of UserMaster and CommPara1: Add, Save, Delete, Find, Refresh and record
''' navigation. strAccess (View, Add, Edit, Delete, Print as "1"/"0") enables the buttons; the
''' navigation buttons move lngRecordIndex in myDataSet before the host's own Click handler runs.
''' </summary>
Public Class ucToolBar
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' These fields are filled from Me.Controls after the buttons exist; assigning a WithEvents
    ''' field attaches its Handles clauses.
    ''' </summary>
    Friend WithEvents cmdAdd, cmdSave, cmdDelete, cmdFind, cmdRefresh, cmdFirst, cmdPrevious, cmdNext, cmdLast As Button
    Private strAccessRights As String = String.Empty
    Private dsRecords As DataSet
    Private strToolMode As String = "A"
    ''' <summary>
    ''' This is a row index into myDataSet.Tables(0). Setting myDataSet does not reset it.
    ''' </summary>
    Public lngRecordIndex As Long

    Public Sub New()
        Dim intLeft As Integer = 0
        For Each objButton As Button In {New Button With {.Name = "cmdAdd", .Text = "Add"}, New Button With {.Name = "cmdSave", .Text = "Save"},
                                         New Button With {.Name = "cmdDelete", .Text = "Delete"}, New Button With {.Name = "cmdFind", .Text = "Find"},
                                         New Button With {.Name = "cmdRefresh", .Text = "Refresh"}, New Button With {.Name = "cmdFirst", .Text = "|<"},
                                         New Button With {.Name = "cmdPrevious", .Text = "<"}, New Button With {.Name = "cmdNext", .Text = ">"},
                                         New Button With {.Name = "cmdLast", .Text = ">|"}}
            ' Captions longer than two characters get width 62 and the arrows get 34, each placed
            ' 2 px after the previous. Five wide plus four narrow buttons end at intLeft = 5*64 +
            ' 4*36 = 464.
            objButton.SetBounds(intLeft, 0, If(objButton.Text.Length > 2, 62, 34), 28)
            intLeft += objButton.Width + 2
            Me.Controls.Add(objButton)
        Next
        cmdAdd = Me.Controls("cmdAdd") : cmdSave = Me.Controls("cmdSave") : cmdDelete = Me.Controls("cmdDelete")
        cmdFind = Me.Controls("cmdFind") : cmdRefresh = Me.Controls("cmdRefresh") : cmdFirst = Me.Controls("cmdFirst")
        cmdPrevious = Me.Controls("cmdPrevious") : cmdNext = Me.Controls("cmdNext") : cmdLast = Me.Controls("cmdLast")
        Me.Size = New Size(intLeft, 28)
        SetButtons()
    End Sub

    Public Property strAccess As String
        Get
            Return strAccessRights
        End Get
        Set(value As String)
            ' Appending "" turns Nothing into an empty string, so HasRight's Length test never
            ' meets a null.
            strAccessRights = value & ""
            SetButtons()
        End Set
    End Property

    ''' <summary>
    ''' "A" while a new record is entered, "E" while a found record is edited.
    ''' </summary>
    Public Property strMode As String
        Get
            Return strToolMode
        End Get
        Set(value As String)
            strToolMode = value
            SetButtons()
        End Set
    End Property

    Public Property myDataSet As DataSet
        Get
            Return dsRecords
        End Get
        Set(value As DataSet)
            dsRecords = value
            SetButtons()
        End Set
    End Property

    Private Function HasRight(ByVal intPosition As Integer) As Boolean
        ' A position beyond the string counts as no right; for example, "11" grants View and Add
        ' only.
        Return strAccessRights.Length > intPosition AndAlso strAccessRights(intPosition) = "1"c
    End Function

    Private Function RecordCount() As Long
        If dsRecords Is Nothing OrElse dsRecords.Tables.Count = 0 Then Return 0
        Return dsRecords.Tables(0).Rows.Count
    End Function

    Private Sub SetButtons()
        ' This guard skips the update while the button fields are still Nothing.
        If cmdAdd Is Nothing Then Exit Sub
        cmdAdd.Enabled = HasRight(1)
        ' Save follows the Add right in "A" mode and the Edit right in "E" mode; with "11000",
        ' Save is enabled in "A" mode and disabled in "E" mode.
        cmdSave.Enabled = If(strToolMode = "E", HasRight(2), HasRight(1))
        cmdDelete.Enabled = strToolMode = "E" AndAlso HasRight(3)
        cmdFind.Enabled = HasRight(0)
        ' With 0 or 1 rows, RecordCount() - 1 is at most 0, so every navigation button ends up
        ' disabled.
        cmdFirst.Enabled = lngRecordIndex > 0
        cmdPrevious.Enabled = lngRecordIndex > 0
        cmdNext.Enabled = lngRecordIndex < RecordCount() - 1
        cmdLast.Enabled = lngRecordIndex < RecordCount() - 1
    End Sub

    ''' <summary>
    ''' A found record is shown: edit mode.
    ''' </summary>
    Public Sub EditOperation()
        ' Going through the property rather than the field makes SetButtons run.
        strMode = "E"
    End Sub

    ''' <summary>
    ''' After a successful save.
    ''' </summary>
    Public Sub SaveValidate()
        ' This only recomputes the buttons; the mode is left as it was.
        SetButtons()
    End Sub

    Private Sub NewRecord_Click(sender As Object, e As EventArgs) Handles cmdAdd.Click, cmdRefresh.Click
        ' Clearing the dataset and going through strMode disables all four navigation buttons.
        dsRecords = Nothing
        lngRecordIndex = 0
        strMode = "A"
    End Sub

    Private Sub Navigation_Click(sender As Object, e As EventArgs) Handles cmdFirst.Click, cmdPrevious.Click, cmdNext.Click, cmdLast.Click
        If sender Is cmdFirst Then
            lngRecordIndex = 0
        ElseIf sender Is cmdPrevious Then
            lngRecordIndex = Math.Max(0, lngRecordIndex - 1)
        ElseIf sender Is cmdNext Then
            ' Min stops at the last row. Next and Last are disabled when there are no rows, so the
            ' -1 result for an empty set is not reached by clicking.
            lngRecordIndex = Math.Min(RecordCount() - 1, lngRecordIndex + 1)
        Else
            lngRecordIndex = RecordCount() - 1
        End If
        SetButtons()
    End Sub
End Class
