Imports System.Data.SqlClient
Imports System.IO
Imports NAV4_DBAcc
Imports Xunit

''' <summary>Connecting from the INI file and running SQL through Acc_DB.</summary>
<Collection("Database")>
Public Class DataJobsConnectTests

    <Fact>
    Public Sub Connects_from_the_ini_and_runs_sql()
        ' Join rebuilds the shared globals and reconnects on every call, so this test does not
        ' depend on what another test in the Database collection joined last.
        Dim db As Acc_DB = DataJobsDb.Join()
        ' GenDB.Build_ConnectionString builds this from the INI that Join writes, so the INI's
        ' Initial_Catalog and UserID entries show up here as Initial Catalog and User ID.
        Dim cs As String = Acc_DB.Share_Globals.ConnectionStringMain
        Assert.Contains("Initial Catalog=NursesAide", cs)
        Assert.Contains("User ID=nurse", cs)
        ' The stand-in is the SqlClient in use, and it made the database from Schema.sql.
        Assert.Equal(New Version(4, 99, 0, 0), GetType(SqlConnection).Assembly.GetName().Version)
        Assert.True(File.Exists(Path.Combine(DataJobsDb.Folder, "NursesAide.db")))
        Assert.Equal(51200, db.DB_VersionNo)

        Dim rc As Integer
        ' rc receives the SQL error number of the command, and 0 when it succeeds.
        db.Run_SQL_Cmd(1, "Insert Into Lists Values (1, 'Connect', 'Key', 'Value')", rc)
        Assert.Equal(0, rc)
        ' ScalarResult returns the first column of the first row as a string, whatever the
        ' column's SQL type.
        Assert.Equal("Value", db.ScalarResult(1, "Select Key_Value From Lists (Nolock) Where Section_Name = 'Connect'"))
        Assert.True(db.RowsExist(1, "Lists", "Section_Name = 'Connect'"))
        ' Run_SQL_Select hands back an open SqlDataReader. The caller reads it and then closes it
        ' through CloseDataReader, as this test does.
        Dim dr As SqlDataReader = db.Run_SQL_Select(1, "Select Top 1 School_No, Key_Name From Lists (Nolock) Where Section_Name = 'Connect'")
        Assert.True(dr.Read())
        ' CatchNullS reads a column by ordinal as a Short, so School_No 1 comes back as 1S.
        Assert.Equal(1S, GenDB.CatchNullS(dr, 0))
        Assert.Equal("Key", GenDB.drStr(dr, "Key_Name"))
        db.CloseDataReader(dr)
        Assert.True(dr.IsClosed)
    End Sub

    <Fact>
    Public Sub A_transaction_commits_or_rolls_back()
        Dim db As Acc_DB = DataJobsDb.Join()
        ' Transaction takes its step as a word: "Begin", "Rollback" or "Commit". Rows inserted
        ' after Begin are already visible on the same connection, so the count is 1 before the
        ' rollback removes them.
        db.Transaction("Begin")
        db.Run_SQL_Cmd(1, "Insert Into Lists Values (1, 'Trans', 'Rolled', 'x')")
        Assert.Equal(1, DataJobsDb.Rows(db, "Lists", "Section_Name = 'Trans'"))
        db.Transaction("Rollback")
        Assert.False(db.RowsExist(1, "Lists", "Section_Name = 'Trans'"))

        db.Transaction("Begin")
        db.Run_SQL_Cmd(1, "Insert Into Lists Values (1, 'Trans', 'Kept', 'x')")
        ' Only the row inserted in the committed transaction survives, so the section holds the
        ' single key name "Kept".
        db.Transaction("Commit")
        Assert.Equal("Kept", db.ScalarResult(1, "Select Key_Name From Lists Where Section_Name = 'Trans'"))
    End Sub

    <Fact>
    Public Sub Sql_errors_give_their_sql_server_numbers()
        Dim db As Acc_DB = DataJobsDb.Join()
        Dim rc As Integer
        ' The first insert succeeds. The second repeats the school, section and key name, so it
        ' breaks the table's key.
        db.Run_SQL_Cmd(1, "Insert Into Lists Values (1, 'Dup', 'Key', 'a')", rc)
        ' Run_SQL_Cmd rethrows the SqlException and also leaves its number in rc. 2627 is SQL
        ' Server's duplicate-key violation, and Is_DupKey_Err recognises it.
        Assert.Throws(Of SqlException)(Sub() db.Run_SQL_Cmd(1, "Insert Into Lists Values (1, 'Dup', 'Key', 'b')", rc))
        Assert.Equal(2627, rc)
        Assert.True(GenDB.Is_DupKey_Err(rc))
        Assert.Equal("a", db.ScalarResult(1, "Select Key_Value From Lists Where Section_Name = 'Dup'"))
        ' A missing table: the select gives nothing and the scalar an empty answer.
        Assert.Equal("", db.ScalarResult(1, "Select Key_Value From NoSuchTable"))
        ' For a table that does not exist, RowsExist returns False instead of throwing.
        Assert.False(db.RowsExist(1, "NoSuchTable", "1 = 1"))
    End Sub

End Class
