Imports System.IO
Imports Mono.Data.Sqlite

''' <summary>
''' Makes a database from src/LP.sql in a folder of its own and points |DataDirectory| at it,
''' once for all tests, which run one after another in this collection.
''' </summary>
Public Class SampleDatabase
    Private ReadOnly file As String = Path.Combine(Path.GetTempPath(), "LPGUI.Tests-" & Guid.NewGuid.ToString("N"), "LP.db")

    Public Sub New()
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        Execute(IO.File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "LP.sql")))
        AppDomain.CurrentDomain.SetData("DataDirectory", Path.GetDirectoryName(file))
    End Sub

    ''' <summary>
    ''' Runs a script of SQL statements on the database, beside the program's own calls.
    ''' </summary>
    Public Sub Execute(ByVal sql As String)
        Using conn As New SqliteConnection("Data Source=" & file)
            conn.Open()
            Using cmd As New SqliteCommand(sql, conn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub
End Class

<CollectionDefinition("LPGUI")>
Public Class LPGUICollection
    Implements ICollectionFixture(Of SampleDatabase)
End Class
