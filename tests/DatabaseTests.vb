Imports System.Data.SQLite
Imports Bridedor

Public Class DatabaseTests

    <Fact>
    Public Sub UpdateApp_creates_the_schema_on_a_new_database_and_upgrades_only_once()
        Dim strFile As String = Path.GetTempFileName()
        ' The program's shared connection is swapped for one on an empty temporary file, and the
        ' Finally block restores it, so the test never touches the program's own database.
        Dim programConnection As SQLiteConnection = conn
        conn = New SQLiteConnection("Data Source=" & strFile)
        conn.Open()
        Try
            UpdateApp()
            Assert.Equal(2, DBGetVersion())
            DBGeneralNonQuery("INSERT INTO Pins (ID, Likes, Repins) VALUES ('1', 2, 3)")

            ' A second run must leave the version at 2 and keep the inserted row, which shows the
            ' upgrade steps run only once.
            UpdateApp()

            Assert.Equal(2, DBGetVersion())
            Assert.Equal(1, DBEntryCount("Pins", "ID", ""))
            Assert.Equal(0, DBEntryCount("tblJobsItems", "tblJobsItems", ""))

            ' A byte-array value goes in through its parameter.
            DBUpdate("Pins", "ID", "@1", "", New Byte() {7, 8})
            Using cmd As SQLiteCommand = conn.CreateCommand()
                cmd.CommandText = "SELECT hex(ID) FROM Pins"
                Assert.Equal("0708", cmd.ExecuteScalar())
            End Using
        Finally
            conn.Close()
            conn = programConnection
            File.Delete(strFile)
        End Try
    End Sub

End Class
