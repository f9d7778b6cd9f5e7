Imports System.IO
Imports Mono.Data.Sqlite

''' <summary>
''' Makes a database from src/LP.sql in a folder of its own and points |DataDirectory| at it,
''' once for all tests, which run one after another in this collection.
''' </summary>
Public Class SampleDatabase
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "LPGUI.Tests-" & Guid.NewGuid.ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(Folder)
        Using conn As New SqliteConnection("Data Source=" & Path.Combine(Folder, "LP.db"))
            conn.Open()
            Using cmd As New SqliteCommand(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "LP.sql")), conn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        AppDomain.CurrentDomain.SetData("DataDirectory", Folder)
    End Sub
End Class

<CollectionDefinition("LPGUI")>
Public Class LPGUICollection
    Implements ICollectionFixture(Of SampleDatabase)
End Class
