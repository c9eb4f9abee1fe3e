' The jobs of frmMain, run as a user runs them: the form shown, a button pressed, and the message box
' that follows closed. Run in the output folder, where country.db and test.mdb stand.
Public Class FormTests
    ''' <summary>
    ''' Each record is Name|Capital|Continent|Area|Population, which is the column order of the
    ''' SELECT in SaveToSqlWritesAScriptThatGivesBackEveryRecord; that test joins each read row with
    ''' "|" and compares the rows in the order they are read.
    ''' </summary>
    Private Shared ReadOnly Records As String() = {
        "Argentina|Buenos Aires|South America|2780400|45808747", "Canada|Ottawa|North America|9984670|38246108",
        "Chad|N'Djamena|Africa|1284000|17179740", "Peru|Lima|South America|1285216|33359418",
        "Sweden|Stockholm|Europe|450295|10415811"}

    Private Shared Function Shown() As frmMain
        Dim form As New frmMain
        form.Show()
        Return form
    End Function

    ' Presses the button and gives back the text of the message box that follows (Mono's msgbox_text).
    Private Shared Function Press(form As frmMain, button As Button) As String
        Dim message = ""
        ' A Tick-based Timer runs on the UI thread, so it still fires while the modal message box
        ' pumps messages inside PerformClick. Every 100 ms it closes each open form other than the
        ' tested one. Then PerformClick can return. If no box appears, the result stays "".
        ' Disposing the timer after the click stops it from closing forms later.
        Using closer As New Timer With {.Interval = 100}
            AddHandler closer.Tick, Sub()
                                        For Each other In Application.OpenForms.Cast(Of Form)().Where(Function(f) f IsNot form).ToArray()
                                            message = other.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(other)
                                            other.Close()
                                        Next
                                    End Sub
            closer.Start()
            button.PerformClick()
        End Using
        Return message
    End Function

    ' Empties COUNTRY in test.mdb, then adds the rows given as "Name/Capital".
    Private Shared Sub Prepare(ParamArray rows As String())
        Using db As New SqliteConnection("Data Source=test.mdb")
            db.Open()
            Call New SqliteCommand("DELETE FROM COUNTRY", db).ExecuteNonQuery()
            For Each row In rows
                Dim command As New SqliteCommand("INSERT INTO COUNTRY (Name, Capital) VALUES (?, ?)", db)
                ' Text before the first "/" is Name and text after it is Capital. The "?"
                ' parameters are bound in order, and the other columns stay null. A row without
                ' "/" throws IndexOutOfRangeException.
                command.Parameters.AddWithValue(Nothing, row.Split("/"c)(0))
                command.Parameters.AddWithValue(Nothing, row.Split("/"c)(1))
                command.ExecuteNonQuery()
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Sorting makes the result independent of row order: Toronto and Atlantis rows give
    ''' "Atlantis/Poseidonia, Canada/Toronto".
    ''' </summary>
    Private Shared Function Grid(form As frmMain) As String
        Dim rows = From row In CType(form.DataGrid1.DataSource, DataTable).Rows.Cast(Of DataRow)()
                   Let text = row("Name") & "/" & row("Capital") Order By text Select text
        Return String.Join(", ", rows)
    End Function

    ''' <summary>
    ''' The six modes are read in TabIndex order, and "copy records" must be the only one checked
    ''' when the form starts.
    ''' </summary>
    <Fact>
    Public Sub StartShowsTheLoadModesButtonsAndGrid()
        Using form = Shown()
            Dim modes = form.gbLoadMode.Controls.OfType(Of RadioButton)().OrderBy(Function(mode) mode.TabIndex)
            Assert.Equal({"add all records", "update existing records", "add new and update existing records",
                          "delete existing records", "copy records", "add new records only"}, modes.Select(Function(mode) mode.Text))
            Assert.Equal({"copy records"}, From mode In modes Where mode.Checked Select mode.Text)
            Assert.Equal({"Load Paradox", "Save to CSV", "Save to SQL"}, {form.btnLoadParadox.Text, form.btnSaveToCSV.Text, form.btnSaveToSQL.Text})
            Assert.Same(form.DsCountry1.COUNTRY, form.DataGrid1.DataSource)
        End Using
    End Sub

    <Fact>
    Public Sub SaveToCsvWritesEveryRecord()
        ' The file is deleted first so that a CSV left by an earlier run cannot pass. The expected
        ' lines have a header, text in single quotes with inner quotes doubled (N''Djamena), and
        ' numbers bare.
        File.Delete("country.csv")
        Using form = Shown()
            Press(form, form.btnSaveToCSV)
        End Using
        Assert.Equal({"Name,Capital,Continent,Area,Population",
                      "'Argentina','Buenos Aires','South America',2780400,45808747",
                      "'Canada','Ottawa','North America',9984670,38246108",
                      "'Chad','N''Djamena','Africa',1284000,17179740",
                      "'Peru','Lima','South America',1285216,33359418",
                      "'Sweden','Stockholm','Europe',450295,10415811"}, File.ReadAllLines("country.csv"))
    End Sub

    <Fact>
    Public Sub SaveToSqlWritesAScriptThatGivesBackEveryRecord()
        File.Delete("country.sql")
        Using form = Shown()
            Press(form, form.btnSaveToSQL)
        End Using
        ' The script runs in an in-memory database, so it is judged by the rows its CREATE TABLE
        ' and INSERTs produce, not by its text.
        Using db As New SqliteConnection("Data Source=:memory:")
            db.Open()
            Call New SqliteCommand(File.ReadAllText("country.sql"), db).ExecuteNonQuery()
            Dim rows As New List(Of String)
            Using reader = New SqliteCommand("SELECT Name, Capital, Continent, Area, Population FROM COUNTRY", db).ExecuteReader()
                While reader.Read()
                    rows.Add(String.Join("|", Enumerable.Range(0, 5).Select(Function(i) reader(i))))
                End While
            End Using
            Assert.Equal(Records, rows)
        End Using
    End Sub

    ''' <summary>
    ''' Every mode starts from the same three rows. Canada/Toronto shares a Name with a Paradox
    ''' record but not its Capital, Chad/N'Djamena matches one exactly, and Atlantis matches none.
    ''' The expectations imply matching on Name. Append duplicates Canada and Chad, Update rewrites
    ''' Toronto to Ottawa and adds nothing, and Delete leaves only Atlantis. Copy drops Atlantis,
    ''' and AddNewOnly keeps Toronto while adding Argentina, Peru and Sweden.
    ''' </summary>
    <Fact>
    Public Sub LoadParadoxLeavesCountryAsEachModeSays()
        Using form = Shown()
            For Each test In {
                (form.rbAppend, "Argentina/Buenos Aires, Atlantis/Poseidonia, Canada/Ottawa, Canada/Toronto, Chad/N'Djamena, Chad/N'Djamena, Peru/Lima, Sweden/Stockholm"),
                (form.rbUpdate, "Atlantis/Poseidonia, Canada/Ottawa, Chad/N'Djamena"),
                (form.rbAppendUpdate, "Argentina/Buenos Aires, Atlantis/Poseidonia, Canada/Ottawa, Chad/N'Djamena, Peru/Lima, Sweden/Stockholm"),
                (form.rbDelete, "Atlantis/Poseidonia"),
                (form.rbCopy, "Argentina/Buenos Aires, Canada/Ottawa, Chad/N'Djamena, Peru/Lima, Sweden/Stockholm"),
                (form.rbAddNewOnly, "Argentina/Buenos Aires, Atlantis/Poseidonia, Canada/Toronto, Chad/N'Djamena, Peru/Lima, Sweden/Stockholm")}
                ' COUNTRY is reset before each mode, so no case depends on what the one before
                ' left behind.
                Prepare("Canada/Toronto", "Chad/N'Djamena", "Atlantis/Poseidonia")
                ' Checking one radio button clears the others in the same container, leaving this
                ' one as the selected mode.
                test.Item1.Checked = True
                Press(form, form.btnLoadParadox)
                Assert.Equal(test.Item2, Grid(form))
            Next
        End Using
    End Sub

    ''' <summary>
    ''' With country.db moved away, the load cannot read the Paradox table. COUNTRY must keep its
    ''' single row, and the grid must show it. The Finally puts the file back even when the
    ''' assertion fails, so later tests still find it.
    ''' </summary>
    <Fact>
    Public Sub LoadParadoxWithoutTheTableLeavesCountryAndShowsIt()
        Prepare("Atlantis/Poseidonia")
        File.Move("country.db", "country.away")
        Try
            Using form = Shown()
                Press(form, form.btnLoadParadox)
                Assert.Equal("Atlantis/Poseidonia", Grid(form))
            End Using
        Finally
            File.Move("country.away", "country.db")
        End Try
    End Sub

    ''' <summary>
    ''' Both save buttons are pressed on one form, and each must show a message box whose text
    ''' begins with the reader's "Cannot open" error.
    ''' </summary>
    <Fact>
    Public Sub SaveWithoutTheTableShowsTheReadersError()
        File.Move("country.db", "country.away")
        Try
            Using form = Shown()
                For Each button In {form.btnSaveToCSV, form.btnSaveToSQL}
                    Assert.StartsWith("Cannot open the Paradox table", Press(form, button))
                Next
            End Using
        Finally
            File.Move("country.away", "country.db")
        End Try
    End Sub
End Class
