''' <summary>
''' Checks the editing rules of the destination grid PingParamList. These cover background address
''' lookup, numeric clamping, row 0 defaults, checkbox states, and the edit lock on cmdTest and
''' cmdStart. They also cover the Delete key, the dummy column and pasting. Each test starts the
''' form with no EllaTia.lst, edits cells or sends keys through Harness, reads the cells back as
''' strings, and closes the form in Finally. Row 0 holds the defaults, rows 1 to 30 are
''' destinations, and column 2 is the resolved IP Address.
''' </summary>
Public Class ListTests

    <Fact>
    Public Sub TypedDestinationIsResolvedInTheBackground()
        Dim form As EllaTia = StartForm(Nothing)
        Try
            SetCell(form, 3, 1, "localhost")
            ' The IP Address cell turns HotTrack at once, while its lookup runs and before any
            ' address is known.
            Assert.Equal(SystemColors.HotTrack, Grid(form).Rows(3).Cells(2).Style.BackColor)
            ' The .invalid top-level domain is reserved and never resolves, which gives the
            ' failing-lookup case.
            SetCell(form, 4, 1, "nosuch.invalid")
            SetCell(form, 5, 1, "127,0,0,5")
            ' Commas typed in an address are turned into dots as the value is stored.
            Assert.Equal("127.0.0.5", Cell(form, 5, 1))
            Assert.True(WaitFor(Function() Cell(form, 3, 2) = "127.0.0.1" AndAlso Cell(form, 5, 2) = "127.0.0.5"))
            ' A failed lookup still clears the HotTrack colour and leaves the IP Address empty.
            Assert.True(WaitFor(Function() Grid(form).Rows(4).Cells(2).Style.BackColor = Color.Empty))
            Assert.Equal("", Cell(form, 4, 2))

            ' Enter on a destination resolves it again, and is no edit while its address stays.
            Click(form, "cmdReady")
            PressKey(form, 3, 1, Keys.Enter)
            Assert.Equal(SystemColors.HotTrack, Grid(form).Rows(3).Cells(2).Style.BackColor)
            Assert.True(WaitFor(Function() Grid(form).Rows(3).Cells(2).Style.BackColor = Color.Empty))
            Assert.Equal("127.0.0.1", Cell(form, 3, 2))
            Assert.True(Member(form, "cmdTest").Enabled)
        Finally
            CloseForm(form)
        End Try
    End Sub

    <Fact>
    Public Sub NumbersAreClampedAndBlankRowZeroGetsItsDefaults()
        Dim form As EllaTia = StartForm(Nothing)
        Try
            ' Each entry gives the column, the typed text and the stored text, all in row 7.
            ' Interval keeps the digits of "250ms", raises 5 to 10, cuts 1000000 to 900000 and
            ' blanks text with no number. Size is held to 64..1518, TimeOut to 1..10000 and TTL to
            ' 1..255. Slow is held to 1..5000, keeps "-" and blanks 0.
            Dim entered = {
                New Object() {3, "250ms", "250"}, New Object() {3, "5", "10"}, New Object() {3, "1000000", "900000"}, New Object() {3, "abc", ""},
                New Object() {4, "10", "64"}, New Object() {4, "2000", "1518"},
                New Object() {5, "-5", "1"}, New Object() {5, "20000", "10000"},
                New Object() {6, "-1", "1"}, New Object() {6, "300", "255"},
                New Object() {8, "-", "-"}, New Object() {8, "-3", "1"}, New Object() {8, "9999", "5000"}, New Object() {8, "0", ""}}
            For Each entry As Object() In entered
                SetCell(form, 7, CInt(entry(0)), entry(1))
                Assert.Equal(CStr(entry(2)), Cell(form, 7, CInt(entry(0))))
            Next

            ' Defaults are indexed by column minus 3, giving Interval 1000, Size 64, TimeOut 1000,
            ' TTL 128 and Slow "-". The empty entry stands for DF column 7, which is skipped
            ' because it is a checkbox.
            Dim defaults As String() = {"1000", "64", "1000", "128", "", "-"}
            For column As Integer = 3 To 8
                If column = 7 Then Continue For
                SetCell(form, 0, column, "")
                Assert.Equal(defaults(column - 3), Cell(form, 0, column))
            Next
        Finally
            CloseForm(form)
        End Try
    End Sub

    <Fact>
    Public Sub CheckBoxesKeepThreeStatesOnlyWhereTheyMeanSomething()
        Dim form As EllaTia = StartForm(Nothing)
        Try
            ' Ping in a destination row takes only two states, so Indeterminate becomes Unchecked;
            ' in row 0 it is kept.
            SetCell(form, 1, 0, CheckState.Indeterminate)
            ' Cell returns Value.ToString, so check states are compared by their enum names.
            Assert.Equal(CheckState.Unchecked.ToString, Cell(form, 1, 0))
            SetCell(form, 0, 0, CheckState.Indeterminate)
            Assert.Equal(CheckState.Indeterminate.ToString, Cell(form, 0, 0))
            ' DF works the other way round: row 0 refuses Indeterminate while row 1 keeps it.
            SetCell(form, 0, 7, CheckState.Indeterminate)
            Assert.Equal(CheckState.Unchecked.ToString, Cell(form, 0, 7))
            SetCell(form, 1, 7, CheckState.Checked)
            SetCell(form, 1, 7, CheckState.Indeterminate)
            Assert.Equal(CheckState.Indeterminate.ToString, Cell(form, 1, 7))
        Finally
            CloseForm(form)
        End Try
    End Sub

    <Fact>
    Public Sub AnEditWaitsForPingReady()
        Dim form As EllaTia = StartForm(Nothing)
        Try
            Assert.True(Member(form, "cmdTest").Enabled)
            ' Any cell edit, even a comment, disables cmdTest and cmdStart until cmdReady is
            ' clicked.
            SetCell(form, 2, 9, "edited")
            Assert.False(Member(form, "cmdTest").Enabled)
            Assert.False(Member(form, "cmdStart").Enabled)
            Click(form, "cmdReady")
            Assert.True(Member(form, "cmdTest").Enabled)
            Assert.True(Member(form, "cmdStart").Enabled)
        Finally
            CloseForm(form)
        End Try
    End Sub

    <Fact>
    Public Sub DeleteClearsACellAndTheDummyColumnIsNeverCurrent()
        Dim form As EllaTia = StartForm(Nothing)
        Try
            SetCell(form, 2, 9, "comment")
            PressKey(form, 2, 9, Keys.Delete)
            Assert.Equal("", Cell(form, 2, 9))
            ' Delete blanks a row 0 number, and the blank is refilled with its default, so the
            ' Interval reads 1000 again.
            PressKey(form, 0, 3, Keys.Delete)
            Assert.Equal("1000", Cell(form, 0, 3))

            Grid(form).CurrentCell = Grid(form).Rows(4).Cells(9)
            ' Column 10 is the dummy column. Moving there leaves the current cell at column 9, row
            ' 4, since CurrentCellAddress is (column, row).
            Grid(form).CurrentCell = Grid(form).Rows(4).Cells(10)
            Assert.Equal(New Point(9, 4), Grid(form).CurrentCellAddress)
        Finally
            CloseForm(form)
        End Try
    End Sub

    <Fact>
    Public Sub PasteFillsCellsFromTheCurrentOne()
        Dim form As EllaTia = StartForm(Nothing)
        Try
            ' Ctrl+V with tab-separated lines, from the Ping column: the IP Address column is skipped.
            Clipboard.SetText("Checked" & vbTab & "localhost" & vbTab & "250" & vbTab & "100" & vbTab & "2000" & vbTab & "64" & vbTab & "Checked" & vbTab & "5" & vbTab & "貼り付け" & vbCrLf &
                              "Checked" & vbTab & "127.0.0.3")
            ' Nine tab-separated fields pasted from column 0 fill columns 0, 1 and 3 to 9, and the
            ' second line goes to row 3.
            PressKey(form, 2, 0, Keys.Control Or Keys.V)
            Assert.Equal({"Checked", "localhost", "250", "100", "2000", "64", "Checked", "5", "貼り付け"},
                         {Cell(form, 2, 0), Cell(form, 2, 1), Cell(form, 2, 3), Cell(form, 2, 4), Cell(form, 2, 5), Cell(form, 2, 6), Cell(form, 2, 7), Cell(form, 2, 8), Cell(form, 2, 9)})
            Assert.Equal({"Checked", "127.0.0.3"}, {Cell(form, 3, 0), Cell(form, 3, 1)})
            ' Pasted destinations are resolved in the background like typed ones.
            Assert.True(WaitFor(Function() Cell(form, 2, 2) = "127.0.0.1" AndAlso Cell(form, 3, 2) = "127.0.0.3"))

            ' 編集 > 貼り付け with comma-separated text, from the Interval column.
            Clipboard.SetText("300,1000")
            ' Comma-separated fields also split into cells, here Interval then Size.
            Grid(form).CurrentCell = Grid(form).Rows(5).Cells(3)
            Click(form, "貼り付けToolStripMenuItem")
            Assert.Equal({"300", "1000"}, {Cell(form, 5, 3), Cell(form, 5, 4)})

            ' The line break that ends spreadsheet text blanks no row, and lines past row 30 are dropped.
            SetCell(form, 30, 1, "127.0.0.30")
            Clipboard.SetText("127.0.0.28" & vbCrLf & "127.0.0.29" & vbCrLf)
            PressKey(form, 28, 1, Keys.Control Or Keys.V)
            Assert.Equal({"127.0.0.28", "127.0.0.29", "127.0.0.30"}, {Cell(form, 28, 1), Cell(form, 29, 1), Cell(form, 30, 1)})
            Clipboard.SetText("127.0.0.40" & vbCrLf & "127.0.0.41")
            PressKey(form, 30, 1, Keys.Control Or Keys.V)
            Assert.Equal("127.0.0.40", Cell(form, 30, 1))
        Finally
            CloseForm(form)
        End Try
    End Sub

End Class
