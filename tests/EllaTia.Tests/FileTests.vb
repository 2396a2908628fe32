''' <summary>
''' Loads and saves destination lists through the form's file menu items, then checks the grid and
''' the window title. Each test starts the form with StartForm and clicks menu items by their
''' control names. File dialogs are answered through ClickThroughDialog. The form is closed in
''' Finally, so its echoes stop even when an assertion fails. A list row's number, Ping and
''' Destination fill grid columns 0 and 1, and each later field fills the grid column of the same
''' index, because grid column 2 holds the resolved address.
''' </summary>
Public Class FileTests

    ''' <summary>
    ''' Records every cell of rows 0 to 30 and columns 0 to 9 as "row,column=value", 310 entries, so
    ''' two grids can be compared with one Assert.Equal; the dummy column 10 is left out.
    ''' </summary>
    Private Shared Function Snapshot(ByVal form As EllaTia) As List(Of String)
        Dim cells As New List(Of String)
        For row As Integer = 0 To 30
            For column As Integer = 0 To 9
                cells.Add(row & "," & column & "=" & Cell(form, row, column))
            Next
        Next
        Return cells
    End Function

    <Fact>
    Public Sub InitialiseResetsTheGridThenReadsTheDefaultCsv()
        ' The start list puts localhost in row 1, so the empty cell (1,1) asserted below shows the
        ' grid was reset before the default list was read.
        Dim form As EllaTia = StartForm(Header & "1,y,localhost,,,,,,," & vbCrLf)
        Dim defaultCsv As String = TempFile("EllaTiaDefault.csv")
        Try
            ' AppPath is set through reflection to the temporary folder, with a trailing
            ' backslash, so the form reads the EllaTiaDefault.csv written next.
            SetMember(form, "AppPath", Path.GetDirectoryName(defaultCsv) & "\")
            ' The Default line sets row 0's Interval to 2000, and row 5's Comment 既定 lands in grid
            ' column 9.
            WriteList(defaultCsv, Header & "Default,,,2000,64,1000,128,n,-," & vbCrLf & "5,y,127.0.0.5,,,,,,,既定" & vbCrLf)
            Click(form, "宛先初期化ToolStripMenuItem")
            Assert.Equal("EllaTia - [EllaTiaDefault.csv]", form.Text)
            Assert.Equal({"", "2000", "127.0.0.5", "既定"}, {Cell(form, 1, 1), Cell(form, 0, 3), Cell(form, 5, 1), Cell(form, 5, 9)})
            ' The IP Address column is filled in the background, so it is polled rather than
            ' asserted at once.
            Assert.True(WaitFor(Function() Cell(form, 5, 2) = "127.0.0.5"))

            ' Without the default list the grid keeps its defaults.
            File.Delete(defaultCsv)
            Click(form, "宛先初期化ToolStripMenuItem")
            ' After the reset, row 0's Interval shows its default 1000 rather than the 2000 read
            ' earlier.
            Assert.Equal({"", "1000"}, {Cell(form, 5, 1), Cell(form, 0, 3)})
        Finally
            CloseForm(form)
        End Try
    End Sub

    <Fact>
    Public Sub OpenReadsAListAndRefusesAWrongHeader()
        Dim form As EllaTia = StartForm(Nothing)
        Dim list As String = TempFile("list.csv")
        Try
            WriteList(list, Header & "Default,,,1000,64,1000,128,n,-," & vbCrLf & "7,y,127.0.0.7,250,,,,y,-,開く" & vbCrLf)
            ClickThroughDialog(form, "宛先開くToolStripMenuItem", list)
            Assert.Equal("EllaTia - [list.csv]", form.Text)
            Assert.Equal({"Checked", "127.0.0.7", "250", "Checked", "-", "開く"}, {Cell(form, 7, 0), Cell(form, 7, 1), Cell(form, 7, 3), Cell(form, 7, 7), Cell(form, 7, 8), Cell(form, 7, 9)})
            Assert.True(WaitFor(Function() Cell(form, 7, 2) = "127.0.0.7"))

            ' A header with another column name, or one column fewer, is refused after the grid
            ' is reset.
            For Each wrongHeader As String In {Header.Replace("Slow", "Late"), Header.Replace(",Comment", "")}
                ' Each wrong file gets its own temporary folder, so the two runs never share a
                ' file.
                Dim wrong As String = TempFile("wrong.lst")
                WriteList(wrong, wrongHeader & "7,y,127.0.0.7,,,,,,," & vbCrLf)
                ClickThroughDialog(form, "宛先開くToolStripMenuItem", wrong)
                ' The title still naming list.csv shows that the refused file did not become the
                ' current one.
                Assert.Equal("EllaTia - [list.csv]", form.Text)
                Assert.Equal("", Cell(form, 7, 1))
            Next
        Finally
            CloseForm(form)
        End Try
    End Sub

    <Fact>
    Public Sub SavedListOpensAgainAsTheSameGrid()
        Dim form As EllaTia = StartForm(Nothing)
        Dim saved As String = TempFile("saved.lst")
        Try
            ' The edits cover row 0, the last row 30, both checkbox columns, and Slow as a number
            ' and as "-". They also include a Comment holding a comma, which the saved list must
            ' carry through its own comma separators.
            For Each edit As Object() In {
                    New Object() {1, 0, CheckState.Checked}, New Object() {1, 1, "localhost"}, New Object() {1, 3, "500"}, New Object() {1, 4, "100"},
                    New Object() {1, 5, "2000"}, New Object() {1, 6, "64"}, New Object() {1, 7, CheckState.Checked}, New Object() {1, 8, "5"},
                    New Object() {1, 9, "日本語, コメント"}, New Object() {2, 1, "127.0.0.2"}, New Object() {2, 7, CheckState.Unchecked},
                    New Object() {2, 8, "-"}, New Object() {30, 0, CheckState.Checked}, New Object() {0, 3, "2000"},
                    New Object() {0, 7, CheckState.Checked}, New Object() {0, 9, "既定"}}
                SetCell(form, CInt(edit(0)), CInt(edit(1)), edit(2))
            Next
            ' Snapshot includes the IP Address column, so the background lookups must finish
            ' before it is taken.
            Assert.True(WaitFor(Function() Cell(form, 1, 2) = "127.0.0.1" AndAlso Cell(form, 2, 2) = "127.0.0.2"))
            Dim before As List(Of String) = Snapshot(form)

            ClickThroughDialog(form, "宛先名前を付けて保存ToolStripMenuItem", saved)
            Assert.Equal("EllaTia - [saved.lst]", form.Text)
            ClickThroughDialog(form, "宛先開くToolStripMenuItem", saved)
            ' Opening resets the grid and resolves the addresses again, so the same wait is
            ' repeated before comparing.
            Assert.True(WaitFor(Function() Cell(form, 0, 2) <> "0.0.0.0" AndAlso Cell(form, 1, 2) = "127.0.0.1" AndAlso Cell(form, 2, 2) = "127.0.0.2"))
            Assert.Equal(before, Snapshot(form))

            ' 上書き保存 writes the file last opened or saved.
            SetCell(form, 2, 9, "上書き")
            Click(form, "宛先上書き保存ToolStripMenuItem")
            ' Clearing the cell first means only the reopened file can bring 上書き back, which shows
            ' the overwrite reached the file.
            SetCell(form, 2, 9, "")
            ClickThroughDialog(form, "宛先開くToolStripMenuItem", saved)
            Assert.Equal("上書き", Cell(form, 2, 9))
        Finally
            CloseForm(form)
        End Try
    End Sub

End Class
