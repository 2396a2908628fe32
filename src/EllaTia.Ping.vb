' Part of the main form that schedules ICMP echo requests for each configured channel, sends them
' on background workers, and turns each reply into a log row, alongside menu handlers that load
' and save the destination list and the result log. A timer callback, xPingInterval, checks every
' channel against its next due time in PingClock, advances that time by the channel's interval,
' records a global sequence in PingSequence and starts a BackgroundWorker with its own copy of the
' request. PingSend fills the payload, sends the echo and measures the delay. PingReceive grades
' the result into an OkNG code, writes PingLog and raises the channel's worst grade. Control
' updates from these callbacks go through Me.Invoke, and the shared sequence table and per-channel
' maxima are changed under SyncLockObj1 and SyncLockObj2.
Partial Public Class EllaTia
    Inherits System.Windows.Forms.Form

#Region "クラス定義"

    ''' <summary>
    ''' Arguments for one Ping.Send call: target address, timeout in milliseconds, payload buffer
    ''' and options.
    ''' </summary>
    Private Class PingRequest
        Public Address As Net.IPAddress
        Public Timeout As Integer
        Public Buffer() As Byte
        Public Options As New Net.NetworkInformation.PingOptions
    End Class

    ''' <summary>
    ''' Per-channel send state. Each ping's worker gets a copy of it.
    ''' </summary>
    Private Class EchoRequest
        Public Channel As Integer
        Public Number As Integer
        ''' <summary>
        ''' Position of this send in the PingSequence table, carried into the log row so graph and
        ''' log updates can find it.
        ''' </summary>
        Public Sequence As Integer
        Public Param As New PingRequest
    End Class

    ''' <summary>
    ''' Result handed from PingSend to PingReceive through e.Result; Exception holds Err.Number of a
    ''' failed send, and 0 means Send returned normally.
    ''' </summary>
    Private Class EchoReply
        Public Channel As Integer
        Public Number As Integer
        Public Sequence As Integer
        Public PingClock As TimeSpan
        ''' <summary>
        ''' Time from just before Send to its return, in microseconds rounded to nearest, or -1 when
        ''' Send threw.
        ''' </summary>
        Public PingDelay As Long
        Public Param As Net.NetworkInformation.PingReply
        Public Exception As Integer
    End Class

    ''' <summary>
    ''' One stored log row per channel and number; OkNG grades the result from 0 (not graded) to 5,
    ''' higher meaning worse, and slot 0 of each channel keeps the worst grade seen.
    ''' </summary>
    Private Class EchoReplyList
        Public OkNG As Integer
        Public Number As Integer
        Public Sequence As Integer
        Public PingClock As TimeSpan
        Public DestinationName As String
        Public DestinationIP As Net.IPAddress
        Public PingDelay As Long
        ''' <summary>
        ''' IPStatus value of the reply, or -1 when the send threw.
        ''' </summary>
        Public Status As Integer
        Public ReplyIP As Net.IPAddress
        ''' <summary>
        ''' RoundtripTime, Size and TTL stay -1 unless the reply status was Success.
        ''' </summary>
        Public RoundtripTime As Long
        Public Size As Integer
        Public TTL As Integer
        Public Comment As String
    End Class

#End Region


#Region "変数"

    '開始時刻確定用


    'Ping用データ


#End Region

#Region "コントロール"

#End Region

#Region "タイマティック処理"


#Region "デバッグ用"
    'タイマ(タイマコントロールでの実施)
    Private Sub xTest(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs)
        ' Writes the current time as formatted by xTimeStamp, so the file shows when each
        ' System.Timers tick actually fired.
        TestFile.WriteLine(xTimeStamp(xTimeStamp()))
    End Sub
    ''' <summary>
    ''' Same test output for a callback with the five-integer TimeProcDelegate signature that
    ''' xPingInterval also uses.
    ''' </summary>
    Private Sub xTest2(ByVal uID As Integer, ByVal uMsg As Integer, _
                  ByVal dwUser As Integer, _
                  ByVal dw1 As Integer, _
                  ByVal dw2 As Integer)
        TestFile.WriteLine(xTimeStamp(xTimeStamp()))
    End Sub
#End Region

#End Region

#Region "関数定義"

#End Region

#Region "プロシージャ"



#Region "デバッグ用"
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim WriteError As Integer
        ' A gIntTimerID of 0 is taken as no interval running, so the first press starts the test
        ' with a fresh file and the next press stops it and closes the file.
        If gIntTimerID = 0 Then
            'テスト
            TestFile = New IO.StreamWriter("C:\TestTimer.txt", False, System.Text.Encoding.GetEncoding(CodePage))

            '監視開始(テスト)
            xStartInterval()
        Else

            'タイマーストップ(テスト)
            xStopInterval()

            'テスト用ファイルクローズ
            TestFile.WriteLine("")
            TestFile.Close()
        End If
        'ログファイルライトテスト(テスト関数)
        WriteError = xListWrite(LogPath & "EllaTia2.csv")


    End Sub

#End Region

#Region "リスト操作系"

    Private Sub 宛先初期化ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 宛先初期化ToolStripMenuItem.Click
        Dim ReadError As Integer
        ' Clears the current list before refilling it from EllaTiaDefault.csv in the application
        ' folder.
        xListInit()
        ' The list is read from the default CSV, but a later overwrite save goes to EllaTia.lst in
        ' the log folder.
        SetFile = LogPath & "EllaTia.lst"
        ReadError = xListRead(AppPath & "EllaTiaDefault.csv")
    End Sub

    Private Sub 宛先開くToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 宛先開くToolStripMenuItem.Click
        Dim Result As DialogResult
        Dim ReadError As Integer
        Result = OpenFileDialog1.ShowDialog()
        If Result = Windows.Forms.DialogResult.OK Then
            'リスト読込
            xListInit()
            ' The chosen file is remembered in SetFile so that an overwrite save writes back to
            ' the same file.
            SetFile = OpenFileDialog1.FileName
            ReadError = xListRead(SetFile)
        End If

    End Sub

    Private Sub 宛先上書き保存ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 宛先上書き保存ToolStripMenuItem.Click
        Dim WriteError As Integer
        ' Writes to whichever file the last initialise, open or save-as put in SetFile.
        WriteError = xListWrite(SetFile)
    End Sub

    Private Sub 宛先名前を付けて保存ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 宛先名前を付けて保存ToolStripMenuItem.Click
        Dim Result As DialogResult
        Dim WriteError As Integer
        Result = SaveFileDialog1.ShowDialog()
        If Result = Windows.Forms.DialogResult.OK Then
            'リストを保存
            SetFile = SaveFileDialog1.FileName
            ' Save-as also updates SetFile, so later overwrite saves go to the new file.
            WriteError = xListWrite(SetFile)
        End If
    End Sub

#End Region

#Region "検索結果出力"

    Private Sub Ping結果保存ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ping結果保存ToolStripMenuItem.Click
        'log書き込み処理
        Dim Result As DialogResult
        Dim WriteError As Integer
        ' Proposes a file name from the current date and minute in the yyyyMMdd-HHmm pattern,
        ' followed by .csv.
        SaveFileDialog2.FileName = Format(Now, "yyyyMMdd-HHmm") & ".csv"
        Result = SaveFileDialog2.ShowDialog()
        If Result = Windows.Forms.DialogResult.OK Then
            'リストを保存
            LogFile = SaveFileDialog2.FileName
            ' LogFile keeps the chosen path after the write.
            WriteError = xLogWrite(LogFile)
        End If
    End Sub

#End Region

#Region "終了"

    Private Sub 終了ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 終了ToolStripMenuItem.Click
        Me.Close()

    End Sub

#End Region


#Region "選択状態変化イベント"

    ''' <summary>
    ''' SX, SY and SSelectedCells are Static, so they persist between events and hold the current
    ''' cell and selection from the last change that did not land in the Dummy column.
    ''' </summary>
    Private Sub PingParamList_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PingParamList.SelectionChanged
        Dim X, Y As Integer
        Static SX, SY As Integer
        Static SSelectedCells As DataGridViewSelectedCellCollection
        X = PingParamList.CurrentCellAddress.X
        Y = PingParamList.CurrentCellAddress.Y
        Dim SelectedCells As DataGridViewSelectedCellCollection
        SelectedCells = PingParamList.SelectedCells

        ' When the current cell lands in the Dummy column, the last good current cell and every
        ' cell of the last good selection are restored.
        If X = ListCol.Dummy Then
            PingParamList.CurrentCell = PingParamList.Item(SX, SY)
            Dim Cell As DataGridViewCell
            For Each Cell In SSelectedCells
                PingParamList.Item(Cell.ColumnIndex, Cell.RowIndex).Selected = True
            Next

        Else
            SX = X
            SY = Y
            SSelectedCells = SelectedCells
        End If

    End Sub


#End Region

#Region "メニュー処理"
    Private Sub 貼り付けToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 貼り付けToolStripMenuItem.Click
        Dim KeyV As KeyEventArgs
        ' Builds a Ctrl+V key event and feeds it to the grid's own KeyDown handler, so the menu
        ' paste takes the same path as the keyboard shortcut.
        KeyV = New KeyEventArgs(Keys.Control Or Keys.V)

        PingParamList_KeyDown(PingParamList, KeyV)
    End Sub

#End Region

    Private Sub TabBase_Selected(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlEventArgs) Handles TabBase.Selected

    End Sub

#End Region

#Region "ping処理"

    ''' <summary>
    ''' Timer callback with the TimeProcDelegate signature; its arguments are not used. Each call
    ''' reads MClock once and compares every channel from 1 to MaxCh against that single reading.
    ''' </summary>
    Private Sub xPingInterval(ByVal uID As Integer, ByVal uMsg As Integer, _
                   ByVal dwUser As Integer, _
                   ByVal dw1 As Integer, _
                   ByVal dw2 As Integer)

        Dim Channel As Integer
        Dim Sequence As Integer
        Dim PingLocalClock As TimeSpan
        Dim PingWorker As System.ComponentModel.BackgroundWorker
        Dim WaitClock As Integer
        ' 99999 is the same value xPingClock returns when a due time is more than 90 seconds away.
        WaitClock = 99999

        Dim Max As Boolean
        Dim WaitingReplyNum As Integer
        Max = False


        '【2010.11.11ｺﾒﾝﾄ】毎回取得しないと応答データのタイムスタンプがずれる場合があります。

        PingLocalClock = MClock.Elapsed

        For Channel = 1 To MaxCh
            'PingClockが過去であればping実行
            WaitingReplyNum = xPingClock(PingLocalClock, Channel)
            If WaitClock < WaitingReplyNum Then
                WaitClock = WaitingReplyNum
            End If


            ' 0 means the channel's due time has arrived or passed. The next due time moves on
            ' from the previous due time, not from now, so the schedule does not drift: with a
            ' 1000 ms interval, a due time of 5000 ms checked at 5003 ms sends and becomes 6000
            ' ms.
            If WaitingReplyNum = 0 Then
                'インターバル分更新
                PingClock(Channel) += New TimeSpan(0, 0, 0, 0, PingInterval(Channel))

                ' Number counts sends on this channel; reaching MaxNumber sets Max, and
                ' xReachMaxNumber is invoked once after all channels are handled.
                PingParam(Channel).Number += 1
                If PingParam(Channel).Number >= MaxNumber Then
                    Max = True
                End If

                'シーケンシャル情報更新
                SyncLock (SyncLockObj1)
                    ' Row 0 of PingSequence holds the channel and row 1 the number for each global
                    ' sequence, while PingSequence(1, 0) holds the last sequence used. With last
                    ' sequence 7, this send takes 8, slot 9 is zeroed, and (1, 0) becomes 8, so
                    ' the array must be wider than the highest sequence plus one.
                    Sequence = PingSequence(1, 0) + 1
                    PingSequence(0, Sequence + 1) = 0
                    PingSequence(1, Sequence + 1) = 0
                    PingSequence(0, Sequence) = Channel
                    PingSequence(1, Sequence) = PingParam(Channel).Number
                    PingSequence(1, 0) = Sequence
                    PingParam(Channel).Sequence = Sequence
                End SyncLock
                'model
                PingWorker = New System.ComponentModel.BackgroundWorker()
                ' PingSend runs as the worker body; PingReceive receives its EchoReply through
                ' e.Result.
                AddHandler PingWorker.DoWork, AddressOf PingSend
                AddHandler PingWorker.RunWorkerCompleted, AddressOf PingReceive
                ' The worker gets its own copy of the request and payload buffer, because a send can
                ' still be running, or not yet started, when the next one on this channel is due.
                PingWorker.RunWorkerAsync(New EchoRequest With {.Channel = Channel, .Number = PingParam(Channel).Number, .Sequence = PingParam(Channel).Sequence,
                    .Param = New PingRequest With {.Address = PingParam(Channel).Param.Address, .Timeout = PingParam(Channel).Param.Timeout,
                    .Buffer = CType(PingParam(Channel).Param.Buffer.Clone(), Byte()), .Options = PingParam(Channel).Param.Options}})

            End If
        Next


        If Max = True Then
            ' Invoke runs xReachMaxNumber on the form's thread and blocks this callback until it
            ' returns.
            Me.Invoke(New ReachMaxNumber(AddressOf xReachMaxNumber))
        End If

        If WaitClock > 5 Then

        End If

    End Sub
    ''' <summary>
    ''' Milliseconds until the channel's due time, rounded up: 0 when due or overdue, the wait
    ''' itself when at most 90000, otherwise 99999. Due at 10000 ms with 9997.3 ms elapsed gives
    ''' 2.7, rounded up to 3; with 10200 ms elapsed the value is negative and 0 is returned.
    ''' </summary>
    Private Function xPingClock(ByVal Elapsed As TimeSpan, ByVal Channel As Integer) As Integer
        Dim CalcTime As Double
        CalcTime = System.Math.Ceiling((PingClock(Channel) - Elapsed).TotalMilliseconds)
        If 0 < CalcTime And CalcTime <= 90000 Then
            'あと90秒
            Return CType(CalcTime, Integer)
        ElseIf CalcTime <= 0 Then
            Return 0
        Else
            Return 99999
        End If

    End Function

    ''' <summary>
    ''' Worker body: stamps the channel, number and send time into the copied payload, sends the
    ''' echo synchronously and returns an EchoReply through e.Result, recording Err.Number instead
    ''' of throwing when Send fails.
    ''' </summary>
    Private Sub PingSend(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Dim Reply As New EchoReply
        Dim Pinger As New Net.NetworkInformation.Ping
        Dim PingStartMilliSeconds As TimeSpan
        Dim Buffer() As Byte

        System.Threading.Thread.CurrentThread.Priority = Threading.ThreadPriority.Highest

        'シーケンシャル情報を探す・・・よく考えたら再度したため飛ばす。作る時にcallしてもらう
        Dim Param As EchoRequest
        Param = CType(e.Argument, EchoRequest)

        Reply.Channel = Param.Channel
        Reply.Number = Param.Number
        Reply.Sequence = Param.Sequence
        Reply.Exception = 0
        ' 送信データを再始末
        Buffer = System.Text.Encoding.GetEncoding(CodePage).GetBytes("EllaTia ")
        ' Payload layout: bytes 0 to 7 carry "EllaTia ", bytes 8 to 31 the timestamp text, byte 32
        ' is left as it was, and bytes 33 to 44 the channel and number, so the buffer must hold at
        ' least 45 bytes.
        Array.Copy(Buffer, 0, Param.Param.Buffer, 0, 8)
        ' Two-digit channel, a dash and a nine-digit number: channel 3, number 42 gives
        ' "03-000000042", 12 characters.
        Buffer = System.Text.Encoding.GetEncoding(CodePage).GetBytes(Format(Param.Channel, "00") & "-" & _
                                                                     Format(Param.Number, "000000000"))
        Array.Copy(Buffer, 0, Param.Param.Buffer, 33, 12)

        '現時点でのタイムスタンプを保存
        Reply.PingClock = xTimeStamp()
        ' The TimeSpan kept in Reply.PingClock is the one formatted into the payload, so the sent
        ' text and the logged send time match; the formatted text must encode to at least 24
        ' bytes.
        Buffer = System.Text.Encoding.GetEncoding(CodePage).GetBytes(xTimeStamp(Reply.PingClock))
        Array.Copy(Buffer, 0, Param.Param.Buffer, 8, 24)


        Try

            'PING発射&応答取得
            Reply.Param = Pinger.Send(Param.Param.Address, Param.Param.Timeout, Param.Param.Buffer, Param.Param.Options)

            'Delay時間計算
            PingStartMilliSeconds = xTimeStamp() - Reply.PingClock
            ' Ticks are 100 ns, so adding 5 and dividing by 10 gives microseconds rounded to
            ' nearest: 12345 ticks become 1235. The span covers the whole Send call, not only the
            ' network round trip.
            Reply.PingDelay = (PingStartMilliSeconds.Ticks + 5) \ 10

            e.Result = Reply

        Catch
            '送信中のインターフェース停止でException発生時の処理

            'System.ArgumentNullException :  e.Send
            'System.InvalidOperationException : e.Send
            'System.Net.NetworkInformation.PingException : e.Send
            'System.Net.Sockets.SocketException :e.Send
            'System.ObjectDisposedException : e.Send
            'System.Runtime.InteropServices.COMException ;e.Send

            Reply.Exception = Err.Number
            ' -1 marks a failed send; Reply.Param stays Nothing, so PingReceive branches on
            ' Exception before touching it.
            Reply.PingDelay = -1
            e.Result = Reply

        End Try
        ' Reached on both paths, since the Catch handles every exception from Send.
        Pinger.Dispose()

    End Sub

    ''' <summary>
    ''' Turns one EchoReply into a PingLog row, grades it, updates the channel's highest number and
    ''' worst grade under SyncLockObj2, then refreshes the grid colour, graph and log list through
    ''' Invoke as needed.
    ''' </summary>
    Private Sub PingReceive(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)

        'ピングデータ→Logデータ
        Dim ReplyData As EchoReply
        Dim Channel As Integer
        Dim Number As Integer
        Dim xException As Exception

        ReplyData = CType(e.Result, EchoReply)

        Channel = ReplyData.Channel
        ' The log slot wraps every 65536 sends: number 65537 lands in slot 1, while the full
        ' number is kept in the row's Number field.
        Number = ReplyData.Number And &HFFFF


        'ログデータ設定
        If ReplyData.Exception <> 0 Then
            Try
                ' Raises the stored error number again only to turn it into an Exception object.
                Err.Raise(ReplyData.Exception)
            Catch ex As Exception
                xException = ex
            End Try
        End If

        ' A new row replaces whatever the slot held from an earlier wrap.
        PingLog(Channel, Number) = New EchoReplyList
        PingLog(Channel, Number).Sequence = ReplyData.Sequence
        PingLog(Channel, Number).OkNG = 0
        PingLog(Channel, Number).PingDelay = ReplyData.PingDelay

        PingLog(Channel, Number).Number = ReplyData.Number
        PingLog(Channel, Number).DestinationName = PingDstName(Channel)
        ' Destination fields come from the channel's current settings when the reply arrives, not
        ' from the copy that was sent.
        PingLog(Channel, Number).DestinationIP = PingParam(Channel).Param.Address
        PingLog(Channel, Number).PingClock = ReplyData.PingClock
        PingLog(Channel, Number).RoundtripTime = -1
        PingLog(Channel, Number).TTL = -1
        PingLog(Channel, Number).Size = -1
        PingLog(Channel, Number).Comment = PingComment(Channel)


        If ReplyData.Exception = 0 Then

            PingLog(Channel, Number).Status = ReplyData.Param.Status
            PingLog(Channel, Number).ReplyIP = ReplyData.Param.Address

            ' Grades: 1 for success within the slow limit, 2 for success slower than it, 3 for the
            ' no-answer statuses, 4 for the second failure group, and 5 for the bad-request group
            ' and any other status.
            Select Case ReplyData.Param.Status
                Case Net.NetworkInformation.IPStatus.Success
                    'Respose応答した(エラー未発生)
                    'log更新処理
                    If PingSlow(Channel) = 0 Then
                        ' A PingSlow of 0 turns the slow check off; otherwise a round trip of 150
                        ' ms against a limit of 100 grades 2, and exactly 100 still grades 1.
                        PingLog(Channel, Number).OkNG = 1
                    ElseIf ReplyData.Param.RoundtripTime <= PingSlow(Channel) Then
                        PingLog(Channel, Number).OkNG = 1
                    Else
                        PingLog(Channel, Number).OkNG = 2
                    End If

                    PingLog(Channel, Number).RoundtripTime = ReplyData.Param.RoundtripTime
                    PingLog(Channel, Number).TTL = ReplyData.Param.Options.Ttl
                    ' UBound is the buffer length minus one, so the recorded size is the reply
                    ' buffer length plus 18: a 32-byte buffer is logged as 50.
                    PingLog(Channel, Number).Size = UBound(ReplyData.Param.Buffer) + 19

                Case Net.NetworkInformation.IPStatus.TimedOut, _
                Net.NetworkInformation.IPStatus.DestinationUnreachable, _
                Net.NetworkInformation.IPStatus.DestinationHostUnreachable, _
                Net.NetworkInformation.IPStatus.DestinationNetworkUnreachable, _
                Net.NetworkInformation.IPStatus.TimeExceeded, _
                Net.NetworkInformation.IPStatus.TtlExpired
                    '相手から応答が無かった場合の処理のは後で設定
                    PingLog(Channel, Number).OkNG = 3

                Case Net.NetworkInformation.IPStatus.PacketTooBig, _
                Net.NetworkInformation.IPStatus.TtlReassemblyTimeExceeded, _
                Net.NetworkInformation.IPStatus.SourceQuench, _
                Net.NetworkInformation.IPStatus.DestinationPortUnreachable, _
                Net.NetworkInformation.IPStatus.DestinationProtocolUnreachable, _
                Net.NetworkInformation.IPStatus.DestinationProtocolUnreachable, _
                Net.NetworkInformation.IPStatus.DestinationScopeMismatch
                    '相手が応答したがうまく行かなかった場合の処理、なんだよこいつらなんだよ！！
                    'アドレス様変換失敗or Unbind?
                    PingLog(Channel, Number).OkNG = 4

                Case Net.NetworkInformation.IPStatus.BadDestination, _
                Net.NetworkInformation.IPStatus.BadHeader, _
                Net.NetworkInformation.IPStatus.BadOption, _
                Net.NetworkInformation.IPStatus.BadRoute, _
                Net.NetworkInformation.IPStatus.ParameterProblem, _
                Net.NetworkInformation.IPStatus.IcmpError, _
                Net.NetworkInformation.IPStatus.UnrecognizedNextHeader, _
                Net.NetworkInformation.IPStatus.NoResources, _
                Net.NetworkInformation.IPStatus.HardwareError, _
                Net.NetworkInformation.IPStatus.Unknown

                    ''Pingを投げている宛先IPがおかしな場合,,即NG
                    PingLog(Channel, Number).OkNG = 5
                Case Else
                    PingLog(Channel, Number).OkNG = 5
            End Select


        Else
            PingLog(Channel, Number).Status = -1
            PingLog(Channel, Number).ReplyIP = New Net.IPAddress(0)

            'Exception代入
            Select Case ReplyData.Exception
                Case 0
                    PingLog(Channel, Number).OkNG = 5
                Case Else
                    '意図して発生させたネットワーク遮断でのエラーこちらに流れてきた
                    PingLog(Channel, Number).OkNG = 5
            End Select

        End If


        ''最大Numberの保存
        SyncLock (SyncLockObj2)
            ' Replies from concurrent workers can complete out of order, so PingLogCount is
            ' replaced only by a larger number.
            If PingLogCount(Channel) < ReplyData.Number Then
                PingLogCount(Channel) = ReplyData.Number
            End If

            'リストの監視処理:NG状態検知処理 リスト色変更
            ' Replies of one channel can finish together, so the worst result is compared and set
            ' under the same lock.
            If PingLog(Channel, 0).OkNG < PingLog(Channel, Number).OkNG Then
                PingLog(Channel, 0).OkNG = PingLog(Channel, Number).OkNG
                ' Only a worse grade triggers a colour refresh, so the grid row is recoloured once
                ' per new worst grade.
                Me.Invoke(New PingParamListUpdate(AddressOf xPingListColor), Channel)
            End If
        End SyncLock

        '■単体グラフ■
        If chkRealTimeGraph.Checked = True Then
            ' Graph and log list are addressed by the global sequence, not by channel and number.
            Me.Invoke(New PingResultGraphUpdate(AddressOf xGraphAddParam), PingLog(Channel, Number).Sequence)
        End If
        '■単体ログリスト■
        If chkRealTimeLog.Checked = True Then
            Me.Invoke(New PingResultLogUpdate(AddressOf xLogAddParam), PingLog(Channel, Number).Sequence)
        End If


    End Sub


#End Region

#Region "リスト用部品定義"

    ''' <summary>
    ''' A grid cell position plus an address string, the argument type of AddressResolutionFinish.
    ''' </summary>
    Public Class ListDNS
        Public ColumnIndex As Integer
        Public RowIndex As Integer
        Public Address As String
    End Class

    Public Delegate Sub AddressResolutionFinish(ByVal e As ListDNS)

    ''' <summary>
    ''' Column order of the destination list file.
    ''' </summary>
    Private Enum FileCol
        Ch = 0
        Ping = 1
        Destination = 2
        Interval = 3
        Size = 4
        TimeOut = 5
        TTL = 6
        DF = 7
        Slow = 8
        Comment = 9
    End Enum

    ''' <summary>
    ''' Column indexes of the PingParamList grid; Ch and DstChange are both -1, below the first
    ''' index, and Dummy is the column the selection handler keeps the current cell out of.
    ''' </summary>
    Private Enum ListCol
        Ch = -1
        Ping = 0
        Destination = 1
        IPAddress = 2
        Interval = 3
        Size = 4
        TimeOut = 5
        TTL = 6
        DF = 7
        Slow = 8
        Comment = 9
        Dummy = 10
        DstChange = -1
    End Enum

    ''' <summary>
    ''' Column order of the result log, one row per reply.
    ''' </summary>
    Private Enum LogCol
        Ch = 0
        Number = 1
        Result = 2
        PingSendClock = 3
        DestinationName = 4
        DestinationIP = 5
        Status = 6
        ReplyIP = 7
        RoundTrip = 8
        ReplySize = 9
        ReplyTTL = 10
        ReplyDelay = 11
        Comment = 12
    End Enum

#End Region

#Region "デリゲート"

    ''' <summary>
    ''' Delegates used with Me.Invoke to run the list colour, graph, log list and maximum-number
    ''' updates on the form's thread.
    ''' </summary>
    Public Delegate Sub PingParamListUpdate(ByVal Channel As Integer)
    Public Delegate Sub PingResultGraphUpdate(ByVal DataCount As Integer)
    Public Delegate Sub PingResultLogUpdate(ByVal DataCount As Integer)
    Public Delegate Sub ReachMaxNumber()
    ''' <summary>
    ''' Matches the five-integer callback signature of xPingInterval and xTest2.
    ''' </summary>
    Public Delegate Sub TimeProcDelegate(ByVal uID As Integer, ByVal uMsg As Integer, _
                                         ByVal dwUser As Integer, _
                                         ByVal dw1 As Integer, _
                                         ByVal dw2 As Integer)

#End Region

End Class
