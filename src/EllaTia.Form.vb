' Drives the form of a multi-channel ping tool, with a parameter grid whose row index doubles as
' the channel number and row 0 holds the defaults. On load, the state is initialised, the timer
' resolution is raised, and the default and setup lists are read and applied through
' cmdReady_Click. That handler copies the grid into PingParam and builds each channel's row 0 in
' PingLog. cmdTest_Click and cmdStart_Click reset the counters, set MaxNumber (0 for a test,
' MaxNumberDef for a start) and call xStartInterval; cmdStop_Click, which xReachMaxNumber also
' calls, re-enables the controls. Any grid edit sets ListChange, which keeps Test and Start
' disabled until Ready runs again, and destination edits resolve names on BackgroundWorkers.
Option Strict Off
Option Explicit On

Imports System
Imports System.Threading
Imports System.Net
Imports System.Net.NetworkInformation
Imports System.Net.Sockets


Partial Public Class EllaTia
    Inherits System.Windows.Forms.Form

#Region "フォーム"

#Region "初期処理"
    ''' <summary>
    ''' The steps run in a fixed order: the init calls come first, then both lists are read, and
    ''' only then does cmdReady_Click run, because it reads PingParam, PingDstName and PingComment
    ''' to build the log rows.
    ''' </summary>
    Private Sub EllaTia_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'EllaTia.vb : 定数、変数
        'EllaTia.Function.vb : リストデータ、ファイルアクセス、PINGログ、グラフ 処理
        'EllaTia.Ping.vb : PING発行

        'リストデータ初期設定
        xListInit()

        'ログデータ初期設定
        xLogInit()

        'クロック初期設定
        xClockInit()

        'ファイル初期設定
        xFileInit()

        'タイマーIDナンバーはとりあえずゼロにする
        gIntTimerID = 0

        'タイマー精度を1ms単位にする
        Dim dummycode As Integer
        ' The timeBeginPeriod(1) here is paired with timeEndPeriod(1) in EllaTia_FormClosing; its
        ' return code is kept only in dummycode and is never checked.
        dummycode = timeBeginPeriod(1)

        '初期フォルダ指定
        OpenFileDialog1.InitialDirectory = AppPath
        ' Both dialogs are assigned twice, and the LogPath assignments below win, so they open in
        ' LogPath.
        SaveFileDialog1.InitialDirectory = AppPath
        OpenFileDialog1.InitialDirectory = LogPath
        SaveFileDialog1.InitialDirectory = LogPath

        'デフォルトリストファイルを読む・・・リストが読めなかったらデフォルト値を使う
        dummycode = xListRead(AppPath & "EllaTiaDefault.csv")

        'セットアップファイルを読む・・・リストが読めなかったらデフォルト値を使う
        SetFile = LogPath & "EllaTia.lst"
        ' The setup list is read after the default list. Both return codes are discarded, so
        ' loading carries on whether or not either file is read.
        dummycode = xListRead(SetFile)


        'リストデータをパラメータに移す
        cmdReady_Click(cmdReady, New System.EventArgs)

        'プロセスの優先度を[リアルタイム]に変更する
        System.Diagnostics.Process.GetCurrentProcess.PriorityClass = ProcessPriorityClass.RealTime

        'タイマーをスタート
        Timer1.Enabled = True


    End Sub

    ''' <summary>
    ''' Runs on every close, whether or not a run is still active, so that the 1 ms timer period set
    ''' in Load is released.
    ''' </summary>
    Private Sub EllaTia_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        'タイマー精度を元に戻す
        Dim dummycode As Integer
        dummycode = timeEndPeriod(1)

    End Sub
#End Region

#Region "コントロール"
    '停止状態にする
    Private Sub cmdReady_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReady.Click

        'リストデータをパラメータに移す
        xParamSet()


        'シーケンスをクリア
        PingSequence(0, 0) = 0
        ' Only the element at index 0 of each of the two PingSequence rows is reset here.
        PingSequence(1, 0) = 0

        'パラメータ変更フラグをクリア
        ListChange = False


        'テストすることが可能にする
        cmdTest.Enabled = True

        'スタートすることが可能にする
        cmdStart.Enabled = True


        'ログデータ新規作成
        Dim intch As Integer
        ' Channels run from 1 to MaxCh, and channel 0 gets no log row. Row 0 of PingLog for each
        ' channel is rebuilt from the freshly set parameters, so later code can read a channel's
        ' target and settings from it.
        For intch = 1 To MaxCh
            PingLog(intch, 0) = New EchoReplyList
            PingLog(intch, 0).OkNG = 0
            PingLog(intch, 0).PingDelay = 0

            PingLog(intch, 0).Number = 0

            PingLog(intch, 0).DestinationName = PingDstName(intch)

            ' DestinationIP holds the resolved address from PingParam, not the grid text, while
            ' DestinationName holds the name the user entered.
            PingLog(intch, 0).DestinationIP = PingParam(intch).Param.Address

            PingLog(intch, 0).PingClock = TimeSpan.Zero
            ' In this setup row, RoundtripTime holds the configured timeout rather than a measured
            ' time.
            PingLog(intch, 0).RoundtripTime = PingParam(intch).Param.Timeout
            PingLog(intch, 0).TTL = PingParam(intch).Param.Options.Ttl
            ' Size is the length of the send buffer; for example, a 64-element buffer gives 64.
            PingLog(intch, 0).Size = PingParam(intch).Param.Buffer.GetLength(0)
            PingLog(intch, 0).Comment = PingComment(intch)

            PingLog(intch, 0).Sequence = 0
        Next


        'パラメータ・結果の表示色をクリア
        xParamResultColorClear()

    End Sub

    'テスト
    Private Sub cmdTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTest.Click

        'ボタンを押せなくする
        cmdReady.Enabled = False
        ' Test, unlike Start, leaves the two real-time check boxes enabled.
        cmdTest.Enabled = False
        cmdStart.Enabled = False


        'パラメータ・結果の表示色をクリア
        xParamResultColorClear()

        'シーケンスカウントをゼロにする
        Dim intch As Integer
        ' This loop starts at channel 0, unlike the log loops, so index 0 of PingParam and
        ' PingLogCount is reset too.
        For intch = 0 To MaxCh
            PingParam(intch).Number = 0
            PingLogCount(intch) = 0
        Next

        '最初のクロックを0に設定
        xFirstClockSet(False)

        '最大実行回数は1回
        MaxNumber = 0


        'インターバルタイマー作動開始
        xStartInterval()

    End Sub

    'スタート
    Private Sub cmdStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStart.Click


        'ボタンを押せなくする
        cmdReady.Enabled = False
        ' Start also locks the real-time graph and log options so that they cannot change during a
        ' run; cmdStop_Click unlocks them.
        cmdTest.Enabled = False
        cmdStart.Enabled = False
        chkRealTimeGraph.Enabled = False
        chkRealTimeLog.Enabled = False

        'パラメータ・結果の表示色をクリア
        xParamResultColorClear()

        'シーケンスカウントをゼロにする
        Dim intch As Integer
        ' Resets the same counters as cmdTest_Click. The only other difference is the True passed
        ' to xFirstClockSet and the run limit taken from MaxNumberDef.
        For intch = 0 To MaxCh
            PingParam(intch).Number = 0
            PingLogCount(intch) = 0
        Next

        '最初のクロックを0に設定
        xFirstClockSet(True)

        '現在の設定値を最大実行回数にする
        MaxNumber = MaxNumberDef

        'インターバルタイマー作動開始
        xStartInterval()

    End Sub

    '停止
    Private Sub cmdStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStop.Click

        '停止するタイミングの都合でメソッド化
        Call xStopInterval()

        'ボタンを押せるようにする
        cmdReady.Enabled = True
        ' Ready is always re-enabled on Stop, so edited parameters can be applied again.
        chkRealTimeGraph.Enabled = True
        chkRealTimeLog.Enabled = True

        ' If the grid was edited since the last Ready, Test and Start stay disabled, which forces
        ' xParamSet to run before the next run.
        If Not ListChange Then
            cmdTest.Enabled = True
            cmdStart.Enabled = True
        End If


    End Sub

    '最大回数になったらストップする
    Private Sub xReachMaxNumber()
        ' Reaching the run limit goes through the Stop button handler, so the button state is
        ' restored exactly as for a manual stop.
        Call cmdStop_Click(cmdStop, New System.EventArgs)
    End Sub


    'パラメータ・結果の表示色をクリア
    Private Sub xParamResultColorClear()
        Dim intch As Integer
        ' Row index equals channel number. A row whose channel was accepted into PingParam
        ' (Channel = intch) gets default colours, and any other row is greyed with WhiteSmoke.
        For intch = 1 To MaxCh
            ' This writes into PingLog(intch, 0), so cmdReady_Click must have created those rows
            ' before it runs.
            PingLog(intch, 0).OkNG = 0
            If PingParam(intch).Channel = intch Then
                PingParamList.Rows(intch).Cells(ListCol.Ping).Style.BackColor = Color.Empty
                PingParamList.Rows(intch).Cells(ListCol.Ping).Style.SelectionBackColor = Color.Empty
                PingParamList.Rows(intch).Cells(ListCol.Destination).Style.BackColor = Color.Empty
                PingParamList.Rows(intch).Cells(ListCol.Destination).Style.SelectionBackColor = Color.Empty
            Else
                PingParamList.Rows(intch).Cells(ListCol.Ping).Style.BackColor = Color.WhiteSmoke
                PingParamList.Rows(intch).Cells(ListCol.Ping).Style.SelectionBackColor = Color.Empty
                PingParamList.Rows(intch).Cells(ListCol.Destination).Style.BackColor = Color.WhiteSmoke
                PingParamList.Rows(intch).Cells(ListCol.Destination).Style.SelectionBackColor = Color.Empty
            End If

        Next
    End Sub
#End Region

#Region "リストの入力に対する制約"

    'チェックマーク("Indeterminate"以外 ; 表示なし・チェック・無効)の時、セルの値を変更することが可能にする
    'Checking False ⇔ True
    'Indeterminate ⇒ False
    Private Sub PingParamList_CellValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles PingParamList.CellValueChanged

        Dim valueEntered As String

        Dim valueAddress As String

        Dim td As ListDNS = New ListDNS
        Dim backgroundWorker As System.ComponentModel.BackgroundWorker

        Dim ClistChange As Boolean

        ' ClistChange marks whether this edit should invalidate the applied parameters. Only a
        ' DstChange event leaves it False, so re-resolving a name does not block Test or Start.
        ClistChange = False

        '初期化中はやらない
        If FormReady = False Then Exit Sub

        Select Case e.ColumnIndex
            Case ListCol.Ping
                ClistChange = True
                ' Row 0 is skipped for the Ping column. In other rows, Indeterminate is turned
                ' back to Unchecked, and the write re-enters this handler once with a value that
                ' no longer matches.
                If Not e.RowIndex <= 0 Then
                    If PingParamList.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString = CheckState.Indeterminate.ToString Then
                        PingParamList.EndEdit()
                        PingParamList.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = CheckState.Unchecked
                        PingParamList.BeginEdit(False)
                    End If
                End If

            ' DstChange events come from the Enter key in KeyDown; they re-run the lookup for the
            ' row's destination without marking the list as changed.
            Case ListCol.DstChange, ListCol.Destination

                '1桁目の宛先変更を反映
                If e.ColumnIndex = ListCol.Destination Then ClistChange = True

                ' Both cases read the Destination cell, because a DstChange event carries the
                ' DstChange column index.
                Dim j As Integer = ListCol.Destination
                Try
                    ' This edit replaces any lookup still running for the row: the IP cell's Tag
                    ' holds the one worker whose result PingParamList_AddressResolution takes.
                    PingParamList.Rows(e.RowIndex).Cells(ListCol.IPAddress).Tag = Nothing
                    PingParamList.Rows(e.RowIndex).Cells(ListCol.IPAddress).Style.BackColor = Color.Empty
                    ' A Nothing cell value makes ToString throw, and the Catch then clears the IP
                    ' cell.
                    valueEntered = PingParamList.Rows(e.RowIndex).Cells(j).Value.ToString & ""
                    valueAddress = valueEntered.Replace("""", "'")
                    valueAddress = valueAddress.Replace(",", ".")
                    If valueEntered <> valueAddress Then
                        valueEntered = valueAddress
                        PingParamList.Rows(e.RowIndex).Cells(j).Value = valueEntered
                    End If
                    '名前解決
                    If valueEntered <> "" Then
                        ' The HotTrack colour marks a pending lookup, and xAddressResolutionFinish
                        ' clears it.
                        PingParamList.Rows(e.RowIndex).Cells(ListCol.IPAddress).Style.BackColor = SystemColors.HotTrack

                        td.RowIndex = e.RowIndex
                        td.ColumnIndex = j
                        td.Address = valueEntered

                        ' Each edit starts its own worker, and the result of one that a later edit
                        ' replaced is dropped.
                        backgroundWorker = New System.ComponentModel.BackgroundWorker
                        PingParamList.Rows(e.RowIndex).Cells(ListCol.IPAddress).Tag = backgroundWorker
                        AddHandler backgroundWorker.DoWork, AddressOf PingParamList_DestinationChanged
                        AddHandler backgroundWorker.RunWorkerCompleted, AddressOf PingParamList_AddressResolution

                        ' td carries the row and column so that the completed result can find its
                        ' cell again.
                        backgroundWorker.RunWorkerAsync(td)
                    Else
                        ' An empty destination clears the resolved address at once, and no worker
                        ' is started.
                        PingParamList.Rows(e.RowIndex).Cells(ListCol.IPAddress).Value = ""

                    End If
                Catch ex As Exception
                    PingParamList.Rows(e.RowIndex).Cells(ListCol.IPAddress).Value = ""
                End Try

            Case ListCol.IPAddress 'IP

                ClistChange = True


            ' Numbers are normalised by Val, Int and Str; for example, "12.7ms" gives 12.7, then
            ' 12, then "12". The value is clamped to 10..900000 and "-5" becomes "10". Zero or
            ' non-numeric text clears the cell, except in row 0, which falls back to "1000".
            Case ListCol.Interval 'Send毎

                ClistChange = True

                Try
                    valueEntered = PingParamList.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString
                Catch ex As Exception
                    valueEntered = ""
                End Try
                valueAddress = Trim(Str(Int(Val(valueEntered))))
                If Val(valueAddress) = 0 Then
                    valueAddress = ""
                    If e.RowIndex = 0 Then valueAddress = "1000"
                ElseIf Val(valueAddress) < 10 Then
                    valueAddress = "10"
                ElseIf Val(valueAddress) > 900000 Then
                    valueAddress = "900000"
                End If
                PingParamList.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = valueAddress

            ' The same normalisation is applied, clamped to 64..MTU; blank row 0 becomes "64".
            Case ListCol.Size 'Size

                ClistChange = True

                Try
                    valueEntered = PingParamList.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString
                Catch ex As Exception
                    valueEntered = ""
                End Try
                valueAddress = Trim(Str(Int(Val(valueEntered))))
                If Val(valueAddress) = 0 Then
                    valueAddress = ""
                    If e.RowIndex = 0 Then valueAddress = "64"
                ElseIf Val(valueAddress) < 64 Then
                    valueAddress = "64"
                ElseIf Val(valueAddress) > MTU Then
                    valueAddress = Trim(MTU.ToString)
                End If
                PingParamList.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = valueAddress


            ' The timeout is clamped to 1..10000; the "< 1" branch catches negatives such as "-3".
            Case ListCol.TimeOut 'Time out mS

                ClistChange = True

                Try
                    valueEntered = PingParamList.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString
                Catch ex As Exception
                    valueEntered = ""
                End Try
                valueAddress = Trim(Str(Int(Val(valueEntered))))
                If Val(valueAddress) = 0 Then
                    valueAddress = ""
                    If e.RowIndex = 0 Then valueAddress = "1000"
                ElseIf Val(valueAddress) < 1 Then
                    valueAddress = "1"
                ElseIf Val(valueAddress) > 10000 Then
                    valueAddress = "10000"
                End If
                PingParamList.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = valueAddress

            ' The TTL is clamped to 1..255, the range of the IP header field; blank row 0 becomes
            ' "128".
            Case ListCol.TTL 'TTL

                ClistChange = True

                Try
                    valueEntered = PingParamList.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString
                Catch ex As Exception
                    valueEntered = ""
                End Try
                valueAddress = Trim(Str(Int(Val(valueEntered))))
                If Val(valueAddress) = 0 Then
                    valueAddress = ""
                    If e.RowIndex = 0 Then valueAddress = "128"
                ElseIf Val(valueAddress) < 1 Then
                    valueAddress = "1"
                ElseIf Val(valueAddress) > 255 Then
                    valueAddress = "255"
                End If
                PingParamList.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = valueAddress

            ' Unlike the Ping column, only row 0 has Indeterminate reset here; the other rows keep
            ' it.
            Case ListCol.DF 'Don't Fragment

                ClistChange = True

                If e.RowIndex = 0 Then
                    If PingParamList.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString = CheckState.Indeterminate.ToString Then
                        PingParamList.EndEdit()
                        PingParamList.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = CheckState.Unchecked
                        PingParamList.BeginEdit(False)
                    End If
                End If

            ' "-" is kept as typed, and blank row 0 becomes "-". Any other value is clamped to
            ' 1..5000, and zero clears the cell.
            Case ListCol.Slow 'Stop State

                ClistChange = True

                Try
                    valueAddress = PingParamList.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString
                Catch ex As Exception
                    valueAddress = ""
                End Try
                If valueAddress <> "-" Then
                    valueAddress = Trim(Str(Int(Val(valueAddress))))
                    If Val(valueAddress) = 0 Then
                        valueAddress = ""
                        If e.RowIndex = 0 Then valueAddress = "-"
                    ElseIf Val(valueAddress) < 1 Then
                        valueAddress = "1"
                    ElseIf Val(valueAddress) > 5000 Then
                        valueAddress = "5000"
                    End If
                End If
                PingParamList.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = valueAddress
            Case ListCol.Comment 'Comment

                ClistChange = True

        End Select

        ' Any handled edit disables Test and Start until cmdReady_Click copies the grid into the
        ' parameters again.
        If ClistChange Then
            ListChange = True
            cmdTest.Enabled = False
            cmdStart.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Runs on the worker thread and touches no controls. It keeps only the first address that
    ''' GetHostAddresses returns, and any failure, including an empty result that makes the (0)
    ''' index throw, yields an empty Address.
    ''' </summary>
    Private Sub PingParamList_DestinationChanged(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Dim td As ListDNS = New ListDNS
        Dim tIpad As Net.IPAddress
        Dim tw As ListDNS

        tw = e.Argument
        td.RowIndex = tw.RowIndex
        td.ColumnIndex = tw.ColumnIndex
        Try
            tIpad = Dns.GetHostAddresses(tw.Address)(0)
            td.Address = tIpad.ToString & ""
        Catch ex As Exception
            td.Address = ""
        End Try
        e.Result = td
    End Sub

    Private Sub PingParamList_AddressResolution(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        Dim tIpo As ListDNS
        tIpo = e.Result
        ' sender is the worker that finished. If the row's IP Tag now holds a newer worker, this
        ' result is stale and is dropped.
        If sender IsNot PingParamList.Rows(tIpo.RowIndex).Cells(ListCol.IPAddress).Tag Then Exit Sub
        ' Invoke runs the cell update on the form's UI thread.
        Invoke(New AddressResolutionFinish(AddressOf xAddressResolutionFinish), New Object() {tIpo})

    End Sub

    Private Sub xAddressResolutionFinish(ByVal e As ListDNS)
        ' The address is written only when it differs, because writing the IP cell raises
        ' CellValueChanged, sets ListChange and disables Test and Start.
        If PingParamList.Rows(e.RowIndex).Cells(ListCol.IPAddress).Value.ToString <> e.Address Then
            PingParamList.Rows(e.RowIndex).Cells(ListCol.IPAddress).Value = e.Address
        End If
        PingParamList.Rows(e.RowIndex).Cells(ListCol.IPAddress).Style.BackColor = Color.Empty
    End Sub

    'チェックボックスとコンボボックスの変更を即時反映
    Private Sub PingParamList_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PingParamList.CurrentCellDirtyStateChanged
        ' The check-box columns commit on each click, so CellValueChanged fires immediately
        ' instead of when the cell loses focus.
        Select Case PingParamList.CurrentCellAddress.X
            Case ListCol.Ping, ListCol.DF
                PingParamList.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End Select
    End Sub

    'セル貼り付け
    Private Sub PingParamList_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles PingParamList.KeyDown

        Dim tx As Integer
        Dim ty As Integer
        Dim PasteString As String
        Dim CellXstart As Integer
        Dim CellYstart As Integer
        Dim TsvChar As Char
        Dim LineArray() As String
        Dim ItemArray() As String
        Dim sharp1 As Integer
        Dim ie As DataGridViewCellEventArgs

        CellXstart = PingParamList.CurrentCellAddress.X
        CellYstart = PingParamList.CurrentCellAddress.Y

        Select Case e.KeyCode
            Case Keys.Enter
                If CellXstart = ListCol.Destination Then
                    ' Enter on a destination cell builds a synthetic DstChange event for the same
                    ' row to force a fresh lookup.
                    ie = New DataGridViewCellEventArgs(ListCol.DstChange, CellYstart)
                    PingParamList_CellValueChanged(sender, ie)
                End If

            Case Keys.Delete
                ' Writing "" raises CellValueChanged, so the normal rules apply; in row 0, for
                ' example, an emptied Interval becomes "1000" again.
                PingParamList.Rows(CellYstart).Cells(CellXstart).Value = ""

            Case Keys.V
                If e.Control Then

                    '貼り付け文の先頭にゴミが付加されることがあるかもしれない
                    '・・・改行で始まるとか
                    PasteString = Clipboard.GetText()
                    ' Line breaks are normalised to LF first, so CRLF and lone CR both split the
                    ' text into rows.
                    PasteString = PasteString.Replace(vbCrLf, vbLf)
                    PasteString = PasteString.Replace(vbCr, vbLf)


                    'タブ文字で区切られていればタブ文字セパレータ
                    'コンマ文字があればコンマセパレータ
                    'タブ文字っぽいものが入っていればタブ文字セパレータ
                    If InStr(PasteString, vbTab) > 0 Then
                        TsvChar = vbTab
                    ElseIf InStr(PasteString, ",") > 0 Then
                        TsvChar = ","
                    Else
                        ' With no tab and no comma, each line is treated as a single item.
                        TsvChar = vbTab
                    End If


                    '行ごとに分割
                    ' Spreadsheet text ends with a line break, which starts no further line.
                    If PasteString.EndsWith(vbLf) Then PasteString = PasteString.Remove(PasteString.Length - 1)
                    LineArray = PasteString.Split(vbLf)

                    For ty = 0 To LineArray.GetLength(0) - 1
                        ' Lines past the last row are dropped.
                        If CellYstart + ty >= PingParamList.RowCount Then Exit For

                        'タブで分割
                        ItemArray = LineArray(ty).Split(TsvChar)

                        ' sharp1 is reset for each line, so the IP-column skip applies within each
                        ' row separately.
                        sharp1 = 0
                        For tx = 0 To ItemArray.GetLength(0) - 1

                            ' Column 2 (IP) is left to Case Else and is never pasted; addresses
                            ' come only from resolution. After the destination, sharp1 moves each
                            ' item and its cell past the IP column.
                            Select Case tx + CellXstart + sharp1

                                'Checkbox列である場合
                                Case ListCol.Ping, ListCol.DF
                                    ' Only the exact enum names, such as "Checked", are accepted;
                                    ' any other text leaves the check-box cell unchanged.
                                    Select Case ItemArray(tx)

                                        'チェックがあれば
                                        Case CheckState.Checked.ToString
                                            PingParamList.Rows(CellYstart + ty).Cells(CellXstart + tx + sharp1).Value = CheckState.Checked

                                        'チェックが無ければ
                                        Case CheckState.Unchecked.ToString
                                            PingParamList.Rows(CellYstart + ty).Cells(CellXstart + tx + sharp1).Value = CheckState.Unchecked

                                        '無効なら・・・あるのか？
                                        Case CheckState.Indeterminate.ToString
                                            PingParamList.Rows(CellYstart + ty).Cells(CellXstart + tx + sharp1).Value = CheckState.Indeterminate

                                    End Select

                                '宛先(Text)列である場合
                                Case ListCol.Destination
                                    PingParamList.Rows(CellYstart + ty).Cells(CellXstart + tx + sharp1).Value = Trim(ItemArray(tx))
                                    ' sharp1 is set only when another item follows. For example,
                                    ' with "host<TAB>500" pasted at Destination, "500" skips the
                                    ' IP column and goes to the column two past Destination.
                                    If tx < ItemArray.GetLength(0) - 1 Then sharp1 = 1

                                Case ListCol.Interval
                                    ' Numeric items are reduced to their Val result, and the
                                    ' resulting CellValueChanged then clamps them; text such as
                                    ' "abc" becomes "0", which the handler then blanks.
                                    PingParamList.Rows(CellYstart + ty).Cells(CellXstart + tx + sharp1).Value = Trim(Str(Val(ItemArray(tx))))

                                Case ListCol.Size
                                    PingParamList.Rows(CellYstart + ty).Cells(CellXstart + tx + sharp1).Value = Trim(Str(Val(ItemArray(tx))))

                                Case ListCol.TimeOut
                                    PingParamList.Rows(CellYstart + ty).Cells(CellXstart + tx + sharp1).Value = Trim(Str(Val(ItemArray(tx))))

                                Case ListCol.TTL
                                    PingParamList.Rows(CellYstart + ty).Cells(CellXstart + tx + sharp1).Value = Trim(Str(Val(ItemArray(tx))))

                                Case ListCol.Slow
                                    PingParamList.Rows(CellYstart + ty).Cells(CellXstart + tx + sharp1).Value = Trim(Str(Val(ItemArray(tx))))

                                Case ListCol.Comment
                                    ' Comments are stored as pasted, without trimming.
                                    PingParamList.Rows(CellYstart + ty).Cells(CellXstart + tx + sharp1).Value = ItemArray(tx)
                                Case Else
                                    ' A skipped item still uses up its position, so the next item
                                    ' goes to the next column.
                                    Continue For

                            End Select

                        Next
                    Next

                End If

        End Select


    End Sub

#End Region

#End Region

End Class
