''' <summary>
''' Checks the shared data helpers on the SQLite copy that Harness sets up. G_ExecuteSQL accepts
''' N'...' literals with doubled quotes, and saved options load into the next form that starts.
''' </summary>
Public Class DataTests
    <Fact>
    Public Sub ExecuteSqlOnSQLiteKeepsNLiteralsAndQuotes()
        Using h As New Harness
            ' The N letters and quotes inside the values come back as plain data; even a lowercase
            ' n' prefix is accepted in the query below.
            Dim none = PublicVariables.G_ExecuteSQL("x", "INSERT INTO SK_CheckList (MatchedValue, TBName) VALUES (N'it''s N''x', N'N''')", "", 1)
            Assert.Equal(0, none.Rows.Count)
            Dim dt = PublicVariables.G_ExecuteSQL("", "SELECT MatchedValue FROM SK_CheckList WHERE (TBName = N'N''') AND MatchedValue LIKE n'%N''%'", "", 1)
            Assert.Equal("it's N'x", dt.Rows(0)(0))
            ' A failing query with 2 as the last argument gives Nothing, whereas the insert above
            ' with 1 gave an empty table.
            Assert.Null(PublicVariables.G_ExecuteSQL("", "SELECT Nothing FROM NoTable", "", 2))
        End Using
    End Sub

    <Fact>
    Public Sub OptionsRoundTripIntoTheNextStart()
        Using h As New Harness
            PublicVariables.SetOption("BC_RandomLen", "3")
            PublicVariables.SetOption("BC_SpaceCheck", "1")
            PublicVariables.SetOption("BC_Prefix", "O'")
            ' Saving BC_Prefix twice leaves a single row holding the later value.
            PublicVariables.SetOption("BC_Prefix", "P'")
            PublicVariables.SetOptionSQLite("ComName", "O'Brien")
            Dim f = h.Start()
            Assert.Equal({"3", "P'", "O'Brien"}, {f.BC_RandomLen.Text, f.BC_Prefix.Text, f.TextComNeme.Text})
            Assert.True(f.BC_SpaceCheck.Checked)
            Assert.Equal(1, PublicVariables.QuerySQLite("SELECT * FROM SK_CodingOptions WHERE OptionName = 'BC_Prefix'", "").Rows.Count)
        End Using
    End Sub
End Class
