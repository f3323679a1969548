Imports System.IO
Imports Cylaza.Mediware.CAS.SqlDataLayer

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Puts the tests' own rows (data.sql) back before each test, and reads the database.</summary>
Public Module TestData
    Public Sub Reset()
        Using conn = DataAccess.Connect()
            DataAccess.Execute(conn, Nothing, File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data.sql")))
        End Using
    End Sub

    Public Function Value(ByVal sql As String, ByVal ParamArray values() As Object) As String
        Return DataAccess.GetValue(sql, values)
    End Function
End Module
