''' <summary>
''' Drives the EllaTia form's ping controls and checks what they leave behind. Each test builds a
''' list from Header plus CSV rows (channel, in-use flag, destination, interval, size, timeout, TTL,
''' don't-fragment flag, slow value, remark), waits for addresses, then clicks Ready, Test, or Start
''' and Stop. It then inspects the PingResultLog grid, the grid cell colours, the button states and
''' the parameter arrays that Ready fills. LogRows, Enabled and StartResolved are shared readers and
''' startup helpers. Every test that starts a resolved form closes it in a Finally block.
''' </summary>
Public Class PingTests

    ''' <summary>
    ''' Copies the PingResultLog grid into string arrays, one per row, so tests can sort and filter
    ''' results and compare them with the saved CSV.
    ''' </summary>
    Private Shared Function LogRows(ByVal form As EllaTia) As List(Of String())
        Dim rows As New List(Of String())
        For Each row As DataGridViewRow In Grid(form, "PingResultLog").Rows
            ' A VB bound of 12 gives 13 cells, one for each column from Ch to 備考 in the CSV
            ' header.
            Dim cells(12) As String
            For column As Integer = 0 To 12
                cells(column) = CStr(row.Cells(column).Value)
            Next
            rows.Add(cells)
        Next
        Return rows
    End Function

    ''' <summary>
    ''' Results come back in the same order as the names, so a test can compare them with a literal
    ''' array of Booleans.
    ''' </summary>
    Private Shared Function Enabled(ByVal form As EllaTia, ByVal ParamArray names As String()) As Boolean()
        Return Array.ConvertAll(names, Function(name) CBool(Member(form, name).Enabled))
    End Function

    ''' <summary>Starts the form with the list and waits until the channels have their addresses.</summary>
    Private Shared Function StartResolved(ByVal list As String, ByVal ParamArray channels As Integer()) As EllaTia
        ' The grid row index equals the channel number, so the wait checks the address column (2)
        ' of each listed channel. Unchecked channels are waited on as well.
        Dim form As EllaTia = StartForm(Header & list)
        Assert.True(WaitFor(Function() Array.TrueForAll(channels, Function(ch) Cell(form, ch, 2) <> "")))
        Return form
    End Function

    <Fact>
    Public Sub PingReadyTurnsTheGridIntoParameters()
        Dim form As EllaTia = StartResolved(
            "Default,,,1000,64,1000,128,y,-," & vbCrLf &
            "1,y,127.0.0.1,250,100,2000,64,n,5,一" & vbCrLf &
            "2,y,,,,,,,," & vbCrLf &
            "3,n,127.0.0.3,,,,,,," & vbCrLf &
            "4,y,127.0.0.4,,,,,,," & vbCrLf, 1, 3, 4)
        Try
            ' Ready reads the grid into PingParam, PingInterval and PingSlow, indexed by channel.
            Click(form, "cmdReady")
            Dim params As Object() = CType(Member(form, "PingParam"), Object())
            Dim intervals As Integer() = CType(Member(form, "PingInterval"), Integer())
            Dim slow As Integer() = CType(Member(form, "PingSlow"), Integer())

            ' Checked with an address: in use. Checked without one, or unchecked: not.
            Assert.Equal({1, 0, 0, 4}, {params(1).Channel, params(2).Channel, params(3).Channel, params(4).Channel})
            ' Rows that are not in use get a WhiteSmoke destination cell, and rows in use keep the
            ' default colour.
            Assert.Equal({Color.Empty, Color.WhiteSmoke, Color.WhiteSmoke, Color.Empty},
                         {Grid(form).Rows(1).Cells(1).Style.BackColor, Grid(form).Rows(2).Cells(1).Style.BackColor, Grid(form).Rows(3).Cells(1).Style.BackColor, Grid(form).Rows(4).Cells(1).Style.BackColor})

            ' Channel 1's own values, with the payload 18 bytes less than Size; channel 4 takes row 0's.
            Assert.Equal("127.0.0.1", params(1).Param.Address.ToString())
            ' For channel 1, Size 100 gives a buffer of 100 − 18 = 82 bytes, and "n" gives
            ' DontFragment False.
            Assert.Equal(New Object() {250, 82, 2000, 64, False, 5},
                         New Object() {intervals(1), params(1).Param.Buffer.Length, params(1).Param.Timeout, params(1).Param.Options.Ttl, params(1).Param.Options.DontFragment, slow(1)})
            ' Channel 4's blank fields fall back to row 0: Size 64 gives 46 bytes, "y" gives
            ' DontFragment True, and slow "-" becomes 0.
            Assert.Equal(New Object() {1000, 46, 1000, 128, True, 0},
                         New Object() {intervals(4), params(4).Param.Buffer.Length, params(4).Param.Timeout, params(4).Param.Options.Ttl, params(4).Param.Options.DontFragment, slow(4)})
        Finally
            CloseForm(form)
        End Try
    End Sub

    <Fact>
    Public Sub PingTestSendsOneEchoOnEachChannelInUse()
        Dim form As EllaTia = StartResolved(
            "1,y,127.0.0.1,,,,,,,試し" & vbCrLf &
            "2,y,127.0.0.2,,,,,,," & vbCrLf &
            "3,n,127.0.0.3,,,,,,," & vbCrLf, 1, 2, 3)
        Try
            Click(form, "cmdReady")
            Click(form, "cmdTest")
            ' Only channels 1 and 2 are in use, so two rows are expected. Ready becoming enabled
            ' again marks the end of the test round.
            Assert.True(WaitFor(Function() LogRows(form).Count = 2 AndAlso Member(form, "cmdReady").Enabled))
            ' Waiting again and then recounting shows that no late echo adds a row.
            Pump(300)
            Dim rows As List(Of String()) = LogRows(form)
            Assert.Equal(2, rows.Count)
            ' The echoes on the two channels can be logged in either order, so rows are sorted by
            ' the Ch column.
            rows.Sort(Function(a, b) String.CompareOrdinal(a(0), b(0)))

            Dim first As String() = rows(0)
            ' The sequence number has nine digits. The destination name is the listed IP, and
            ' column 12 carries the list's remark.
            Assert.Equal({"01", "000000001", "Ok", "127.0.0.1", "127.0.0.1", "Success", "127.0.0.1", "64", "試し"},
                         {first(0), first(1), first(2), first(4), first(5), first(6), first(7), first(9), first(12)})
            Assert.Matches("^\d{4}/\d\d/\d\d \d\d:\d\d:\d\d\.\d{4}$", first(3))
            Assert.Matches("^\d+$", first(8))
            Assert.Matches("^\d+$", first(10))
            Assert.Matches("^\d+\.\d{3}$", first(11))
            Assert.Equal({"02", "000000001", "Ok", "127.0.0.2"}, {rows(1)(0), rows(1)(1), rows(1)(2), rows(1)(5)})

            ' A success turns the channel's first cell Lime. Row 3 stays WhiteSmoke because it is
            ' unused.
            Assert.Equal({Color.Lime, Color.Lime, Color.WhiteSmoke},
                         {Grid(form).Rows(1).Cells(0).Style.BackColor, Grid(form).Rows(2).Cells(1).Style.BackColor, Grid(form).Rows(3).Cells(1).Style.BackColor})
            Assert.Equal({True, True, True, False}, Enabled(form, "cmdReady", "cmdTest", "cmdStart", "cmdStop"))
        Finally
            CloseForm(form)
        End Try
    End Sub

    <Fact>
    Public Sub PingStartSendsAtEachIntervalUntilStopped()
        Dim form As EllaTia = StartResolved(
            "1,y,127.0.0.1,100,,,,,," & vbCrLf &
            "2,y,127.0.0.2,400,,,,,," & vbCrLf, 1, 2)
        Try
            Click(form, "cmdReady")
            Click(form, "cmdStart")
            ' While the run is going, only Stop is enabled, and both real-time check boxes are
            ' locked.
            Assert.Equal({False, False, False, True, False, False}, Enabled(form, "cmdReady", "cmdTest", "cmdStart", "cmdStop", "chkRealTimeLog", "chkRealTimeGraph"))
            ' Over about 1000 ms, a 100 ms interval gives roughly 10 echoes and a 400 ms interval
            ' roughly 2–3. The ranges below leave slack for timer jitter.
            Pump(1000)
            Click(form, "cmdStop")
            Pump(300)
            Assert.Equal({True, True, True, False, True, True}, Enabled(form, "cmdReady", "cmdTest", "cmdStart", "cmdStop", "chkRealTimeLog", "chkRealTimeGraph"))

            Dim rows As List(Of String()) = LogRows(form)
            Dim first As List(Of String()) = rows.FindAll(Function(row) row(0) = "01")
            Dim second As Integer = rows.FindAll(Function(row) row(0) = "02").Count
            Assert.InRange(first.Count, 7, 12)
            Assert.InRange(second, 2, 4)
            ' Channel 1's sequence numbers start at 1 and rise by one in log order, with no gaps.
            For number As Integer = 1 To first.Count
                Assert.Equal(Format(number, "000000000"), first(number - 1)(1))
            Next
            Pump(300)
            ' Nothing is logged after Stop.
            Assert.Equal(rows.Count, LogRows(form).Count)

            ' With the log's check box off the log stays, while echoes go on; an edit during the
            ' run keeps Test and Start off after the stop.
            Dim sent As Integer(,) = CType(Member(form, "PingSequence"), Integer(,))
            ' Element (1, 0) is read as channel 1's count of sent echoes.
            Dim sentBefore As Integer = sent(1, 0)
            Member(form, "chkRealTimeLog").Checked = False
            Click(form, "cmdStart")
            Pump(500)
            SetCell(form, 5, 9, "edited")
            Click(form, "cmdStop")
            Pump(300)
            Assert.Equal(rows.Count, LogRows(form).Count)
            ' At 100 ms for about 500 ms, more than three further echoes go out even though the
            ' log does not grow.
            Assert.True(sent(1, 0) > sentBefore + 3)
            Assert.Equal({True, False, False}, Enabled(form, "cmdReady", "cmdTest", "cmdStart"))
        Finally
            CloseForm(form)
        End Try
    End Sub

    <Fact>
    Public Sub PingResultsOnLoopbackAreOkNgAndFail()
        ' Row 0's TimeOut of 0, read at start, lets channel 2 time out; 127.255.255.255 is a
        ' broadcast that the system refuses to send to.
        Dim form As EllaTia = StartResolved(
            "Default,,,1000,64,0,128,n,-," & vbCrLf &
            "1,y,127.0.0.1,,,1000,,,," & vbCrLf &
            "2,y,127.0.0.2,,,,,,," & vbCrLf &
            "3,y,127.255.255.255,,,,,,," & vbCrLf, 1, 2, 3)
        Try
            Click(form, "cmdReady")
            Click(form, "cmdTest")
            Assert.True(WaitFor(Function() LogRows(form).Count = 3 AndAlso Member(form, "cmdReady").Enabled))
            Dim rows As List(Of String()) = LogRows(form)
            rows.Sort(Function(a, b) String.CompareOrdinal(a(0), b(0)))
            ' Ok, NG and Fail correspond to the Success, TimedOut and Unknown statuses checked
            ' next.
            Assert.Equal({"Ok", "NG", "Fail"}, {rows(0)(2), rows(1)(2), rows(2)(2)})
            Assert.Equal({"Success", "TimedOut", "Unknown"}, {rows(0)(6), rows(1)(6), rows(2)(6)})
            Assert.Equal({"0.0.0.0", "-", "-", "-", "-"}, {rows(2)(7), rows(2)(8), rows(2)(9), rows(2)(10), rows(2)(11)})
            ' Each result colours the channel's first cell: Lime for Ok, Red for NG, Magenta for
            ' Fail.
            Assert.Equal({Color.Lime, Color.Red, Color.Magenta},
                         {Grid(form).Rows(1).Cells(0).Style.BackColor, Grid(form).Rows(2).Cells(0).Style.BackColor, Grid(form).Rows(3).Cells(0).Style.BackColor})
        Finally
            CloseForm(form)
        End Try
    End Sub

    <Fact>
    Public Sub PingResultsAreSavedAsCsvInSendOrder()
        Dim form As EllaTia = StartResolved(
            "1,y,127.0.0.1,100,,,,,,結果" & vbCrLf &
            "2,y,127.0.0.2,200,,,,,," & vbCrLf, 1, 2)
        Dim results As String = TempFile("results.csv")
        Try
            Click(form, "cmdReady")
            Click(form, "cmdStart")
            Pump(500)
            Click(form, "cmdStop")
            Pump(300)
            ' Saves the log through the menu, with the dialog given the temporary path.
            ClickThroughDialog(form, "Ping結果保存ToolStripMenuItem", results)

            ' The file is read as Shift_JIS so that the Japanese header and remark compare
            ' exactly.
            Dim lines As String() = File.ReadAllLines(results, Text.Encoding.GetEncoding("Shift_JIS"))
            Assert.Equal("Ch,管理番号,結果,Ping発行時刻,宛先名,宛先ＩＰ,Status,返信ＩＰ,RoundTrip(mS),返信サイズ,返信TTL,遅延時間(mS),備考", lines(0))
            Dim rows As List(Of String()) = LogRows(form)
            ' About 500 ms at 100 ms and 200 ms intervals yields about 5 + 2 rows.
            Assert.True(rows.Count >= 6)
            ' The file holds one header line plus one line per log row, in log order. Fields are
            ' joined by plain commas with no quoting.
            Assert.Equal(rows.Count + 1, lines.Length)
            For index As Integer = 0 To rows.Count - 1
                Assert.Equal(String.Join(",", rows(index)), lines(index + 1))
            Next
        Finally
            CloseForm(form)
        End Try
    End Sub

    <Fact>
    Public Sub ExitClosesTheWindow()
        Dim form As EllaTia = StartForm(Nothing)
        Click(form, "終了ToolStripMenuItem")
        ' Exit disposes the form itself, so this test has no CloseForm.
        Assert.True(form.IsDisposed)
    End Sub

End Class
