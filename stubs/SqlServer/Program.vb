Module Program
    Sub Main(args As String())
        Using c As New SqliteConnection("Data Source=:memory:")
            c.Open()
            Dim cmd = c.CreateCommand()
            cmd.CommandText = "select sqlite_version()"
            Console.WriteLine(cmd.ExecuteScalar())
            cmd.CommandText = "create table t(a CHAR(3), d DECIMAL(18,5), f DATETIME); create view v as select a, d, 0.00 as z, d*2 as w from t; insert into t values('x','17.50000','2024-01-01 00:00:00.000')"
            cmd.ExecuteNonQuery()
            cmd.CommandText = "select * from v"
            Using r = cmd.ExecuteReader()
                For i = 0 To r.FieldCount - 1
                    Console.WriteLine(r.GetName(i) & " " & r.GetDataTypeName(i))
                Next
            End Using
            cmd.CommandText = "select * from (select a, d from v) x"
            Using r = cmd.ExecuteReader()
                For i = 0 To r.FieldCount - 1
                    Console.WriteLine(r.GetName(i) & " " & r.GetDataTypeName(i))
                Next
            End Using
        End Using
    End Sub
End Module
