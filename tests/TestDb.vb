Imports Mono.Data.Sqlite

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Makes a project database from db/schema.sql and the SQL given, and points the program at it,
''' as its start does. The forms are the program's own default instances.
''' </summary>
Module TestDb

    ''' <summary>A dam whose check passes, with NumberOfSect sections, and the settings.</summary>
    Function Dam(ByVal sections As Integer) As String
        Return "INSERT INTO tabRiver_zn VALUES (0, " & sections & ", 10000000, 12, 2000000, 500, 4, 100, 1, 10, 0.5, 2, 120);" &
               "INSERT INTO tabSettings VALUES (0, 0.5, 0.6, 0.7, 0.8, 1, 0.1);"
    End Function

    Sub Make(ByVal ParamArray sql() As String)
        Dim File As String = IO.Path.GetTempFileName()
        Using Connection As New SqliteConnection("Data Source=" & File)
            Connection.Open()
            For Each Script As String In {IO.File.ReadAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "db", "schema.sql"))}.Concat(sql)
                Using Command As New SqliteCommand(Script, Connection)
                    Command.ExecuteNonQuery()
                End Using
            Next
        End Using
        sConStr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & File
        perConStr = sConStr
        Name_raschet = "Тест"
    End Sub

    ''' <summary>Loads the example data set and opens the results screen on it.</summary>
    Function OpenExample() As frmOutput
        Make(IO.File.ReadAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "db", "example.sql")))
        Dim Load As New ClsRiverCheck2
        Forms.frmOutput.Show()
        Return Forms.frmOutput
    End Function

    ReadOnly Property Forms() As Волна.My.MyProject.MyForms
        Get
            Return Волна.My.MyProject.Forms
        End Get
    End Property

    ''' <summary>Drops the forms that a test opened, so that the next one starts anew.</summary>
    Sub CloseForms()
        Forms.frmSaveOtchet.Dispose()
        Forms.frmOutput.Dispose()
        Forms.frmInput.Dispose()
    End Sub

End Module
