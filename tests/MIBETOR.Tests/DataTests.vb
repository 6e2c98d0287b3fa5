Imports System.IO
Imports MIBETOR
Imports Xunit

''' <summary>
''' The workbook's data layer opens the database it is switched to (ConfigureStorage, as the
''' Options dialog and the start call it). The open stops where each table's adapter SELECT is a
''' blanked literal (ColumnMetadataImporter.AdapterSession.vb ConfigureAdapter), so these tests cover what comes
''' before it: the connection to the file and the schema step.
''' </summary>
Public Class DataTests
    Private ReadOnly Host As AddInHost = AddInHost.Instance

    ''' <summary>A database file made from the new-database template the add-in ships.</summary>
    Private Shared Function NewDatabase(name As String) As String
        Dim file As String = Path.Combine(AddInHost.Folder, name)
        System.IO.File.WriteAllBytes(file, Resources2.BinaryResource03)
        Return file
    End Function

    ''' <summary>Switches the test workbook to the Access file and returns what the open threw.</summary>
    Private Function OpenError(file As String) As Exception
        Dim failure As Exception = Nothing
        Host.Run(Sub()
                     Dim config = ExcelExportHelper.ReportConfigs(WorkbookPathHelper.GetWorkbookFileName(Host.Book))
                     failure = Record.Exception(Sub() config.ConfigureStorage(AppConstants.StorageMode._mCA, file, "", "", "", "", False, False))
                     Assert.Null(config.Options)
                 End Sub)
        Return failure
    End Function

    <Fact>
    Public Sub OpeningTheTemplateDatabaseConnectsAndPassesTheSchemaStep()
        ' Connected, the upgrade and primary-key checks found the template up to date, and the open
        ' stopped at the first table's adapter.
        Assert.StartsWith("データセットを準備できません", OpenError(NewDatabase("new.accdb")).Message)

        ' A DayStart table from before the upgrade steps gets the columns they add.
        Dim file As String = NewDatabase("upgrade.accdb")
        Using connection As New OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & file)
            connection.Open()
            Call New OleDbCommand("DROP TABLE DayStart", connection).ExecuteNonQuery()
            Call New OleDbCommand("CREATE TABLE DayStart (Day VARCHAR(10))", connection).ExecuteNonQuery()
        End Using
        Assert.StartsWith("データセットを準備できません", OpenError(file).Message)
        Using connection As New OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & file)
            connection.Open()
            Call New OleDbCommand("SELECT Direction, AutoIdentType, text_status, Count_loop_camo FROM DayStart", connection).ExecuteReader().Close()
        End Using
    End Sub

    <Fact>
    Public Sub OpenReportsAMissingFileAndADatabaseWithoutTheCommentsTable()
        Dim missing As Exception = OpenError(Path.Combine(AddInHost.Folder, "missing.accdb"))
        Assert.StartsWith("データベースに接続できません", missing.Message)
        Assert.IsType(Of FileNotFoundException)(missing.InnerException)

        Dim file As String = NewDatabase("old.accdb")
        Using connection As New OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & file)
            connection.Open()
            Call New OleDbCommand("DROP TABLE T_Comments", connection).ExecuteNonQuery()
        End Using
        Assert.Equal("テーブル定義を更新できません", OpenError(file).Message)
    End Sub
End Class
