''' <summary>
''' Checks how Form1 starts up: reading a saved address from addr.ini, setting the window title,
''' starting the timer, and how the address button cleans up the typed address and locks or unlocks
''' it.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub StartPrefillsTheBrakeAddressFromAddrIni()
        Dim addrIni = Path.Combine(Application.StartupPath, "addr.ini")
        ' addr.ini must sit beside the program for Form1 to prefill TextBox1.
        File.WriteAllText(addrIni, "7FF6A1B2C3")
        Try
            Using session As New Session()
                Assert.Equal("7FF6A1B2C3", session.Form.TextBox1.Text)
                Assert.Equal("とれいるか", session.Form.Text)
                ' Label1005 passing 20 shows that Timer1 is running.
                Assert.True(Session.WaitFor(Function() CInt(session.Form.Label1005.Text) > 20))
            End Using
        Finally
            ' Deleting the file keeps later sessions starting with an empty address.
            File.Delete(addrIni)
        End Try
    End Sub

    <Fact>
    Public Sub AddressLockStripsAndTogglesWhenMoreThanFourCharactersRemain()
        Using session As New Session()
            Dim form = session.Form
            form.TextBox1.Text = "'7f 6aGgHzZ 1b'"
            Session.Click(form.RadioButton1)
            ' Quotes, spaces and the letters G, g, H, z and Z are removed, leaving six hex
            ' characters. That is more than four, so the address locks.
            Assert.Equal("7f6a1b", form.TextBox1.Text)
            AssertLocked(form, True)

            Session.Click(form.RadioButton1)
            AssertLocked(form, False)

            form.TextBox1.Text = "a b'c xyz"
            Session.Click(form.RadioButton1)
            ' Stripping leaves three characters, so the address stays unlocked.
            Assert.Equal("abc", form.TextBox1.Text)
            AssertLocked(form, False)
        End Using
    End Sub

    Private Shared Sub AssertLocked(form As WindowsApp1.Form1, locked As Boolean)
        Assert.Equal(If(locked, "運転中", "運転開始"), form.RadioButton1.Text)
        Assert.Equal(Not locked, form.TextBox1.Enabled)
        Assert.Equal(locked, form.RadioButton1.Checked)
    End Sub
End Class
