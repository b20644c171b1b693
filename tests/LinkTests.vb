''' <summary>
''' Runs Form1 against an emulator process that shows a game window and keeps the game's memory
''' fields. Send sets those fields, and Printed waits for the notch lines that the emulator echoes
''' back. Lever reports set through the session decide those notches. The form's labels show the
''' fields it reads, and Choose picks the game, locking the typed address first when one is given.
''' </summary>
Public Class LinkTests
    <Fact>
    Public Sub DpexShowsTheGameAndWritesTheNotches()
        Using emulator As New Emulator("Qt651QWindowIcon"), session As New Session("38 24 00 00 00 00")
            For Each field In {"l1 120", "l2 120", "l3 85", "l4 1", "l5 5", "l6 2"}
                emulator.Send(field.Split(" "c)(0), field.Split(" "c)(1))
            Next
            Dim form = session.Form
            session.Choose("DPEX", emulator.Address)
            Assert.True(Session.WaitFor(Function() form.Label13.Text = "5"))
            Assert.Equal("DPEX:contact", form.Label2.Text)
            ' Label12 takes l6 and Label13 takes l5. Label105 takes l1 because l1 and l2 are equal
            ' here.
            Assert.Equal({"120", "120", "85", "1", "2", "5", "120"},
                         {form.Label8.Text, form.Label9.Text, form.Label10.Text, form.Label11.Text, form.Label12.Text, form.Label13.Text, form.Label105.Text})
            Assert.Equal(Color.YellowGreen, form.Label28.ForeColor)
            Assert.True(emulator.Printed("brake 1"))
            Assert.True(emulator.Printed("power 1"))
            ' Label14 and Label16 agree with the brake and power notches that were just printed.
            Assert.Equal({"1", "1"}, {form.Label14.Text, form.Label16.Text})

            ' l1 and l2 differ: Label105 alternates between l1 and 65535.
            emulator.Send("l2", 110)
            Assert.True(Session.WaitFor(Function() form.Label105.Text = "65535"))
            ' Both values must show in turn, so one sighting of 65535 is not enough.
            Assert.True(Session.WaitFor(Function() form.Label105.Text = "120"))

            ' A game byte of 128 or more with the lamp lit goes out as 128.
            emulator.Send("l5", 200)
            ' 200 is clamped to 128, which is 80 in hex, in the third data byte.
            Assert.True(Session.WaitFor(Function() session.Received().Any(Function(line) line.Contains("data=00 00 80 "))))

            ' The address as addr.ini holds it, with a line break after it.
            Session.Click(form.RadioButton1)
            ' Clicking RadioButton1 above unlocks the address. This Choose retypes it and locks it
            ' again, so the line break must be dropped for reading to go on, as shown by l5
            ' reaching Label13.
            session.Choose("DPEX", emulator.Address & vbCrLf)
            emulator.Send("l5", 7)
            Assert.True(Session.WaitFor(Function() form.Label13.Text = "7"))

            emulator.Send("l4", 0)
            ' With l4 at 0 the lamp label goes back to black.
            Assert.True(Session.WaitFor(Function() form.Label28.ForeColor = Color.Black))
        End Using
    End Sub

    <Fact>
    Public Sub DpexCapsTheTopPowerNotchesByTheVehicle()
        Using emulator As New Emulator("Qt651QWindowIcon"), session As New Session("1C FB 00 00 00 00")
            session.Choose("DPEX", emulator.Address)
            Assert.True(emulator.Printed("brake 0"))
            For Each vehicle In {0, 1, 2, 3}
                emulator.Send("l6", vehicle)
                ' Vehicles 0 to 3 expect 10, 11, 12 and 13, so the cap is 10 plus l6, never above
                ' 13.
                Assert.True(emulator.Printed("power " & Math.Min(10 + vehicle, 13)))
            Next
            session.Levers = "1C E9 00 00 00 00"
            ' l6 is still 3, so the cap is 13. The notches 12 and 11 below it pass through
            ' unchanged.
            Assert.True(emulator.Printed("power 12"))
            session.Levers = "1C D7 00 00 00 00"
            Assert.True(emulator.Printed("power 11"))
        End Using
    End Sub

    <Fact>
    Public Sub TwrfShowsTheGameAndWritesOneNotchByte()
        Using emulator As New Emulator("Qt5152QWindowIcon"), session As New Session("1C 5A 00 00 00 00")
            emulator.Send("speed", 50.5)
            emulator.Send("signal", 1)
            emulator.Send("connect", 55)
            Dim form = session.Form
            session.Choose("TWRF(A)")
            ' Label13 is speed less (the previous Label105 less 10), within 0..10.
            Assert.True(Session.WaitFor(Function() form.Label13.Text = "5"))
            ' The expected Label31 carries the same digits as the emulator's window class.
            Assert.Equal({"TWRF:contact", "QtVer  5152", "50.5", "1", "55"},
                         {form.Label2.Text, form.Label31.Text, form.Label10.Text, form.Label11.Text, form.Label105.Text})
            Assert.Equal(Color.YellowGreen, form.Label28.ForeColor)
            Assert.True(emulator.Printed("notchA 12"))

            emulator.Send("connect", 30)
            ' 50.5 less 20 is 30.5, held at 10.
            Assert.True(Session.WaitFor(Function() form.Label13.Text = "10"))
            emulator.Send("connect", 100)
            ' 50.5 less 90 is below zero, held at 0.
            Assert.True(Session.WaitFor(Function() form.Label13.Text = "0"))

            emulator.Send("speed", 300.25)
            Assert.True(Session.WaitFor(Function() form.Label10.Text = "300.25"))
            emulator.Send("speed", 0.5)
            ' Speed 0.5 shows as 0, while 300.25 shows in full.
            Assert.True(Session.WaitFor(Function() form.Label10.Text = "0"))

            emulator.Send("signal", 0)
            Assert.True(Session.WaitFor(Function() form.Label28.ForeColor = Color.Black))

            ' With a brake notch the power counts as 0: 8 - 1 + 0.
            session.Levers = "38 5A 00 00 00 00"
            Assert.True(emulator.Printed("notchA 7"))
            Assert.Equal("0", form.Label16.Text)
            session.Choose("TWRF(J)")
            ' Switching to TWRF(J) writes the same notch, 7, to notchJ instead of notchA.
            Assert.True(emulator.Printed("notchJ 7"))
        End Using
    End Sub

    <Fact>
    Public Sub WithoutAGameWindowTheStatusesSaySo()
        Using session As New Session()
            Dim form = session.Form
            ' With no game window, the status names the mode followed by empty or 404, and Label31
            ' shows dashes for the version.
            Assert.True(Session.WaitFor(Function() form.Label2.Text = "CTRL:empty"))
            session.Choose("DPEX")
            Assert.True(Session.WaitFor(Function() form.Label2.Text = "DPEX:404"))
            session.Choose("TWRF(J)")
            Assert.True(Session.WaitFor(Function() form.Label2.Text = "TWRF:404"))
            Assert.Equal("QtVer  ---", form.Label31.Text)
        End Using
    End Sub
End Class
