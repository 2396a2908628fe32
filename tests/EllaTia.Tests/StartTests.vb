Imports System.Net

Public Class StartTests

    <Fact>
    Public Sub StartShowsTheHomeListAndResolvesItsDestinations()
        Dim form As EllaTia = StartForm(Header &
            "Default,,,1000,64,1000,128,n,-," & vbCrLf &
            "1,y,localhost,500,,,,,,ループバック" & vbCrLf &
            "30,n,127.0.0.30,,,,,,," & vbCrLf)
        Try
            ' The title names the list file that was loaded.
            Assert.Equal("EllaTia - [EllaTia.lst]", form.Text)
            ' Row 0 plus channels 1 to 30 gives 31 rows, even though the list names only channels
            ' 1 and 30.
            Assert.Equal(31, Grid(form).Rows.Count)
            ' The don't-fragment value "n" shows as the CheckState name Unchecked.
            Assert.Equal({"1000", "64", "1000", "128", CheckState.Unchecked.ToString}, {Cell(form, 0, 3), Cell(form, 0, 4), Cell(form, 0, 5), Cell(form, 0, 6), Cell(form, 0, 7)})
            Assert.Equal({"localhost", "500", "ループバック"}, {Cell(form, 1, 1), Cell(form, 1, 3), Cell(form, 1, 9)})
            Assert.Equal(CheckState.Checked.ToString, Cell(form, 1, 0))
            ' Channel 2 is not in the list, so its row stays blank.
            Assert.Equal("", Cell(form, 2, 1))

            ' Timer1's tick: this host in row 0, then the listed names resolved.
            Assert.Equal(Dns.GetHostName(), Cell(form, 0, 1))
            ' Row 0 shows this host's name and its first address.
            Assert.Equal(Dns.GetHostAddresses("")(0).ToString(), Cell(form, 0, 2))
            Assert.True(WaitFor(Function() Cell(form, 1, 2) = "127.0.0.1" AndAlso Cell(form, 30, 2) = "127.0.0.30"))
        Finally
            CloseForm(form)
        End Try
    End Sub

End Class
