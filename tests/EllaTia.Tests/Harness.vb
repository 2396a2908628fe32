Imports System.Reflection

''' <summary>
''' Shows EllaTia as the program does, reaches its controls and fields by name, and waits for its
''' background work while the form's messages are pumped.
''' </summary>
Friend Module Harness

    Friend Const Header As String = "EllaTia,Ping,Destination,Interval,Size,TimeOut,TTL,DF,Slow,Comment" & vbCrLf
    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic

    ''' <summary>The home folder, where the test settings point HOME.</summary>
    Friend ReadOnly Home As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal)

    ''' <summary>
    ''' Writes EllaTia.lst in the home folder (Nothing removes it), shows the form and waits for
    ''' Timer1's first tick.
    ''' </summary>
    Friend Function StartForm(ByVal list As String) As EllaTia
        Directory.CreateDirectory(Home)
        WriteList(Path.Combine(Home, "EllaTia.lst"), list)
        Dim form As New EllaTia()
        form.Show()
        Assert.True(WaitFor(Function() Cell(form, 0, 2) <> "0.0.0.0"))
        Return form
    End Function

    ''' <summary>Stops the echoes, if any, and closes the form.</summary>
    Friend Sub CloseForm(ByVal form As EllaTia)
        If Member(form, "cmdStop").Enabled Then Click(form, "cmdStop")
        Pump(200)
        form.Close()
    End Sub

    Friend Sub WriteList(ByVal fileName As String, ByVal list As String)
        If list Is Nothing Then
            File.Delete(fileName)
        Else
            File.WriteAllText(fileName, list, Text.Encoding.GetEncoding("Shift_JIS"))
        End If
    End Sub

    Friend Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal milliseconds As Integer = 5000) As Boolean
        Dim clock As Stopwatch = Stopwatch.StartNew()
        Do
            Application.DoEvents()
            If condition() Then Return True
            Threading.Thread.Sleep(5)
        Loop While clock.ElapsedMilliseconds < milliseconds
        Return condition()
    End Function

    ''' <summary>Lets the form run for a while.</summary>
    Friend Sub Pump(ByVal milliseconds As Integer)
        WaitFor(Function() False, milliseconds)
    End Sub

    Friend Function Member(ByVal form As EllaTia, ByVal name As String) As Object
        Dim prop As PropertyInfo = GetType(EllaTia).GetProperty(name, Flags)
        If prop IsNot Nothing Then Return prop.GetValue(form)
        Return GetType(EllaTia).GetField(name, Flags).GetValue(form)
    End Function

    Friend Sub SetMember(ByVal form As EllaTia, ByVal name As String, ByVal value As Object)
        GetType(EllaTia).GetField(name, Flags).SetValue(form, value)
    End Sub

    Friend Function Grid(ByVal form As EllaTia, Optional ByVal name As String = "PingParamList") As DataGridView
        Return CType(Member(form, name), DataGridView)
    End Function

    Friend Function Cell(ByVal form As EllaTia, ByVal row As Integer, ByVal column As Integer) As String
        Return Grid(form).Rows(row).Cells(column).Value.ToString()
    End Function

    Friend Sub SetCell(ByVal form As EllaTia, ByVal row As Integer, ByVal column As Integer, ByVal value As Object)
        Grid(form).Rows(row).Cells(column).Value = value
    End Sub

    ''' <summary>Clicks a button or a menu item.</summary>
    Friend Sub Click(ByVal form As EllaTia, ByVal name As String)
        Member(form, name).PerformClick()
    End Sub

    ''' <summary>Presses a key in the destination list at the given cell.</summary>
    Friend Sub PressKey(ByVal form As EllaTia, ByVal row As Integer, ByVal column As Integer, ByVal key As Keys)
        Grid(form).CurrentCell = Grid(form).Rows(row).Cells(column)
        GetType(Control).GetMethod("OnKeyDown", Flags).Invoke(Grid(form), New Object() {New KeyEventArgs(key)})
    End Sub

    ''' <summary>
    ''' Clicks a menu item, then types the file into its file dialog's name box and answers OK.
    ''' </summary>
    Friend Sub ClickThroughDialog(ByVal form As EllaTia, ByVal menuItem As String, ByVal fileName As String)
        Dim answer As New Timer With {.Interval = 50}
        AddHandler answer.Tick,
            Sub()
                For Each shown As Form In Application.OpenForms
                    If shown IsNot form AndAlso shown.AcceptButton IsNot Nothing Then
                        answer.Stop()
                        For Each box As Control In shown.Controls
                            If TypeOf box Is ComboBox AndAlso CType(box, ComboBox).DropDownStyle = ComboBoxStyle.DropDown Then box.Text = fileName
                        Next
                        shown.AcceptButton.PerformClick()
                        Exit For
                    End If
                Next
            End Sub
        answer.Start()
        Click(form, menuItem)
        answer.Dispose()
    End Sub

    Friend Function TempFile(ByVal name As String) As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "EllaTia.Tests." & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Return Path.Combine(folder, name)
    End Function

End Module
