Imports System.Configuration
Imports Npgsql
Imports NpgsqlTypes
Imports Cylaza.Mediware.CAS.Domain

Namespace Cylaza.Mediware.CAS.SqlDataLayer
    ''' <summary>PostgreSQL access shared by the business classes. The connection string is "Mediware" in the
    ''' site's configuration; values reach SQL as the parameters @p0, @p1, … in the order given.</summary>
    Public Class DataAccess
        Public Shared Function Connect() As NpgsqlConnection
            Dim conn As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("Mediware").ConnectionString)
            conn.Open()
            Return conn
        End Function

        Public Shared Function Command(ByVal conn As NpgsqlConnection, ByVal tx As NpgsqlTransaction, ByVal sql As String, ByVal values() As Object) As NpgsqlCommand
            Dim cmd As New NpgsqlCommand(sql, conn, tx)
            For i As Integer = 0 To values.Length - 1
                If values(i) Is Nothing Then
                    cmd.Parameters.Add(New NpgsqlParameter("p" & i, NpgsqlDbType.Text) With {.Value = DBNull.Value})
                Else
                    cmd.Parameters.AddWithValue("p" & i, values(i))
                End If
            Next
            Return cmd
        End Function

        Public Shared Function GetTable(ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
            Dim dt As New DataTable
            Using conn As NpgsqlConnection = Connect(), cmd As NpgsqlCommand = Command(conn, Nothing, sql, values)
                Using adapter As New NpgsqlDataAdapter(cmd)
                    adapter.Fill(dt)
                End Using
            End Using
            Return dt
        End Function

        ''' <summary>The first column of the first row as text; "" where there is no row or it is null.</summary>
        Public Shared Function GetValue(ByVal sql As String, ByVal ParamArray values() As Object) As String
            Dim dt As DataTable = GetTable(sql, values)
            If dt.Rows.Count = 0 Then Return ""
            Return dt.Rows(0)(0).ToString
        End Function

        Public Shared Function Execute(ByVal conn As NpgsqlConnection, ByVal tx As NpgsqlTransaction, ByVal sql As String, ByVal ParamArray values() As Object) As Integer
            Using cmd As NpgsqlCommand = Command(conn, tx, sql, values)
                Return cmd.ExecuteNonQuery()
            End Using
        End Function
    End Class

    Public Class UserProfileDAL
        ''' <summary>The user's rights on one menu of a module in a hospital (Delete: may cancel saved lines).</summary>
        Public Function GetUserRightsByUniqueid(ByVal userCode As String, ByVal moduleName As String, ByVal uniqueId As String, ByVal hoCode As String) As UserRightsDto
            Dim rights As New UserRightsDto
            rights.Delete = DataAccess.GetValue("SELECT can_delete FROM user_menus WHERE user_code = @p0 AND module = @p1 AND cmenu_uniqueid = @p2 AND ho_code = @p3",
                                                userCode, moduleName, uniqueId, hoCode) = "Y"
            Return rights
        End Function
    End Class
End Namespace
