' Keeps a ping monitor's channel settings in a grid with a Default row 0 and one row per channel,
' and turns them into per-channel EchoRequest settings in which blank channel cells inherit row 0.
' xFileInit fixes the code page that every file and payload encoding uses. The grid round-trips
' through a comma-separated file in which xListWrite writes only the rows that differ from
' xListInit's blank row. A stopwatch anchored to wall-clock time schedules the channels, and a 1
' ms multimedia timer calls xPingInterval. Results reached through PingSequence into PingLog are
' shown in the log grid or saved to a file with the same texts.
Option Explicit On

Imports System.IO
Imports System.IO.Ports
Imports System.Threading
Imports System.Text
Imports System.Net
Imports System.Net.NetworkInformation

Partial Public Class EllaTia
    Inherits System.Windows.Forms.Form

#Region "Definition"

#End Region

#Region "Procedure"

#Region "Functional Procedure"

    ''' <summary>
    ''' Rebuilds the grid as row 0 plus MaxCh channel rows, so a row index equals its channel number
    ''' everywhere else; xListRead calls it before loading a file whose first data line is Default.
    ''' </summary>
    Private Sub xListInit()

        Dim I As Integer

        ' Every cell gets a value, since its readers call .Value.ToString. Row 0 holds the
        ' defaults; its address starts as 0.0.0.0 so that Timer1's first tick resolves the
        ' destinations loaded before FormReady. A channel row starts blank as xListWrite sees it.
        PingParamList.Rows.Clear()
        PingParamList.Rows.Add(CheckState.Indeterminate, "", "0.0.0.0", "1000", "64", "1000", "128", CheckState.Unchecked, "-", "", "")
        PingParamList.Rows(0).HeaderCell.Value = "Default"
        For I = 1 To MaxCh
            ' A channel row's DF starts Indeterminate, which xParamSet reads as "inherit row 0"
            ' and xListWrite counts as unchanged.
            PingParamList.Rows.Add(CheckState.Unchecked, "", "", "", "", "", "", CheckState.Indeterminate, "", "", "")
            PingParamList.Rows(I).HeaderCell.Value = Format(I, "00")
        Next I

        ' The parameters are made once and kept, so a list read while pinging leaves the running
        ' channels as they are until Ping 準備.
        For I = 0 To MaxCh
            If PingParam(I) Is Nothing Then
                PingParam(I) = New EchoRequest
            End If
        Next I

    End Sub

    ''' <summary>
    ''' Copies every grid row into PingParam, PingInterval, PingSlow, PingDstName and PingComment,
    ''' and zeroes each channel's sequence number and log count. Row 0 is handled first in the same
    ''' loop, so when channel rows fall back to PingInterval(0), PingSlow(0) or PingParam(0), those
    ''' already hold the Default row's values.
    ''' </summary>
    Private Sub xParamSet()

        Dim I As Integer
        Dim J As String
        Dim PingMessage As String

        Dim BufferList() As Byte

        Dim PingMessage32 As String = "EllaTia "
        Dim SendBuffers As Integer = 0
        ' The loop runs Params + 1 times on top of the first copy, so the filler holds Params + 2
        ' eight-character words. With MTU 1518 that is 181 + 2 = 183 words, or 1464 characters.
        Dim Params As Integer = (MTU - 64) \ 8
        For I = SendBuffers To Params
            PingMessage32 = PingMessage32 & "EllaTia "
        Next

        For I = 0 To MaxCh

            PingParam(I).Number = 0
            PingLogCount(I) = 0

            J = PingParamList.Rows(I).Cells(ListCol.Ping).Value.ToString
            ' Cells hold CheckState values, so their text is compared with the enum names. Row 0's
            ' Ping cell is Indeterminate, so row 0 always ends with Channel 0; a channel is active
            ' only when Channel equals its own index, which xFirstClockSet checks.
            If J = CheckState.Checked.ToString Then
                PingParam(I).Channel = I
            Else
                PingParam(I).Channel = 0
            End If

            J = PingParamList.Rows(I).Cells(ListCol.Destination).Value.ToString & ""
            PingDstName(I) = J

            J = PingParamList.Rows(I).Cells(ListCol.IPAddress).Value.ToString
            ' An empty address turns the channel off even when its box is checked; IPAddress.Parse
            ' throws on text that is not an IP address.
            If J <> "" Then
                PingParam(I).Param.Address = Net.IPAddress.Parse(J)
            Else
                PingParam(I).Param.Address = New Net.IPAddress(0)
                PingParam(I).Channel = 0
            End If

            J = PingParamList.Rows(I).Cells(ListCol.Interval).Value.ToString
            If J <> "" Then
                ' Val reads leading digits only, so "250ms" gives 250 and non-numeric text gives
                ' 0.
                PingInterval(I) = Val(J)
            Else
                PingInterval(I) = PingInterval(0)
            End If

            J = PingParamList.Rows(I).Cells(ListCol.Size).Value.ToString
            If J <> "" Then
                ' The buffer length is the Size cell minus 18: a Size of 64 gives 46 bytes,
                ' exactly the "EllaTia" plus 39 spaces head, so the comment and filler appear only
                ' in larger packets. Row 0's Size is read from the grid again when a channel
                ' leaves its own Size blank.
                SendBuffers = Val(J) - 18
            Else
                SendBuffers = Val(PingParamList.Rows(0).Cells(ListCol.Size).Value.ToString) - 18
            End If

            J = PingParamList.Rows(I).Cells(ListCol.Comment).Value.ToString
            If J = "" Then
                ' The fixed head is "EllaTia" plus 39 spaces, 46 characters. The row comment and
                ' eight spaces follow only when a comment exists.
                PingMessage = "EllaTia" & Space(39) & PingMessage32
            Else
                PingMessage = "EllaTia" & Space(39) & J & "        " & PingMessage32
            End If

            ' CodePage comes from xFileInit, which must already have run; a comment in a multibyte
            ' script takes more than one byte per character.
            BufferList = System.Text.Encoding.GetEncoding(CodePage).GetBytes(PingMessage)
            ' ReDim Preserve cuts the encoded text to SendBuffers bytes, or pads it with zero
            ' bytes when the text is shorter than the requested size.
            ReDim Preserve BufferList(0 To SendBuffers - 1)

            PingParam(I).Param.Buffer = BufferList

            J = PingParamList.Rows(I).Cells(ListCol.TimeOut).Value.ToString
            If J <> "" Then
                PingParam(I).Param.Timeout = Val(J)
            Else
                PingParam(I).Param.Timeout = PingParam(0).Param.Timeout
            End If

            J = PingParamList.Rows(I).Cells(ListCol.TTL).Value.ToString
            If J <> "" Then
                PingParam(I).Param.Options.Ttl = Val(J)
            Else
                PingParam(I).Param.Options.Ttl = PingParam(0).Param.Options.Ttl
            End If

            J = PingParamList.Rows(I).Cells(ListCol.DF).Value.ToString
            ' DF has three states: Checked and Unchecked set the flag, and Indeterminate copies
            ' row 0's flag.
            If J = CheckState.Checked.ToString Then
                PingParam(I).Param.Options.DontFragment = True
            ElseIf J = CheckState.Unchecked.ToString Then
                PingParam(I).Param.Options.DontFragment = False
            Else
                PingParam(I).Param.Options.DontFragment = PingParam(0).Param.Options.DontFragment
            End If

            J = PingParamList.Rows(I).Cells(ListCol.Slow).Value.ToString
            ' Slow uses Val like Interval, so a "-" left in the cell gives 0.
            If J <> "" Then
                PingSlow(I) = Val(J)
            Else
                PingSlow(I) = PingSlow(0)
            End If

            J = PingParamList.Rows(I).Cells(ListCol.Comment).Value.ToString & ""
            PingComment(I) = J
        Next I

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        ' IPアドレスの取得
        ' IPv4をサポートしないネットワーク構成では、IPv6のアドレスが代わりに選択されます。
        ' https://msdn.microsoft.com/ja-jp/library/system.net.dns.gethostaddresses%28v=vs.110%29.aspx

        Dim I As Integer
        Dim HostName As String
        Dim IpAddress As String
        Dim IpAdress0 As String

        Dim CellValueChangedEventArgs As DataGridViewCellEventArgs

        ' FormReady is cleared only around the two row-0 writes and set again before the handler
        ' calls below.
        FormReady = False

        HostName = Dns.GetHostName
        PingParamList.Rows(0).Cells(ListCol.Destination).Value = HostName

        IpAdress0 = PingParamList.Rows(0).Cells(ListCol.IPAddress).Value.ToString & ""

        ' An empty host name makes GetHostAddresses return the local host's own addresses; only
        ' the first one is used.
        IpAddress = Dns.GetHostAddresses("")(0).ToString & ""
        PingParamList.Rows(0).Cells(ListCol.IPAddress).Value = IpAddress
        FormReady = True

        If (IpAdress0 = "127.0.0.1" Or IpAdress0 = "0.0.0.0") And IpAdress0 <> IpAddress Then
            For I = 1 To MaxCh
                If PingParamList.Rows(I).Cells(ListCol.Destination).Value.ToString <> "" Then
                    If PingParamList.Rows(I).Cells(ListCol.IPAddress).Value.ToString = "" Then
                        CellValueChangedEventArgs = New DataGridViewCellEventArgs(ListCol.DstChange, I)
                        PingParamList_CellValueChanged(sender, CellValueChangedEventArgs)
                    End If
                End If
            Next I
        End If

    End Sub

    ''' <summary>
    ''' Colours a channel row's Ping and Destination cells from the result stored at
    ''' PingLog(Channel, 0), on the same scale as the log's Result column: 1 lime, 2 yellow, 3 red,
    ''' and 4 or any other value magenta.
    ''' </summary>
    Private Sub xPingListColor(ByVal Channel As Integer)
        Dim BackColor As Color
        Dim SelectionBackColor As Color

        Select Case PingLog(Channel, 0).OkNG
            Case 1
                BackColor = Color.Lime
                SelectionBackColor = Color.Green
            Case 2
                BackColor = Color.Yellow
                SelectionBackColor = Color.Olive
            Case 3
                BackColor = Color.Red
                SelectionBackColor = Color.Maroon
            Case 4
                BackColor = Color.Magenta
                SelectionBackColor = Color.Purple
            Case Else
                BackColor = Color.Magenta
                SelectionBackColor = Color.Purple
        End Select

        PingParamList.Rows(Channel).Cells(ListCol.Ping).Style.BackColor = BackColor
        PingParamList.Rows(Channel).Cells(ListCol.Ping).Style.SelectionBackColor = SelectionBackColor
        PingParamList.Rows(Channel).Cells(ListCol.Destination).Style.BackColor = BackColor
        PingParamList.Rows(Channel).Cells(ListCol.Destination).Style.SelectionBackColor = SelectionBackColor

    End Sub

    ''' <summary>
    ''' Empties the result grid only; PingLog and PingSequence are not touched here.
    ''' </summary>
    Private Sub xLogInit()

        PingResultLog.Rows.Clear()

    End Sub

    Private Sub xGraphAddParam(ByVal DataCount As Integer)

    End Sub

    ''' <summary>
    ''' Shows result number DataCount, counted from 1, in grid row DataCount - 1. PingSequence(0,
    ''' DataCount) gives the channel and PingSequence(1, DataCount) the slot in that channel's
    ''' PingLog, so results from all channels appear in one numbered sequence.
    ''' </summary>
    Private Sub xLogAddParam(ByVal DataCount As Integer)

        Dim I As System.Net.NetworkInformation.IPStatus
        Dim J As String
        Dim K As Integer
        Dim L, M As Long
        Dim Ch As Integer
        Dim BackColor, SelectionBackColor As Color
        Dim N As Integer

        ' Rows are added under SyncLockObj1, which xLogAddString shares, and all missing rows up
        ' to DataCount are added at once, so a number that arrives ahead of others still gets its
        ' row.
        SyncLock (SyncLockObj1)
            If PingResultLog.Rows.Count < DataCount Then
                ' The view follows new rows only when its last row was already visible; if the
                ' user has scrolled up, rows are added without moving the view.
                If PingResultLog.FirstDisplayedScrollingRowIndex + PingResultLog.DisplayedRowCount(True) >= PingResultLog.Rows.Count Then
                    PingResultLog.Rows.Add(DataCount - PingResultLog.Rows.Count)
                    PingResultLog.FirstDisplayedScrollingRowIndex = PingResultLog.Rows.Count - PingResultLog.DisplayedRowCount(False)
                Else
                    PingResultLog.Rows.Add(DataCount - PingResultLog.Rows.Count)
                End If
            End If
        End SyncLock

        Ch = PingSequence(0, DataCount)
        N = PingSequence(1, DataCount)

        PingResultLog.Rows.Item(DataCount - 1).Cells(LogCol.Ch).Value = Format(Ch, "00")
        PingResultLog.Rows.Item(DataCount - 1).Cells(LogCol.Number).Value = Format(PingLog(Ch, N).Number, "000000000")

        Select Case PingLog(Ch, N).OkNG
            Case 1
                J = "Ok"
                BackColor = Color.Lime
                SelectionBackColor = Color.Green
            Case 2
                J = "Slow"
                BackColor = Color.Yellow
                SelectionBackColor = Color.Olive
            Case 3
                J = "NG"
                BackColor = Color.Red
                SelectionBackColor = Color.Maroon
            Case 4
                J = "Err"
                BackColor = Color.Magenta
                SelectionBackColor = Color.Purple
            Case Else
                J = "Fail"
                BackColor = Color.Magenta
                SelectionBackColor = Color.Purple
        End Select
        PingResultLog.Rows.Item(DataCount - 1).Cells(LogCol.Result).Value = J
        PingResultLog.Rows.Item(DataCount - 1).Cells(LogCol.Result).Style.BackColor = BackColor
        PingResultLog.Rows.Item(DataCount - 1).Cells(LogCol.Result).Style.SelectionBackColor = SelectionBackColor

        PingResultLog.Rows.Item(DataCount - 1).Cells(LogCol.PingSendClock).Value = xTimeStamp(PingLog(Ch, N).PingClock)

        PingResultLog.Rows.Item(DataCount - 1).Cells(LogCol.DestinationName).Value = PingLog(Ch, N).DestinationName
        PingResultLog.Rows.Item(DataCount - 1).Cells(LogCol.DestinationIP).Value = PingLog(Ch, N).DestinationIP.ToString
        I = PingLog(Ch, N).Status
        PingResultLog.Rows.Item(DataCount - 1).Cells(LogCol.Status).Value = I.ToString
        ' A ReplyIP of Nothing throws on ToString and is shown as "-".
        Try
            J = PingLog(Ch, N).ReplyIP.ToString
        Catch ex As Exception
            J = "-"
        End Try
        PingResultLog.Rows.Item(DataCount - 1).Cells(LogCol.ReplyIP).Value = J
        L = PingLog(Ch, N).RoundtripTime
        ' For this and the following numeric fields, any negative value is shown as "-".
        If L >= 0 Then
            J = Trim(L.ToString)
        Else
            J = "-"
        End If
        PingResultLog.Rows.Item(DataCount - 1).Cells(LogCol.RoundTrip).Value = J
        K = PingLog(Ch, N).Size
        If K >= 0 Then
            J = Trim(K.ToString)
        Else
            J = "-"
        End If
        PingResultLog.Rows.Item(DataCount - 1).Cells(LogCol.ReplySize).Value = J
        K = PingLog(Ch, N).TTL
        If K >= 0 Then
            J = Trim(K.ToString)
        Else
            J = "-"
        End If
        PingResultLog.Rows.Item(DataCount - 1).Cells(LogCol.ReplyTTL).Value = J
        M = PingLog(Ch, N).PingDelay
        If M >= 0 Then
            ' The delay is shown with three decimals: Format pads it to at least four digits and a
            ' point goes before the last three, so 1234 gives "1.234" and 5 gives "0.005".
            J = Format(M, "0000")
            J = J.Insert(Len(J) - 3, ".")
        Else
            J = "-"
        End If
        PingResultLog.Rows.Item(DataCount - 1).Cells(LogCol.ReplyDelay).Value = J
        PingResultLog.Rows.Item(DataCount - 1).Cells(LogCol.Comment).Value = PingLog(Ch, N).Comment

    End Sub


    ''' <summary>
    ''' Grows the result grid to DataCount rows under the same lock as xLogAddParam, without moving
    ''' the view.
    ''' </summary>
    Private Sub xLogAddString(ByVal DataCount As Integer, ByVal LogStrings As String)

        SyncLock (SyncLockObj1)
            If PingResultLog.Rows.Count < DataCount Then
                PingResultLog.Rows.Add(DataCount - PingResultLog.Rows.Count)
            End If
        End SyncLock

    End Sub

    ''' <summary>
    ''' Sets CodePage, which every parameter, log and payload encoding here uses, so it must run
    ''' before them. Both folders get a trailing backslash so that file names can be appended
    ''' directly.
    ''' </summary>
    Private Sub xFileInit()

        CodePage = "Shift_JIS"

        AppPath = Application.StartupPath & ""
        If Strings.Right(AppPath, 1) <> "\" Then
            AppPath = AppPath & "\"
        End If

        ' Personal is the user's documents folder.
        LogPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal) & ""
        If Strings.Right(LogPath, 1) <> "\" Then
            LogPath = LogPath & "\"
        End If

    End Sub


    ''' <summary>
    ''' A file is accepted only if its header has exactly FileCol.Comment + 1 fields, starts with
    ''' EllaTia and names each column as the grid header does, as xListWrite writes it; otherwise 0
    ''' is returned and the grid is left as it was.
    ''' </summary>
    Private Function xListRead(ByVal FileName As String) As Integer
        '==============================================================================
        '   機能：Pingパラメータを読み込む
        '   入力：FileName  Pingパラメータファイル名
        '   出力：
        '       0～  ：パラメータ数
        '       0未満：エラーコード
        '==============================================================================

        Dim Checked As CheckState
        Dim J As String
        Dim L As Integer
        Dim I, K As Integer
        Dim DataCount As Integer
        Dim Linedata() As String
        Dim DataFields() As String
        Dim Number As Integer

        DataCount = 0
        If File.Exists(FileName) = False Then
            Return -1
        End If

        'ファイルデータ全体をstring型配列に取り込む
        ' Read in the CodePage encoding that xListWrite writes; Encoding.Default is not Shift_JIS
        ' everywhere (under Mono it is UTF-8).
        Try
            Linedata = System.IO.File.ReadAllLines(FileName, System.Text.Encoding.GetEncoding(CodePage))
        Catch ex As Exception
            Return -2
        End Try

        '１行目の見出しを解読
        ' An empty file has no header line, and is refused like a wrong header.
        If Linedata.Length = 0 Then Return 0
        DataFields = Split(Linedata(0), ",")

        'フィールド数を確認
        If UBound(DataFields) <> FileCol.Comment Then
            Return 0
        End If

        'フィールドの順序と名称を確認
        If DataFields(FileCol.Ch) <> "EllaTia" Then
            Return 0
        End If
        For I = FileCol.Ping To FileCol.Comment
            If DataFields(I) <> PingParamList.Columns(ColumnOffset(I)).HeaderText Then
                Return 0
            End If
        Next I

        For I = 1 To UBound(Linedata)
            ' The split stops at 10 fields, so the last one keeps any commas in the comment. Val
            ' of "Default" is 0, and any other number outside 1 to MaxCh is ignored; a repeated
            ' channel counts twice and its later line wins.
            DataFields = Split(Linedata(I), ",", 10)
            Number = Val(DataFields(FileCol.Ch))

            If DataFields(FileCol.Ch) = "Default" Then
                ' The grid is reset only when Default is the first data line and more lines
                ' follow; otherwise channel rows the file does not name keep their current values.
                If I = 1 And UBound(Linedata) > 1 Then
                    xListInit()
                End If

                'B列は空白
                For K = FileCol.Interval To FileCol.TTL
                    ' Default numbers pass through Val and Str, so blank or non-numeric text
                    ' becomes "0".
                    L = Val(DataFields(K))
                    PingParamList.Rows(0).Cells(ColumnOffset(K)).Value = Trim(Str(L))
                Next K
                K = FileCol.DF
                J = LCase(DataFields(K))
                If J = "y" Then
                    Checked = CheckState.Checked
                Else
                    Checked = CheckState.Unchecked
                End If
                PingParamList.Rows(0).Cells(ColumnOffset(K)).Value = Checked
                K = FileCol.Slow
                ' The "-" that xListInit puts in row 0's Slow is saved as "-" and reads back here
                ' as "0".
                L = Val(DataFields(K))
                PingParamList.Rows(0).Cells(ColumnOffset(K)).Value = Trim(Str(L))
                K = FileCol.Comment
                J = DataFields(K)
                PingParamList.Rows(0).Cells(ColumnOffset(K)).Value = J

            ElseIf 1 <= Number And Number <= MaxCh Then
                'パラメータの登録があった
                DataCount = DataCount + 1
                'B列
                K = FileCol.Ping
                ' Only y or Y checks the box; any other text leaves the channel unchecked.
                J = LCase(DataFields(K))
                If J = "y" Then
                    Checked = CheckState.Checked
                Else
                    Checked = CheckState.Unchecked
                End If
                PingParamList.Rows(Number).Cells(ColumnOffset(K)).Value = Checked
                'C列
                K = FileCol.Destination
                J = DataFields(K)
                PingParamList.Rows(Number).Cells(ColumnOffset(K)).Value = J
                For K = FileCol.Interval To FileCol.TTL
                    L = Val(DataFields(K))
                    ' Zero, negative or non-numeric values leave the cell blank, so xParamSet
                    ' takes row 0's value.
                    If L > 0 Then
                        'Defaultと違う場合は上書きする
                        PingParamList.Rows(Number).Cells(ColumnOffset(K)).Value = Trim(Str(L))
                    Else
                        PingParamList.Rows(Number).Cells(ColumnOffset(K)).Value = ""
                    End If
                Next K
                K = FileCol.DF
                J = LCase(DataFields(K))
                If J = "y" Then
                    Checked = CheckState.Checked
                ElseIf J = "n" Then
                    Checked = CheckState.Unchecked
                Else
                    ' Any DF text other than y or n leaves the cell Indeterminate, so xParamSet
                    ' uses row 0's flag.
                    Checked = CheckState.Indeterminate
                End If
                PingParamList.Rows(Number).Cells(ColumnOffset(K)).Value = Checked
                K = FileCol.Slow
                J = DataFields(K)
                ' A literal "-" in Slow is kept as text; xParamSet later reads it with Val as 0.
                If J <> "-" Then
                    L = Val(DataFields(K))
                    If L > 0 Then
                        'Defaultと違う場合は上書きする
                        PingParamList.Rows(Number).Cells(ColumnOffset(K)).Value = Trim(Str(L))
                    Else
                        PingParamList.Rows(Number).Cells(ColumnOffset(K)).Value = ""
                    End If
                Else
                    PingParamList.Rows(Number).Cells(ColumnOffset(K)).Value = J
                End If
                K = FileCol.Comment
                J = DataFields(K)
                PingParamList.Rows(Number).Cells(ColumnOffset(K)).Value = J
            End If

        Next

        Text = "EllaTia - [" & System.IO.Path.GetFileName(FileName) & "]"

        Return DataCount

    End Function

    ''' <summary>
    ''' Writes the header, the Default line and one line for each channel row that differs from
    ''' xListInit's blank row, in the layout xListRead checks. It returns -1 if the file can't be
    ''' opened and -2 if a write fails, in which case the file is closed after a partial write;
    ''' otherwise it returns the number of channel lines.
    ''' </summary>
    Private Function xListWrite(ByVal FileName As String) As Integer
        '==============================================================================
        '   機能：Pingパラメータを書き込む
        '   入力：FileName  Pingパラメータファイル名
        '   出力：
        '       0～  ：パラメータ数
        '       0未満：エラーコード
        '==============================================================================

        Dim I As Integer
        Dim J As String
        Dim K, N As Integer
        Dim DataCount As Integer
        Dim Sw As StreamWriter

        DataCount = 0

        Try
            Sw = New StreamWriter(FileName, False, System.Text.Encoding.GetEncoding(CodePage))
        Catch Ex As Exception
            Return -1
        End Try

        '1行目の見出しを作成
        Try
            Sw.Write("EllaTia")
            For I = FileCol.Ping To FileCol.Comment
                Sw.Write("," & PingParamList.Columns(ColumnOffset(I)).HeaderText)
            Next
            Sw.WriteLine("")
        Catch Ex As Exception
            Sw.Close()
            Return -2
        End Try

        Try
            ' Default's Ping and Destination fields stay empty, and xListRead skips them.
            Sw.Write("Default,,")
            For I = FileCol.Interval To FileCol.TTL
                Sw.Write("," & Trim(PingParamList.Rows(0).Cells(ColumnOffset(I)).Value.ToString))
            Next
            I = FileCol.DF
            ' Default DF is saved only as y or n, so any state other than Checked is written as n.
            If PingParamList.Rows(0).Cells(ColumnOffset(I)).Value.ToString = CheckState.Checked.ToString Then
                J = "y"
            Else
                J = "n"
            End If
            Sw.Write("," & J)
            I = FileCol.Slow
            Sw.Write("," & Trim(PingParamList.Rows(0).Cells(ColumnOffset(I)).Value.ToString))
            I = FileCol.Comment
            Sw.WriteLine("," & PingParamList.Rows(0).Cells(ColumnOffset(I)).Value.ToString)
        Catch ex As Exception
            Sw.Close()
            Return -2
        End Try

        Try
            For N = 1 To MaxCh
                ' K becomes N as soon as any cell differs from the blank channel row: Ping not
                ' Unchecked, text anywhere from Destination to TTL, DF not Indeterminate, or text
                ' in Slow or Comment.
                K = 0
                I = FileCol.Ping
                If PingParamList.Rows(N).Cells(ColumnOffset(I)).Value.ToString <> CheckState.Unchecked.ToString Then
                    K = N
                End If

                For I = FileCol.Destination To FileCol.TTL
                    If PingParamList.Rows(N).Cells(ColumnOffset(I)).Value.ToString & "" <> "" Then
                        K = N
                    End If
                Next

                I = FileCol.DF
                If PingParamList.Rows(N).Cells(ColumnOffset(I)).Value.ToString <> CheckState.Indeterminate.ToString Then
                    K = N
                End If

                For I = FileCol.Slow To FileCol.Comment
                    If PingParamList.Rows(N).Cells(ColumnOffset(I)).Value.ToString & "" <> "" Then
                        K = N
                    End If
                Next

                If K >= 1 Then
                    DataCount = DataCount + 1
                    Sw.Write(Trim(N.ToString))
                    I = FileCol.Ping
                    ' Ping is written y only when Checked, so an Indeterminate box causes the line
                    ' to be saved but is written as n.
                    If PingParamList.Rows(N).Cells(ColumnOffset(I)).Value.ToString = CheckState.Checked.ToString Then
                        J = "y"
                    Else
                        J = "n"
                    End If
                    Sw.Write("," & J)
                    For I = FileCol.Destination To FileCol.TTL
                        Sw.Write("," & Trim(PingParamList.Rows(N).Cells(ColumnOffset(I)).Value.ToString))
                    Next
                    I = FileCol.DF
                    If PingParamList.Rows(N).Cells(ColumnOffset(I)).Value.ToString = CheckState.Checked.ToString Then
                        J = "y"
                    ElseIf PingParamList.Rows(N).Cells(ColumnOffset(I)).Value.ToString = CheckState.Unchecked.ToString Then
                        J = "n"
                    Else
                        ' An Indeterminate DF is written empty, and xListRead turns that back into
                        ' Indeterminate.
                        J = ""
                    End If
                    Sw.Write("," & J)
                    I = FileCol.Slow
                    Sw.Write("," & Trim(PingParamList.Rows(N).Cells(ColumnOffset(I)).Value.ToString))
                    I = FileCol.Comment
                    ' Commas in the comment are written as they are; xListRead's 10-field limit
                    ' keeps them inside the comment.
                    Sw.WriteLine("," & Trim(PingParamList.Rows(N).Cells(ColumnOffset(I)).Value.ToString))
                End If
            Next
        Catch ex As Exception
            Sw.Close()
            Return -2
        End Try

        Sw.Close()
        Text = "EllaTia - [" & System.IO.Path.GetFileName(FileName) & "]"

        Return DataCount

    End Function

    ''' <summary>
    ''' Saves each record counted in PingSequence(1, 0) as one comma-separated line, using the same
    ''' texts and "-" rules as xLogAddParam; -1 and -2 mean open and write failures. With no records
    ''' the loop never runs, DataCount stays at 1, and 0 is returned.
    ''' </summary>
    Private Function xLogWrite(ByVal FileName As String) As Integer

        Dim I As System.Net.NetworkInformation.IPStatus
        Dim J As String
        Dim K As Integer
        Dim DataCount As Integer
        Dim L, M As Long
        Dim Ch, N As Integer
        Dim Sw As StreamWriter

        DataCount = 0

        Try
            ' The log is written in the CodePage encoding, like the parameter file.
            Sw = New StreamWriter(FileName, False, System.Text.Encoding.GetEncoding(CodePage))
        Catch ex As Exception
            Return -1
        End Try

        Try
            Sw.WriteLine("Ch,管理番号,結果,Ping発行時刻,宛先名,宛先ＩＰ,Status,返信ＩＰ,RoundTrip(mS),返信サイズ,返信TTL,遅延時間(mS),備考")
        Catch ex As Exception
            Sw.Close()
            Return -2
        End Try

        Try
            For DataCount = 1 To PingSequence(1, 0)
                Ch = PingSequence(0, DataCount)
                N = PingSequence(1, DataCount)
                Sw.Write(Format(Ch, "00") & ",")
                Sw.Write(Format(PingLog(Ch, N).Number, "000000000") & ",")
                Select Case PingLog(Ch, N).OkNG
                    Case 1
                        J = "Ok"
                    Case 2
                        J = "Slow"
                    Case 3
                        J = "NG"
                    Case 4
                        J = "Err"
                    Case Else
                        J = "Fail"
                End Select
                Sw.Write(J & ",")
                Sw.Write(xTimeStamp(PingLog(Ch, N).PingClock) & ",")
                Sw.Write(PingLog(Ch, N).DestinationName & ",")
                Sw.Write(PingLog(Ch, N).DestinationIP.ToString & ",")
                I = PingLog(Ch, N).Status
                Sw.Write(I.ToString & ",")
                Try
                    J = PingLog(Ch, N).ReplyIP.ToString
                Catch ex As Exception
                    J = "-"
                End Try
                Sw.Write(J & ",")
                L = PingLog(Ch, N).RoundtripTime
                If L >= 0 Then
                    J = Trim(L.ToString)
                Else
                    J = "-"
                End If
                Sw.Write(J & ",")
                K = PingLog(Ch, N).Size
                If K >= 0 Then
                    J = Trim(K.ToString)
                Else
                    J = "-"
                End If
                Sw.Write(J & ",")
                K = PingLog(Ch, N).TTL
                If K >= 0 Then
                    J = Trim(K.ToString)
                Else
                    J = "-"
                End If
                Sw.Write(J & ",")
                M = PingLog(Ch, N).PingDelay
                If M >= 0 Then
                    J = Format(M, "0000")
                    J = J.Insert(Len(J) - 3, ".")
                Else
                    J = "-"
                End If
                Sw.Write(J & ",")
                Sw.WriteLine(PingLog(Ch, N).Comment)
            Next DataCount
        Catch ex As Exception
            Sw.Close()
            Return -2
        End Try

        Sw.Close()

        ' The For loop leaves DataCount one past the last record written.
        Return DataCount - 1

    End Function


    ''' <summary>
    ''' Pairs a restarted stopwatch with the local time at that moment, held as days since the epoch
    ''' that ToOADate counts from. xTimeStamp() adds the two, so timestamps advance at stopwatch
    ''' precision and are not moved by later changes to the system clock. Restarting MClock also
    ''' resets the base of every PingClock value, so this belongs before xFirstClockSet.
    ''' </summary>
    Private Sub xClockInit()

        MClock.Reset()
        MClock.Start()
        SClock = TimeSpan.FromDays(Now.ToOADate)

    End Sub


    Private Function xTimeStamp() As TimeSpan

        Return MClock.Elapsed + SClock

    End Function

    ''' <summary>
    ''' Formats a TimeSpan from xTimeStamp() as a date and a time with four fractional digits.
    ''' DateSerial carries any day number past the end of December into later months and years, so
    ''' 30 December 1899 plus T.Days lands on the day ToOADate counted.
    ''' </summary>
    Private Function xTimeStamp(ByVal T As TimeSpan) As String

        Dim S As String

        Dim D As Date = DateSerial(1899, 12, T.Days + 30)
        ' Ticks are 100 ns, so T.Ticks Mod 10,000,000 is the part below one second and \ 1000
        ' leaves tenths of a millisecond: half a second is 5,000,000 ticks and gives ".5000".
        S = Format(D, "yyyy/MM/dd ") & Format(TimeSerial(T.Hours, T.Minutes, T.Seconds), "HH:mm:ss.") & Format((T.Ticks Mod 10000000) \ 1000, "0000")

        Return S

    End Function


    ''' <summary>
    ''' Sets each channel's first due time in PingClock from the Channel values that xParamSet
    ''' leaves, so it has to follow xParamSet; the argument separates a continuous run from a
    ''' one-off test.
    ''' </summary>
    Private Sub xFirstClockSet(ByVal Continuous As Boolean)

        Dim intch As Integer
        Dim FirstClock As TimeSpan

        ' A test sends once, so its channels are due from zero. A run counts its intervals from
        ' now, so that no burst of sends catches up with MClock. Channels not in use never fall due.
        If Continuous Then
            FirstClock = MClock.Elapsed
        Else
            FirstClock = TimeSpan.Zero
        End If
        For intch = 1 To MaxCh
            If PingParam(intch).Channel = intch Then
                PingClock(intch) = FirstClock
            Else
                PingClock(intch) = TimeSpan.MaxValue
            End If
        Next

    End Sub

    ''' <summary>
    ''' Starts the periodic timer that calls xPingInterval. An enabled Stop button marks a running
    ''' timer, so a second start returns without creating another one.
    ''' </summary>
    Private Sub xStartInterval()

        If cmdStop.Enabled = True Then
            Return
        End If

        ' The delegate is kept in the TimeProc field rather than a local, so the garbage collector
        ' does not reclaim it while the unmanaged timer still calls it.
        TimeProc = New TimeProcDelegate(AddressOf xPingInterval)
        ' This is a periodic event every 1 ms at 1 ms resolution.
        gIntTimerID = timeSetEvent(1, 1, TimeProc, 0, TIME_PERIODIC)

        cmdStop.Enabled = True

    End Sub

    ''' <summary>
    ''' Stops the timer that xStartInterval started, and does nothing when the Stop button shows
    ''' that none is running; the button is disabled before the timer is killed.
    ''' </summary>
    Private Sub xStopInterval()

        If cmdStop.Enabled = False Then
            Return
        End If

        cmdStop.Enabled = False

        Dim res As Integer = timeKillEvent(gIntTimerID)
        gIntTimerID = 0

    End Sub

#End Region

#End Region

End Class
