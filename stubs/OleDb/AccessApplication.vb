' Stands in for Microsoft Access's automation object (ProgId "Access.Application"), which the
' add-in creates with CreateObject to compact a database file. CompactRepair copies the database
' into a new, compacted file (SQLite's VACUUM INTO, on the same file the OleDb stand-in opens).
Option Strict On

Imports System.IO
Imports System.Runtime.InteropServices
Imports Mono.Data.Sqlite

Namespace MIBETOR

    <ProgId("Access.Application")>
    Public Class AccessApplication

        Private _quit As Boolean

        ''' <summary>
        ''' Writes a compacted copy of SourceFile to DestinationFile and returns True. As in Access, the
        ''' source must exist and the destination must not. LogFile (write a log of repair errors) has
        ''' nothing to log here: the copy either succeeds or raises its error.
        ''' </summary>
        Public Function CompactRepair(ByVal SourceFile As String, ByVal DestinationFile As String, Optional ByVal LogFile As Boolean = False) As Boolean
            If _quit Then Throw New InvalidOperationException("The object invoked has disconnected from its clients.")
            If Not File.Exists(SourceFile) Then Throw New FileNotFoundException("Could not find file '" & SourceFile & "'.", SourceFile)
            If File.Exists(DestinationFile) Then Throw New IOException("The file '" & DestinationFile & "' already exists.")
            Dim source As New SqliteConnectionStringBuilder()
            source.DataSource = SourceFile
            source.FailIfMissing = True
            Using connection As New SqliteConnection(source.ConnectionString)
                connection.Open()
                Using command As SqliteCommand = connection.CreateCommand()
                    command.CommandText = "VACUUM INTO ?"
                    command.Parameters.Add(New SqliteParameter() With {.Value = DestinationFile})
                    command.ExecuteNonQuery()
                End Using
            End Using
            Return True
        End Function

        ''' <summary>Ends this Access session; the object answers no further calls.</summary>
        Public Sub Quit()
            _quit = True
        End Sub

    End Class

End Namespace
