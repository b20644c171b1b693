Public Class ControllerTests
    Private Const Display = "product=5 type=40 request=09 value=0301 index=0000 data="
    Private Const Off = "product=4 type=41 request=09 value=0201 index=0000 data="

    ''' <summary>The off commands to product 4, then the blank display to product 5.</summary>
    Private Shared Sub AssertReset(received As String())
        ' Starts at the first off command with 03 00, so anything logged earlier is ignored. The
        ' four lines from there must match exactly and in order.
        Dim reset = Array.IndexOf(received, Off & "03 00")
        Assert.True(reset >= 0)
        Assert.Equal({Off & "03 00", Off & "01 00", Off & "02 00", Display & "00 00 00 00 FF FF FF FF"},
                     received.Skip(reset).Take(4).ToArray())
    End Sub

    <Fact>
    Public Sub ExchangeSendsTheDisplayAndReadsTheLevers()
        Using session As New Session("38 24 00 00 00 00")
            Dim form = session.Form
            form.Label10.Text = "85"
            form.Label13.Text = "5"
            form.Label105.Text = "123"
            form.Label28.ForeColor = Color.YellowGreen
            ' Lamp +128 with Label13, the speed bar (85 / 15 rounded up), then BCD low and high bytes.
            Assert.True(Session.WaitFor(Function() session.Received().Contains(Display & "00 00 85 06 85 00 23 01")))
            ' The lever report given to the session comes back in Label89 with its spaces removed.
            Assert.True(Session.WaitFor(Function() form.Label89.Text = "382400000000"))
            Assert.Equal("TypeS:contact", form.Label90.Text)

            form.Label10.Text = "1000"
            form.Label105.Text = "1234"
            form.Label28.ForeColor = Color.Black
            ' With Label10 at 1000, Label105 at 1234 and the lamp dark, the expected display has a
            ' 00 speed bar and FF in all four digit bytes. Label13 still goes out as 05.
            Assert.True(Session.WaitFor(Function() session.Received().Contains(Display & "00 00 05 00 FF FF FF FF")))

            ' A read that times out keeps the last report.
            session.Levers = Nothing
            Dim cycles = CInt(form.Label1005.Text)
            ' Twenty more cycles leave time for several timed-out reads.
            Assert.True(Session.WaitFor(Function() CInt(form.Label1005.Text) > cycles + 20))
            Assert.Equal("382400000000", form.Label89.Text)
            Assert.True(CInt(form.Label1006.Text) > 0)
            ' Timeouts must not cause a reset, so no off command may appear.
            Assert.DoesNotContain(session.Received(), Function(line) line.StartsWith(Off))
        End Using
    End Sub

    <Fact>
    Public Sub AnErrorInTheExchangeResetsTheController()
        Using session As New Session()
            ' A Label105 that is not a number makes the exchange fail.
            session.Form.Label105.Text = "-"
            Assert.True(Session.WaitFor(Function() session.Received().Contains(Display & "00 00 00 00 FF FF FF FF")))
            AssertReset(session.Received())
        End Using
    End Sub

    <Fact>
    Public Sub ClosingTheProgramResetsTheController()
        Dim session As New Session()
        Dim form = session.Form
        form.Hide()
        ' Goes through Invoke so that Timer1 stops and Close runs on the form's own thread.
        Dim closer As New Thread(Sub()
                                     Thread.Sleep(1000)
                                     form.Invoke(Sub()
                                                     form.Timer1.Stop()
                                                     form.Close()
                                                 End Sub)
                                 End Sub)
        closer.Start()
        ' The form's message loop runs until that close. The reset must already be logged when Run
        ' returns.
        Application.Run(form)
        AssertReset(session.Received())
        ' A worker that was still under way when the window closed ends quietly.
        form.ThreadMethod()
    End Sub
End Class
