' obvafen's PD_ADODB over stubs/ADODB (ODBC) against PostgreSQL on 127.0.0.1 (role and database vptest,
' started by tests/services/start.sh), on a table and a view that the test makes.
Imports System.Data.Odbc
Imports obvafen

''' <summary>
''' Each test runs against the vptest database, which MakeSchema rebuilds once before any test in
''' this fixture.
''' </summary>
<TestFixture>
Public Class AdodbTests
    Private Const Cnx As String = "Driver={PostgreSQL Unicode};Server=127.0.0.1;Port=5432;Database=vptest;Uid=vptest;Pwd=vptest;"

    ''' <summary>
    ''' Opening and closing one connection is the readiness check. Only an OdbcException counts as
    ''' not ready; any other exception propagates.
    ''' </summary>
    Private Shared Function DbAnswers() As Boolean
        Try
            Using c As New OdbcConnection(Cnx)
                c.Open()
            End Using
            Return True
        Catch ex As OdbcException
            Return False
        End Try
    End Function

    <OneTimeSetUp>
    Public Sub MakeSchema()
        FtpTests.StartService("db", AddressOf DbAnswers)
        Using c As New OdbcConnection(Cnx)
            c.Open()
            ' The view is dropped before the table it selects from, and both are recreated, so
            ' every run starts from the same empty table and view.
            For Each sql As String In {"DROP VIEW IF EXISTS vp_names", "DROP TABLE IF EXISTS vp_item",
                    "CREATE TABLE vp_item (id integer PRIMARY KEY, name varchar(40) NOT NULL, note text, price numeric(8,2))",
                    "CREATE VIEW vp_names AS SELECT id, name FROM vp_item"}
                Using cmd As New OdbcCommand(sql, c)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

    ''' <summary>
    ''' A False result from getTables fails the test here rather than returning an empty list.
    ''' </summary>
    Private Shared Function Tables(ByVal type As PD_ADODB.TableTypes) As String()
        Dim names() As String = Nothing, n As Integer
        Assert.That(PD_ADODB.getTables(Cnx, type, names, n), Iz.True)
        ' Trims the array to the n names reported, so the membership checks see only those
        ' entries; n of 0 gives an empty array.
        ReDim Preserve names(n - 1)
        Return names
    End Function

    <Test>
    Public Sub ListsTablesByTypeAndTheTableColumns()
        ' pg_class is a PostgreSQL system catalog. All must include it, User must exclude both it
        ' and views, and Views and System each keep only their own kind.
        Assert.That(Tables(PD_ADODB.TableTypes.All), Has.Member("vp_item").And.Member("vp_names").And.Member("pg_class"))
        Assert.That(Tables(PD_ADODB.TableTypes.User), Has.Member("vp_item").And.No.Member("vp_names").And.No.Member("pg_class"))
        Assert.That(Tables(PD_ADODB.TableTypes.Views), Has.Member("vp_names").And.No.Member("vp_item"))
        Assert.That(Tables(PD_ADODB.TableTypes.System), Has.Member("pg_class").And.No.Member("vp_item"))

        Dim cols() As PD_ADODB.COLUMN = Nothing, num As Integer
        Assert.That(PD_ADODB.getTableColumns(Cnx, "vp_item", cols, num), Iz.True)
        Dim seen As New List(Of String)
        For i As Integer = 0 To num - 1
            seen.Add(String.Join(" ", cols(i).columnName, cols(i).dataTypeName, cols(i).isNullable, cols(i).maxLength, cols(i).primaryKey))
        Next
        ' Rows follow the table's column order. maxLength is 40 only for the varchar(40) column
        ' and 0 for the others, and id is not nullable because it is the primary key.
        Assert.That(seen, Iz.EqualTo({"id integer False 0 True", "name character varying False 40 False",
                                      "note text True 0 False", "price numeric True 0 False"}))

        ' Each call closes the connections it opens: the server counts no more of them afterwards.
        Dim named As String = Cnx & "pqopt={application_name=vp_adodb};"
        ' counted connects with the untagged Cnx, so its own connection is never included in the
        ' count.
        Dim counted As Func(Of Object) = Function()
                                             Using c As New OdbcConnection(Cnx), cmd As New OdbcCommand("SELECT count(*) FROM pg_stat_activity WHERE application_name = 'vp_adodb'", c)
                                                 c.Open()
                                                 Return cmd.ExecuteScalar()
                                             End Using
                                         End Function
        Dim before As Object = counted(), names() As String = Nothing
        ' Three rounds of both calls make any connection left open show up as a higher count than
        ' before.
        For i As Integer = 1 To 3
            Assert.That(PD_ADODB.getTables(named, PD_ADODB.TableTypes.User, names, num), Iz.True)
            Assert.That(PD_ADODB.getTableColumns(named, "vp_item", cols, num), Iz.True)
        Next
        Assert.That(counted(), Iz.EqualTo(before))
    End Sub

    <Test>
    Public Sub WrongConnectionStringFails()
        Dim names() As String = Nothing, cols() As PD_ADODB.COLUMN = Nothing, n As Integer
        Assert.That(PD_ADODB.getTables(Cnx.Replace("Pwd=vptest", "Pwd=wrong"), PD_ADODB.TableTypes.All, names, n), Iz.False)
        Assert.That(PD_ADODB.getTableColumns(Cnx.Replace("Database=vptest", "Database=none"), "vp_item", cols, n), Iz.False)
        ' n holds the result of the second failing call, which must leave it at zero.
        Assert.That(n, Iz.EqualTo(0))
    End Sub
End Class
