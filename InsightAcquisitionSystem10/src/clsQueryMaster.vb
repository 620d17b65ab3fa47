' Maps a screen key to the SQL text for that screen's search grid, writing the search text
' directly into the statement. Single quotes in the search text are doubled, so O'Brien becomes
' O''Brien inside the literal. Each search condition first compares the text with '', so an empty
' search lists every row. An unknown key returns Nothing.
Imports System.Data.SQLite

Public Class clsQueryMaster
    Public Function GetQuery(ByVal strTableName As String, ByVal strWhereClause As String) As String
        Try
            GetQuery = Nothing
            Dim strSearchText As String = Replace(strWhereClause, "'", "''")


            If strTableName = "UserGroup_Search" Then
                GetQuery = "SELECT UserGroupId,UserGroupName,[Description] FROM UserGroup"
                GetQuery = GetQuery & " Where ('" & strSearchText & "' = '' or UserGroupName LIKE '%" & strSearchText & "%')"
            ElseIf strTableName = "ProjectAccess_ListData" Then
                Dim iUsergroupID As Integer = 0
                ' Empty text means user group 0, while non-numeric text throws and the Catch
                ' leaves the result as Nothing.
                If strWhereClause <> String.Empty Then iUsergroupID = Convert.ToInt32(strWhereClause)
                GetQuery = ProjectAccess_ListData(iUsergroupID)
            ElseIf strTableName = "UserMaster_Search" Then
                GetQuery = "SELECT UM.UserId, UM.UserName, UM.LoginName, UG.UserGroupName, Case UM.UserStatus When 2 THen 'Locked' When 0 THen 'Active' Else 'Not Active' End as UserStatus FROM UserGroup AS UG INNER JOIN Users AS UM ON UG.UserGroupId = UM.UserGroupId"
                ' The filter is added to the INNER JOIN's ON condition, which selects the same
                ' rows as a WHERE clause would for an inner join.
                GetQuery = GetQuery & " AND ('" & strSearchText & "' = '' or UserName LIKE '%" & strSearchText & "%')"
            ElseIf strTableName = "Equipments_Search" Then
                ' EquipmentStatus 1 shows as Not Active, and every other value, including NULL,
                ' shows as Active.
                GetQuery = "SELECT EquipmentId,EquipmentName,case when EquipmentStatus=1 then 'Not Active' else 'Active' end EquipmentStatus FROM Equipments "
                GetQuery = GetQuery & "WHERE ('" & strSearchText & "' = '' or EquipmentName LIKE '%" & strSearchText & "%') Order By EquipmentName"
            End If

            Return GetQuery
        Catch ex As Exception
        End Try
    End Function
End Class
