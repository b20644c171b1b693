' Bridges a USB controller and the memory of another running process, driven by Timer1. Each tick
' starts ThreadMethod on a worker thread, and then, on the UI thread, finds the target window
' chosen in ComboBox1, reads bytes from that process into labels, decodes the controller report
' held in Label89 into notch numbers and writes those back into the process. The worker opens the
' device with vendor 2788 and product 5 and sends it an 8-byte report built from Label10, Label13,
' Label28 and Label105. It then reads up to six bytes back and stores them as hex in Label89. The
' labels are the only state the two sides share, and the tick does not wait for its worker, so
' each tick decodes the report stored by an earlier worker. On application exit, and in three of
' ThreadMethod's exception handlers, the controller is sent the same reset packets.
Imports System.Threading
Imports System.Media
Imports System.IO
Imports System.Text
Imports LibUsbDotNet
Imports LibUsbDotNet.Main
Public Class Form1
    ''' <summary>
    ''' Access-right flags that are combined with Or for OpenProcess. Both branches of the tick
    ''' handler ask for all three, because each one reads bytes from the target and writes notch
    ''' values into it.
    ''' </summary>
    Const PROCESS_VM_OPERATION As Integer = &H8
    Const PROCESS_VM_READ As Integer = &H10
    Const PROCESS_VM_WRITE As Integer = &H20
    ''' <summary>
    ''' Looks up a top-level window by class name alone, because the callers pass vbNullString as
    ''' the title. It returns IntPtr.Zero when no window of that class exists, and that is the "404"
    ''' case in the tick handler.
    ''' </summary>
    Public Declare Auto Function FindWindow Lib "user32.dll" (<MarshalAs(UnmanagedType.LPTStr)> ByVal lpClassName As String, <MarshalAs(UnmanagedType.LPTStr)> ByVal lpWindowName As String) As IntPtr
    ''' <summary>
    ''' Fills lpdwProcessId ByRef with the id of the process that owns the window. The caller's
    ''' target stays 0 when this fails, and the tick handler checks for 0 before it opens the
    ''' process.
    ''' </summary>
    Private Declare Function GetWindowThreadProcessId Lib "user32.dll" (ByVal hwnd As IntPtr, ByRef lpdwProcessId As Integer) As Integer
    Private Declare Function OpenProcess Lib "kernel32.dll" (ByVal dwDesiredAccess As Integer, ByVal bInheritHandle As Boolean, ByVal dwProcessId As Integer) As IntPtr
    ''' <summary>
    ''' The base address is a 64-bit Long, so the UInt64 addresses built in the tick handler are
    ''' widened to fit it. Every caller ignores the return value, so a failed read goes unnoticed
    ''' and the freshly allocated buffer is used as is.
    ''' </summary>
    Private Declare Function ReadProcessMemory Lib "kernel32.dll" (ByVal hProcess As IntPtr, ByVal lpBaseAddress As Long, ByVal lpBuffer As Byte(), ByVal nSize As Integer, ByVal lpNumberOfBytesRead As IntPtr) As Integer
    Private Declare Function WriteProcessMemory Lib "kernel32" (ByVal lngProcessH As Long, ByVal lpBaseAddress As Long, ByVal lpBuffer As Integer, ByVal nSize As Long, ByVal lpNumberOfBytesWritten As IntPtr) As Long
    ''' <summary>
    ''' The buffer is passed ByRef As Integer, so the call copies the first nSize bytes of that
    ''' Integer. With nSize = 1 on little-endian Windows, this is the low byte: masconcontrol = 13
    ''' writes the single byte 13.
    ''' </summary>
    Private Declare Function WriteProcessMemory1 Lib "kernel32" Alias "WriteProcessMemory" (ByVal hProcess As Integer, ByVal lpBaseAddress As Long, ByRef lpBuffer As Integer, ByVal nSize As Integer, ByRef lpNumberOfBytesWritten As Integer) As Integer
    Private Declare Function WriteProcessMemory2 Lib "kernel32" Alias "WriteProcessMemory" (ByVal hProcess As Integer, ByVal lpBaseAddress As Long, ByRef lpBuffer As Single, ByVal nSize As Integer, ByRef lpNumberOfBytesWritten As Integer) As Single
    Private Declare Function WriteProcessMemory3 Lib "kernel32" Alias "WriteProcessMemory" (ByVal hProcess As Integer, ByVal lpBaseAddress As Long, ByRef lpBuffer As Long, ByVal nSize As Integer, ByRef lpNumberOfBytesWritten As Integer) As Long

    ''' <summary>
    ''' Set to "1" by ThreadMethod when it starts an exchange and to "0" when it reaches the end of
    ''' its Try block.
    ''' </summary>
    Dim exchangestate
    ''' <summary>
    ''' The frame counter in ThreadMethod uses these two fields. timememory holds the "ss" second
    ''' text last seen, and framememory holds Label1005's count at that moment.
    ''' </summary>
    Dim timememory
    Dim framememory
    ''' <summary>
    ''' Counts every time ThreadMethod has to clamp a value before sending it to the controller,
    ''' across all calls.
    ''' </summary>
    Dim overflowcount As Integer
    Dim shakelimitLeft As Integer
    Dim shakelimitRight As Integer
    ''' <summary>
    ''' The last power and brake notches decoded in the DPEX branch. They are fields, so they keep
    ''' their values across ticks. A report code that matches no table entry, and is not FF, leaves
    ''' the previous notch in place, and that notch is written again.
    ''' </summary>
    Dim masconcontrol As Integer
    Dim brakecontrol As Integer
    ''' <summary>
    ''' Runs on the UI thread. It first starts this tick's worker and then services the target
    ''' chosen in ComboBox1. The DPEX branch reads and writes at addresses derived from TextBox1.
    ''' The TWRF branches use fixed addresses and write one combined notch byte. Any other choice
    ''' only reports "CTRL:empty".
    ''' </summary>
    Public Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick

        ' Every tick starts a fresh thread and never joins it. A worker that finds ThreadMethod's
        ' Static busy flag set skips the USB exchange and only updates the frame counter.
        Dim T As New Thread(AddressOf ThreadMethod)
        T.Start() ''Thread関数の開始
        If ComboBox1.Text = "DPEX" Then
            ' A window of this class marks the DPEX target. When none is found, the branch only
            ' sets Label2 to "DPEX:404", and nothing is read or written.
            Dim hWnd As IntPtr = FindWindow("Qt651QWindowIcon", vbNullString)
            If hWnd <> IntPtr.Zero Then
                Label2.Text = "DPEX:contact"
                Dim target As Integer
                GetWindowThreadProcessId(hWnd, target)
                If target <> 0 Then
                    ' The DPEX branch runs only while the address box is locked by the start
                    ' button. The address is parsed as hex on every tick; white space around it, such
                    ' as addr.ini's line break, is allowed, and any other text skips the tick.
                    If TextBox1.Enabled = False Then
                        ' WriteProcessMemory needs PROCESS_VM_OPERATION together with
                        ' PROCESS_VM_WRITE.
                        Dim hprocess As IntPtr = OpenProcess(PROCESS_VM_OPERATION Or PROCESS_VM_READ Or PROCESS_VM_WRITE, False, target)
                        ' OpenProcess returns IntPtr.Zero when access is refused or the process is
                        ' gone, and that skips the reads and writes for this tick.
                        If hprocess <> IntPtr.Zero Then
                            ' Every other DPEX address is a fixed offset from the brake address
                            ' typed in hex: mascon +2, trainfodef +0x634, doorlamp -0x1EC, speedL
                            ' -0x1FC, speed -0x1FD, atcpresentationL -0x200, atcpresentation
                            ' -0x201, atcnoticeL -0x204, atcnotice -0x205, led10 -0x24A. The
                            ' addresses are chained, so changing one offset shifts every address
                            ' derived after it.
                            Dim breakeaddressM As UInt64
                            ' HexNumber does not accept a "0x" prefix. RadioButton1_Click strips
                            ' the x, leaving a leading 0 that parses harmlessly. Exit Sub leaves
                            ' the whole tick handler, so a bad address also skips the controller
                            ' decoding below.
                            If UInt64.TryParse(TextBox1.Text, Globalization.NumberStyles.HexNumber, Nothing, breakeaddressM) = False Then Exit Sub
                            Dim masconaddressM As UInt64 = breakeaddressM + 2
                            Dim trainfodefaddress As UInt64 = masconaddressM + &H632 'SU向け
                            Dim doorlampaddress As UInt64 = breakeaddressM - &H1EC
                            Dim speedaddressL As UInt64 = doorlampaddress - &H10
                            Dim speedaddress As UInt64 = speedaddressL - &H1
                            Dim atcpresentationaddressL As UInt64 = speedaddress - &H3
                            Dim atcpresentationaddress As UInt64 = atcpresentationaddressL - &H1
                            Dim atcnoticeaddressL As UInt64 = atcpresentationaddress - &H3
                            Dim atcnoticeaddress As UInt64 = atcnoticeaddressL - &H1
                            Dim led10address As UInt64 = atcnoticeaddress - &H45
                            Dim atcnoticeLread(0) As Byte
                            Dim atcnoticeread(0) As Byte
                            Dim atcpresentationLread(0) As Byte
                            Dim atcpresentationread(0) As Byte
                            Dim speedLread(0) As Byte
                            Dim speedread(0) As Byte
                            Dim doorlampread(0) As Byte
                            Dim trainfodef(0) As Byte
                            Dim led10read(0) As Byte
                            ReadProcessMemory(hprocess, atcnoticeaddressL, atcnoticeLread, 1, IntPtr.Zero)
                            ' A one-byte buffer always gives two hex digits, so CLng("&H..")
                            ' yields 0 to 255. For example, byte 0x2A becomes "2A" and then 42.
                            ' Each of the reads below uses the same conversion.
                            Dim atcnoticeLHex As String = BitConverter.ToString(atcnoticeLread).Replace("-", String.Empty)
                            Dim atcnoticeLint = CLng("&H" + atcnoticeLHex)

                            ReadProcessMemory(hprocess, atcnoticeaddress, atcnoticeread, 1, IntPtr.Zero)
                            Dim atcnoticeHex As String = BitConverter.ToString(atcnoticeread).Replace("-", String.Empty)
                            Dim atcnoticeint = CLng("&H" + atcnoticeHex)

                            ReadProcessMemory(hprocess, atcpresentationaddressL, atcpresentationLread, 1, IntPtr.Zero)
                            Dim atcpresentationLHex As String = BitConverter.ToString(atcpresentationLread).Replace("-", String.Empty)
                            Dim atcpresentationLint = CLng("&H" + atcpresentationLHex)

                            ReadProcessMemory(hprocess, atcpresentationaddress, atcpresentationread, 1, IntPtr.Zero)
                            Dim atcpresentationHex As String = BitConverter.ToString(atcpresentationread).Replace("-", String.Empty)
                            Dim atcpresentationint = CLng("&H" + atcpresentationHex)

                            ReadProcessMemory(hprocess, speedaddressL, speedLread, 1, IntPtr.Zero)
                            Dim speedLHex As String = BitConverter.ToString(speedLread).Replace("-", String.Empty)
                            Dim speedLint = CLng("&H" + speedLHex)

                            ReadProcessMemory(hprocess, speedaddress, speedread, 1, IntPtr.Zero)
                            Dim speedHex As String = BitConverter.ToString(speedread).Replace("-", String.Empty)
                            Dim speedint = CLng("&H" + speedHex)

                            ReadProcessMemory(hprocess, doorlampaddress, doorlampread, 1, IntPtr.Zero)
                            Dim doorlampHex As String = BitConverter.ToString(doorlampread).Replace("-", String.Empty)
                            Dim doorlampint = CLng("&H" + doorlampHex)

                            ReadProcessMemory(hprocess, led10address, led10read, 1, IntPtr.Zero)
                            Dim led10Hex As String = BitConverter.ToString(led10read).Replace("-", String.Empty)
                            Dim led10int = CLng("&H" + led10Hex)

                            ReadProcessMemory(hprocess, trainfodefaddress, trainfodef, 1, IntPtr.Zero)
                            Dim trainfodefHex As String = BitConverter.ToString(trainfodef).Replace("-", String.Empty)
                            Dim trainfodefint = CLng("&H" + trainfodefHex)

                            ' The addresses are named by the label that shows their value. The
                            ' 16-bit values l1 (ATC予告), l2 (ATC現示) and l3 (speed) are big-endian:
                            ' the named address holds the high byte, and the one after it, named
                            ' with L, the low byte.
                            Dim l1 As Long = (atcnoticeint * 256) + atcnoticeLint
                            Dim l2 As Long = (atcpresentationint * 256) + atcpresentationLint
                            ' Worked example: a speed high byte of 0x00 and a low byte of 0x50
                            ' give 0*256 + 80 = 80, and that value goes to Label10 and on to the
                            ' worker's speed bytes.
                            Dim l3 As Long = (speedint * 256) + speedLint
                            ' l4, l5 and l6 are single bytes used as they are, so each of them
                            ' lies between 0 and 255.
                            Dim l4 As Long = doorlampint
                            Dim l5 As Long = led10int
                            Dim l6 As Long = trainfodefint

                            ' These labels are also inputs. Label10 and Label13 feed the worker's
                            ' report, and Label12 caps the power notch decoded further down in
                            ' this same tick.
                            Label8.Text = l1
                            Label9.Text = l2 'ATC現示
                            Label10.Text = l3
                            Label11.Text = l4 'ドア
                            Label12.Text = l6
                            Label13.Text = l5

                            ' The color itself carries the door state to ThreadMethod. It adds 128
                            ' to the first display byte only while Label28 is YellowGreen.
                            If l4 = 1 Then
                                Label28.ForeColor = Color.YellowGreen
                            Else
                                Label28.ForeColor = Color.Black
                            End If

                            ' When the two values match, Label105 shows l1 steadily. Otherwise it
                            ' alternates each half second between l1 and 65535. The worker turns
                            ' anything above 999 into FF FF, so the number blinks on the device.
                            ' For example, with l1 = 300 and l2 = 250, the label shows 300 at
                            ' millisecond 200 and 65535 at 700. At milliseconds 0 and 500 the
                            ' label keeps its previous text.
                            If l1 = l2 Then

                                Label105.Text = l1
                            Else
                                Dim dtNow As DateTime = DateTime.Now

                                If dtNow.Millisecond > 0 And dtNow.Millisecond <= 499 Then
                                    Label105.Text = l1
                                ElseIf dtNow.Millisecond > 500 And dtNow.Millisecond <= 9999 Then
                                    Label105.Text = 65535
                                End If
                            End If



                            If Label89.Text = "-" Then
                            Else
                                ' Label89 holds the controller report as hex. BitConverter over
                                ' the whole 6-byte buffer always gives 12 digits, so these
                                ' Substring calls stay in range once the label is no longer "-".
                                ' word1 is the brake lever and word2 the power lever.
                                Dim word1 As String = Label89.Text.Substring(0, 2)
                                Dim word2 As String = Label89.Text.Substring(2, 2)

                                ' Brake codes rise by about 0x1C per notch, from 0x1C for notch 0
                                ' to 0xFB for notch 8; for example, 0x38 gives notch 1. FF matches
                                ' no notch and, through the check below, also skips the brake
                                ' write for this tick.
                                If word1 = "FF" Then
                                ElseIf word1 = "1C" Then
                                    Label14.Text = "0"
                                    brakecontrol = 0
                                ElseIf word1 = "38" Then
                                    Label14.Text = "1"
                                    brakecontrol = 1
                                ElseIf word1 = "54" Then
                                    Label14.Text = "2"
                                    brakecontrol = 2
                                ElseIf word1 = "70" Then
                                    Label14.Text = "3"
                                    brakecontrol = 3
                                ElseIf word1 = "8B" Then
                                    Label14.Text = "4"
                                    brakecontrol = 4
                                ElseIf word1 = "A7" Then
                                    Label14.Text = "5"
                                    brakecontrol = 5
                                ElseIf word1 = "C3" Then
                                    Label14.Text = "6"
                                    brakecontrol = 6
                                ElseIf word1 = "DF" Then
                                    Label14.Text = "7"
                                    brakecontrol = 7
                                ElseIf word1 = "FB" Then
                                    Label14.Text = "8"
                                    brakecontrol = 8
                                End If

                                ' Power codes rise by 0x12 per notch from 0x12 to 0xC6, giving
                                ' notches 0 to 10. D7, E9 and FB are the top three positions, and
                                ' Label12 (the byte at trainfodefaddress, set earlier this tick)
                                ' limits how many of them count. Values 1 to 4 allow notch 11, 2
                                ' to 4 allow 12, and 3 or 4 allow 13. Any other value caps at 10,
                                ' so E9 with Label12 "1" gives 11.
                                If word2 = "FF" Then
                                ElseIf word2 = "12" Then
                                    Label16.Text = "0"
                                    masconcontrol = 0
                                ElseIf word2 = "24" Then
                                    Label16.Text = "1"
                                    masconcontrol = 1
                                ElseIf word2 = "36" Then
                                    Label16.Text = "2"
                                    masconcontrol = 2
                                ElseIf word2 = "48" Then
                                    Label16.Text = "3"
                                    masconcontrol = 3
                                ElseIf word2 = "5A" Then
                                    Label16.Text = "4"
                                    masconcontrol = 4
                                ElseIf word2 = "6C" Then
                                    Label16.Text = "5"
                                    masconcontrol = 5
                                ElseIf word2 = "7E" Then
                                    Label16.Text = "6"
                                    masconcontrol = 6
                                ElseIf word2 = "90" Then
                                    Label16.Text = "7"
                                    masconcontrol = 7
                                ElseIf word2 = "A2" Then
                                    Label16.Text = "8"
                                    masconcontrol = 8
                                ElseIf word2 = "B4" Then
                                    Label16.Text = "9"
                                    masconcontrol = 9
                                ElseIf word2 = "C6" Then
                                    Label16.Text = "10"
                                    masconcontrol = 10
                                ElseIf word2 = "D7" Then
                                    If Label12.Text = "1" Or Label12.Text = "2" Or Label12.Text = "3" Or Label12.Text = "4" Then
                                        Label16.Text = "11"
                                        masconcontrol = 11
                                    Else
                                        Label16.Text = "10"
                                        masconcontrol = 10
                                    End If
                                ElseIf word2 = "E9" Then
                                    If Label12.Text = "2" Or Label12.Text = "3" Or Label12.Text = "4" Then
                                        Label16.Text = "12"
                                        masconcontrol = 12
                                    ElseIf Label12.Text = "1" Then
                                        Label16.Text = "11"
                                        masconcontrol = 11
                                    Else
                                        Label16.Text = "10"
                                        masconcontrol = 10
                                    End If
                                ElseIf word2 = "FB" Then
                                    If Label12.Text = "3" Or Label12.Text = "4" Then
                                        Label16.Text = "13"
                                        masconcontrol = 13
                                    ElseIf Label12.Text = "2" Then
                                        Label16.Text = "12"
                                        masconcontrol = 12
                                    ElseIf Label12.Text = "1" Then
                                        Label16.Text = "11"
                                        masconcontrol = 11
                                    Else
                                        Label16.Text = "10"
                                        masconcontrol = 10
                                    End If
                                End If
                                ' Only the low byte of each notch is written, to the power address
                                ' brake+2 and the brake address itself. A lever reporting FF keeps
                                ' the target's current byte, because that write is skipped.
                                If word2 <> "FF" Then
                                    WriteProcessMemory1(hprocess, masconaddressM, masconcontrol, 1, IntPtr.Zero)
                                End If
                                If word1 <> "FF" Then
                                    WriteProcessMemory1(hprocess, breakeaddressM, brakecontrol, 1, IntPtr.Zero)
                                End If
                            End If
                        End If
                    End If
                End If
            Else
                Label2.Text = "DPEX:404"
            End If

        ElseIf ComboBox1.Text = "TWRF(A)" OrElse ComboBox1.Text = "TWRF(J)" Then
            ' Probes seven window classes. If more than one exists, the first non-zero handle in
            ' the order of the If chain below is used, and Label31 shows which class matched.
            Dim hWnd652 As IntPtr = FindWindow("Qt652QWindowIcon", vbNullString)
            Dim hWnd5152 As IntPtr = FindWindow("Qt5152QWindowIcon", vbNullString)
            Dim hWnd653 As IntPtr = FindWindow("Qt653QWindowIcon", vbNullString)
            Dim hWnd660 As IntPtr = FindWindow("Qt660QWindowIcon", vbNullString)
            Dim hWnd661 As IntPtr = FindWindow("Qt661QWindowIcon", vbNullString)
            Dim hWnd662 As IntPtr = FindWindow("Qt662QWindowIcon", vbNullString)
            Dim hWnd663 As IntPtr = FindWindow("Qt663QWindowIcon", vbNullString)

            If hWnd652 <> IntPtr.Zero OrElse hWnd5152 <> IntPtr.Zero OrElse hWnd653 <> IntPtr.Zero OrElse hWnd660 <> IntPtr.Zero OrElse hWnd661 <> IntPtr.Zero OrElse hWnd662 <> IntPtr.Zero OrElse hWnd663 <> IntPtr.Zero Then

                Label2.Text = "TWRF:contact"


                Dim target As Integer
                If hWnd652 <> IntPtr.Zero Then
                    GetWindowThreadProcessId(hWnd652, target)
                    Label31.Text = "QtVer  652"
                ElseIf hWnd5152 <> IntPtr.Zero Then
                    GetWindowThreadProcessId(hWnd5152, target)
                    Label31.Text = "QtVer  5152"
                ElseIf hWnd653 <> IntPtr.Zero Then
                    GetWindowThreadProcessId(hWnd653, target)
                    Label31.Text = "QtVer  653"
                ElseIf hWnd660 <> IntPtr.Zero Then
                    GetWindowThreadProcessId(hWnd660, target)
                    Label31.Text = "QtVer  660"
                ElseIf hWnd661 <> IntPtr.Zero Then
                    GetWindowThreadProcessId(hWnd661, target)
                    Label31.Text = "QtVer  661"
                ElseIf hWnd662 <> IntPtr.Zero Then
                    GetWindowThreadProcessId(hWnd662, target)
                    Label31.Text = "QtVer  662"
                ElseIf hWnd663 <> IntPtr.Zero Then
                    GetWindowThreadProcessId(hWnd663, target)
                    Label31.Text = "QtVer  663"
                Else

                End If

                If target <> 0 Then
                    Dim wnX As UInt64
                    ' Fixed absolute addresses, one for each ComboBox choice. Unlike the DPEX
                    ' branch, this branch does not read TextBox1 or check whether it is locked, so
                    ' it runs whether or not RadioButton1 has been toggled on.
                    If ComboBox1.Text = "TWRF(A)" Then
                        wnX = 13153907503
                    Else
                        wnX = 13153905743
                    End If

                    ' The other addresses follow from the speed address: the connect byte is at
                    ' speed+119 and the two-byte B value at speed+138. Because they are chained,
                    ' changing the first offset moves all three.
                    Dim speedaddress As UInt64 = wnX + 1991689
                    Dim trainConnectsignaladdress As UInt64 = speedaddress + 119 'ATCロスト表示と車間計
                    Dim trainConnectsignaladdressB As UInt64 = trainConnectsignaladdress + 19 'B車連結

                    Dim hprocess As IntPtr = OpenProcess(PROCESS_VM_OPERATION Or PROCESS_VM_READ Or PROCESS_VM_WRITE, False, target)
                    If hprocess <> IntPtr.Zero Then
                        Dim speedread(3) As Byte
                        Dim trainConnectsignalB(1) As Byte
                        Dim trainConnectsignal(0) As Byte
                        ReadProcessMemory(hprocess, speedaddress, speedread, 4, IntPtr.Zero)
                        ' The hex string keeps the bytes in the order they sit in memory, so the
                        ' byte at the lowest address becomes the most significant part of
                        ' speedint.
                        Dim hex As String = BitConverter.ToString(speedread).Replace("-", String.Empty)
                        Dim speedint = CLng("&H" + hex)

                        Dim speedreal
                        ' Each band below starts 8388608 lower than the one above and uses half
                        ' the divisor, so the result grows linearly within [1,2), [2,4) and so on
                        ' up to 256 and beyond. Worked example: 1117782016 falls in the 64 band,
                        ' and (1117782016 - 1115684864) / 131072 + 64 = 80. Anything below
                        ' 1065353216 gives 0.
                        If speedint >= 1132462080 Then
                            speedreal = (speedint - 1132462080) / 32768 + 256
                        ElseIf (speedint < 1132462080 And speedint >= 1124073472) Then
                            speedreal = (speedint - 1124073472) / 65536 + 128
                        ElseIf (speedint < 1124073472 And speedint >= 1115684864) Then
                            speedreal = (speedint - 1115684864) / 131072 + 64
                        ElseIf (speedint < 1115684864 And speedint >= 1107296256) Then
                            speedreal = (speedint - 1107296256) / 262144 + 32
                        ElseIf (speedint < 1107296256 And speedint >= 1098907648) Then
                            speedreal = (speedint - 1098907648) / 524288 + 16
                        ElseIf (speedint < 1098907648 And speedint >= 1090519040) Then
                            speedreal = (speedint - 1090519040) / 1048576 + 8
                        ElseIf (speedint < 1090519040 And speedint >= 1082130432) Then
                            speedreal = (speedint - 1082130432) / 2097152 + 4
                        ElseIf (speedint < 1082130432 And speedint >= 1073741824) Then
                            speedreal = (speedint - 1073741824) / 4194304 + 2
                        ElseIf (speedint < 1073741824 And speedint >= 1065353216) Then
                            speedreal = (speedint - 1065353216) / 8388608 + 1
                        Else
                            speedreal = 0
                        End If


                        Label10.Text = speedreal

                        ' The two bytes are read high byte first through the hex string. For
                        ' example, 0x01 0x2C gives 300, and that value goes to Label105 further
                        ' down.
                        ReadProcessMemory(hprocess, trainConnectsignaladdressB, trainConnectsignalB, 2, IntPtr.Zero)
                        Dim trainConnectsignalBHex As String = BitConverter.ToString(trainConnectsignalB).Replace("-", String.Empty)
                        Dim trainConnectsignalBint = CLng("&H" + trainConnectsignalBHex)
                        Dim trainintervalindicator = trainConnectsignalBint - speedreal

                        ReadProcessMemory(hprocess, trainConnectsignaladdress, trainConnectsignal, 1, IntPtr.Zero)
                        Dim trainConnectsignalHex As String = BitConverter.ToString(trainConnectsignal).Replace("-", String.Empty)
                        Dim trainConnectsignalint = CLng("&H" + trainConnectsignalHex)
                        Label11.Text = trainConnectsignalint
                        ' The same door-lamp signal as in the DPEX branch: a value of 1 turns
                        ' Label28 YellowGreen, and the worker then adds 128 to the first display
                        ' byte.
                        If trainConnectsignalint = 1 Then
                            Label28.ForeColor = Color.YellowGreen
                        Else
                            Label28.ForeColor = Color.Black
                        End If
                        ' Label105 still holds the B value from the previous tick here, because it
                        ' is replaced only further down. Int truncates the decimal speed text.
                        ' Worked example: a speed of 80 and a previous Label105 of 85 give 80 - 75
                        ' = 5, and the result is clamped to the range 0 to 10 for Label13.
                        Dim trainintervaling = Int(Label10.Text) - (Label105.Text - 10)
                        If 0 > trainintervaling Then
                            Label13.Text = 0
                        ElseIf trainintervaling > 10 Then
                            Label13.Text = 10
                        Else
                            Label13.Text = trainintervaling
                        End If
                        Label105.Text = trainConnectsignalBint
                        If Label89.Text = "-" Then
                        Else
                            Dim word1 As String = Label89.Text.Substring(0, 2)
                            Dim word2 As String = Label89.Text.Substring(2, 2)

                            ' The same brake table as in the DPEX branch, but here it only sets
                            ' Label14. When the code is FF, Label14 keeps its text from the last
                            ' tick.
                            If word1 = "FF" Then
                            ElseIf word1 = "1C" Then
                                Label14.Text = "0"
                            ElseIf word1 = "38" Then
                                Label14.Text = "1"
                            ElseIf word1 = "54" Then
                                Label14.Text = "2"
                            ElseIf word1 = "70" Then
                                Label14.Text = "3"
                            ElseIf word1 = "8B" Then
                                Label14.Text = "4"
                            ElseIf word1 = "A7" Then
                                Label14.Text = "5"
                            ElseIf word1 = "C3" Then
                                Label14.Text = "6"
                            ElseIf word1 = "DF" Then
                                Label14.Text = "7"
                            ElseIf word1 = "FB" Then
                                Label14.Text = "8"
                            End If

                            ' The text is compared to the number 0 by VB conversion. The power
                            ' notch is decoded only while the brake is at 0, and any applied brake
                            ' forces power to 0, so the two cannot both be non-zero.
                            If Label14.Text = 0 Then
                                If word2 = "FF" Then
                                ElseIf word2 = "12" Then
                                    Label16.Text = "0"
                                ElseIf word2 = "24" Then
                                    Label16.Text = "1"
                                ElseIf word2 = "36" Then
                                    Label16.Text = "2"
                                ElseIf word2 = "48" Then
                                    Label16.Text = "3"
                                ElseIf word2 = "5A" Then
                                    Label16.Text = "4"
                                ElseIf word2 = "6C" Then
                                    Label16.Text = "5"
                                ElseIf word2 = "7E" Then
                                    Label16.Text = "6"
                                ElseIf word2 = "90" Then
                                    Label16.Text = "7"
                                ElseIf word2 = "A2" Then
                                    Label16.Text = "8"
                                ElseIf word2 = "B4" Then
                                    Label16.Text = "9"
                                ElseIf word2 = "C6" Then
                                    Label16.Text = "10"
                                ElseIf word2 = "D7" Then
                                    Label16.Text = "11"
                                ElseIf word2 = "E9" Then
                                    Label16.Text = "12"
                                ElseIf word2 = "FB" Then
                                    Label16.Text = "13"
                                End If
                            Else
                                Label16.Text = "0"
                            End If

                            ' Packs both levers into one byte centred on 8: brake 3 with power 0
                            ' gives 5, brake 0 with power 13 gives 21, and brake 8 gives 0. The
                            ' byte is written on every tick that has a report, even when both
                            ' levers read FF.
                            Dim l1 = 8
                            l1 = l1 - Label14.Text + Label16.Text

                            WriteProcessMemory1(hprocess, wnX, l1, 1, IntPtr.Zero)
                        End If
                    End If
                End If
            Else
                Label31.Text = "QtVer  ---"
                Label2.Text = "TWRF:404"
            End If
        Else
            ' Reached for any ComboBox1 text other than the three targets, including an empty box.
            Label2.Text = "CTRL:empty" ''コンボボックスが空の場合
        End If
    End Sub
    ''' <summary>
    ''' Prepares the form before the first tick: it restores the saved address into TextBox1, starts
    ''' Timer1, allows the worker's label reads, and registers the exit handler that resets the
    ''' controller.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' addr.ini is looked for in the executable's folder. When it is missing, TextBox1 keeps
        ' its designer text, and the DPEX branch still needs a valid hex address and a locked box
        ' before it will run.
        Dim filePATH As String = Application.StartupPath & "\addr.ini"

        '既存のファイルがある場合は、文字列を読み込んで表示する
        If File.Exists(filePATH) = True Then

            'StramReaderオブジェクトの作成（UTF-8で読み込む場合）
            Dim cReader As New StreamReader(filePATH, Encoding.GetEncoding("UTF-8"))

            'ファイルを全て読み込む方法
            TextBox1.Text = cReader.ReadToEnd()
            cReader.Close()

        Else

        End If
        ' The timer is raised on the UI thread, so the real tick spacing is bounded by the Windows
        ' Forms timer and by how long each tick handler takes, not by the 1 ms asked for here.
        Timer1.Interval = 1
        Timer1.Start()

        ' ThreadMethod reads labels from a worker thread and writes them through Invoke. This turns
        ' off the check that would otherwise raise an exception on those cross-thread reads.
        System.Windows.Forms.Control.CheckForIllegalCrossThreadCalls = False
        ' Application_ApplicationExit removes this handler itself, so it runs once.
        AddHandler Application.ApplicationExit, AddressOf Application_ApplicationExit ''プログラム終了時にeventハンドラの追加
    End Sub
    ''' <summary>
    ''' The worker side of each tick. It encodes the displayed values as packed decimal digits,
    ''' sends them to the controller in a single control transfer, reads the lever report back into
    ''' Label89 and counts runs per second. The device is opened and closed within each call.
    ''' </summary>
    Sub ThreadMethod()

        Try
            ' A Static local in an instance method is shared by every call on this form, so all
            ' workers see the same flag.
            Static busy As Boolean = False
            If busy = False Then
                busy = True
                exchangestate = "1"

                Dim ec As LibUsbDotNet.Main.ErrorCode = LibUsbDotNet.Main.ErrorCode.None

                'Interface3
                Dim reqPack = New UsbSetupPacket(&H41, &H9, &H201, &H0, &H2)
                Dim tgtonnext() As Byte = {&H3, &H1}
                Dim tgtoffnext() As Byte = {&H3, &H0}
                'Interface1
                Dim mastgtonnext() As Byte = {&H1, &H1}
                Dim mastgtoffnext() As Byte = {&H1, &H0}
                'Interface2
                Dim btgtonnext() As Byte = {&H2, &H1}
                Dim btgtoffnext() As Byte = {&H2, &H0}

                ' 0x40 is a vendor request from host to device. Every 8-byte display report,
                ' including the reset report in the handlers below, goes out through this packet.
                Dim reqPack2 = New UsbSetupPacket(&H40, &H9, &H301, &H0, &H2)
                Dim tgton() As Byte = {&H0, &H0, &H8A, &H16, &H88, &H8, &H88, &H8}

                Dim masdata(5) As Byte
                Dim brakedata(5) As Byte

                ' A UsbDeviceFinder match on vendor 2788 and product 5. OpenUsbDevice returns
                ' Nothing when no such device is attached, and then this run skips the exchange
                ' and only updates the frame counter.
                Dim ufd = New UsbDeviceFinder(2788, 5)
                Dim device = UsbDevice.OpenUsbDevice(ufd)
                If device Is Nothing Then
                Else

                    Me.Invoke(Sub() Label90.Text = "TypeS:contact")


                    Dim trainintervalcontroll
                    Dim trainintervalcontrollnokori
                    Dim trainintervalcontrollwari

                    ' Turns a decimal number into packed BCD: each decimal digit becomes one hex
                    ' digit. Worked example: 123 gives 12*6 + 1*96 + 123 = 291 = 0x123, which
                    ' splits into a high byte of 1 and a low byte of 0x23. The largest value
                    ' allowed, 999, gives 0x999.
                    trainintervalcontroll = Int(Label105.Text / 10) * 6 + Int(Label105.Text / 100) * 96 + Int(Label105.Text)

                    trainintervalcontrollwari = Int(trainintervalcontroll / 256)

                    trainintervalcontrollnokori = trainintervalcontroll - trainintervalcontrollwari * 256

                    ' Anything above 999 is sent as FF FF. This is how the 65535 written by the
                    ' DPEX blink shows up on the device.
                    If Int(Label105.Text) > 999 Then
                        trainintervalcontrollwari = 255
                        trainintervalcontrollnokori = 255
                    End If

                    If trainintervalcontrollnokori > 255 Then
                        trainintervalcontrollnokori = 255
                        overflowcount = overflowcount + 1
                    End If
                    If trainintervalcontrollwari > 255 Then
                        trainintervalcontrollwari = 255
                        overflowcount = overflowcount + 1
                    End If

                    Dim trainintervalindicator

                    ' The bar length is one segment per 15 units of speed, rounded up, with at
                    ' most 22. For example, speed 80 gives Ceiling(5.33) = 6, and speed 400 gives
                    ' 27, which is clamped to 22.
                    trainintervalindicator = Math.Ceiling(Int(Label10.Text) / 15)

                    If trainintervalindicator > 22 Then
                        trainintervalindicator = 22
                        overflowcount = overflowcount + 1
                    End If



                    Dim trainintervalcontrollb
                    Dim trainintervalcontrollnokorib
                    Dim trainintervalcontrollwarib

                    ' The same packed-BCD split as for Label105, applied to the speed text in
                    ' Label10.
                    trainintervalcontrollb = Int(Label10.Text / 10) * 6 + Int(Label10.Text / 100) * 96 + Int(Label10.Text)

                    trainintervalcontrollwarib = Int(trainintervalcontrollb / 256)

                    trainintervalcontrollnokorib = trainintervalcontrollb - trainintervalcontrollwarib * 256

                    ' A speed above 999 blanks both speed bytes with FF FF and also empties the
                    ' bar by setting the indicator to 0.
                    If Int(Label10.Text) > 999 Then
                        trainintervalcontrollwarib = 255
                        trainintervalcontrollnokorib = 255
                        trainintervalindicator = 0
                    End If

                    If trainintervalcontrollnokorib > 255 Then
                        trainintervalcontrollnokorib = 255
                        overflowcount = overflowcount + 1
                    End If
                    If trainintervalcontrollwarib > 255 Then
                        trainintervalcontrollwarib = 255
                        overflowcount = overflowcount + 1
                    End If

                    ' atcH is Label13: the led10 byte in the DPEX branch, or the 0 to 10 gap value
                    ' in the TWRF branch. Adding 128 marks the door lamp. For example, 5 with
                    ' Label28 YellowGreen becomes 133, and any result above 138 is replaced by
                    ' 128.
                    Dim atcH = Label13.Text
                    Dim atcL As Integer
                    If Label28.ForeColor = Color.YellowGreen Then
                        atcL = atcH + 128
                    ElseIf Label28.ForeColor = Color.Black Then
                        atcL = atcH
                    Else
                        atcL = atcH
                    End If
                    If atcL > 138 Then
                        atcL = 128
                        overflowcount = overflowcount + 1
                    End If
                    ' Byte layout: two zero bytes, the flagged display value, the bar length,
                    ' speed BCD low and high, then Label105 BCD low and high.
                    Dim tgton2() As Byte = {&H0, &H0, atcL, trainintervalindicator, trainintervalcontrollnokorib, trainintervalcontrollwarib, trainintervalcontrollnokori, trainintervalcontrollwari}
                    device.ControlTransfer(reqPack2, tgton2, tgton2.Length, Nothing)

                    Dim reader As LibUsbDotNet.UsbEndpointReader = device.OpenEndpointReader(LibUsbDotNet.Main.ReadEndpointID.Ep01)
                    Dim count As Integer
                    ' Reads the lever report from endpoint 1 into the six-byte buffer, waiting at
                    ' most 20 ms. count receives the number of bytes that actually arrived.
                    ec = reader.Read(masdata, 20, count)

                    ' When nothing arrives, count is 0 and Label89 keeps its previous report, so
                    ' the tick handler goes on decoding the last lever positions it was given.
                    Dim str As String = System.Text.Encoding.Default.GetString(masdata, 0, count)
                    If str = "" Then
                    Else
                        ' Invoke runs the assignment on the UI thread and returns only after it
                        ' has completed.
                        Me.Invoke(Sub() Label89.Text = BitConverter.ToString(masdata).Replace("-", String.Empty))
                    End If
                    If device IsNot Nothing Then
                        ' Free usb resources
                        If device.IsOpen Then device.Close()
                        device = Nothing
                        ' Free usb device
                        UsbDevice.Exit()
                    End If
                End If
            End If
            ' Runs on every worker call, whether or not the device was found. Label1005 counts
            ' calls. When the two-digit second changes, Label1006 gets the number of calls since
            ' the last change; for example, a count of 560 against a framememory of 500 shows 60.
            ' Past 100000, the count restarts at 0.
            Me.Invoke(Sub()
                          Label1005.Text = Label1005.Text + 1
                          Dim dtNow As DateTime = DateTime.Now
                          If dtNow.ToString("ss") = timememory Then
                          Else
                              Label1006.Text = Label1005.Text - framememory
                              timememory = dtNow.ToString("ss")
                              framememory = Label1005.Text
                              If framememory > 100000 Then
                                  Label1005.Text = 0
                                  framememory = 0
                              End If
                          End If
                      End Sub)
            busy = False
            exchangestate = "0"
        Catch ex As System.ComponentModel.Win32Exception

            ' After a Win32Exception, the device is reopened and sent the blank report: zeros for
            ' the display and bar bytes, and FF in all four number bytes, the same bytes a value
            ' above 999 produces.
            Thread.Sleep(200)
            Dim ufd = New UsbDeviceFinder(2788, 5)

            Dim reqPack2 = New UsbSetupPacket(&H40, &H9, &H301, &H0, &H2)
            Dim tgton() As Byte = {&H0, &H0, &H0, &H0, &HFF, &HFF, &HFF, &HFF}
            Dim device = UsbDevice.OpenUsbDevice(ufd)
            If device Is Nothing Then
            Else
                device.ControlTransfer(reqPack2, tgton, tgton.Length, Nothing)


                If device IsNot Nothing Then
                    ' Free usb resources
                    If device.IsOpen Then device.Close()
                    device = Nothing
                    ' Free usb device
                    UsbDevice.Exit()
                End If
            End If
        Catch ex As System.NullReferenceException

            Thread.Sleep(200)
            ' Product 4 is a second device under the same vendor. It is sent three vendor
            ' interface requests (0x41), each carrying a second byte of 0, one for each of 3, 1
            ' and 2. Product 5 then gets the blank report.
            Dim ufd = New UsbDeviceFinder(2788, 4)
            Dim tgtoff() As Byte = {&H1, &H0}
            Dim tgtoff2() As Byte = {&H2, &H0}
            Dim tgtoffnext() As Byte = {&H3, &H0}
            Dim reqPack = New UsbSetupPacket(&H41, &H9, &H201, &H0, &H2)

            Dim device = UsbDevice.OpenUsbDevice(ufd)
            If device Is Nothing Then
            Else
                device.ControlTransfer(reqPack, tgtoffnext, tgtoffnext.Length, Nothing)
                device.ControlTransfer(reqPack, tgtoff, tgtoff.Length, Nothing)
                device.ControlTransfer(reqPack, tgtoff2, tgtoff2.Length, Nothing)
                If device IsNot Nothing Then
                    ' Free usb resources
                    If device.IsOpen Then device.Close()
                    device = Nothing
                    ' Free usb device
                    UsbDevice.Exit()
                End If
            End If

            Dim ufd2 = New UsbDeviceFinder(2788, 5)

            Dim reqPack2 = New UsbSetupPacket(&H40, &H9, &H301, &H0, &H2)
            Dim tgton() As Byte = {&H0, &H0, &H0, &H0, &HFF, &HFF, &HFF, &HFF}
            Dim device2 = UsbDevice.OpenUsbDevice(ufd2)
            If device2 Is Nothing Then
            Else
                device2.ControlTransfer(reqPack2, tgton, tgton.Length, Nothing)


                If device2 IsNot Nothing Then
                    ' Free usb resources
                    If device2.IsOpen Then device2.Close()
                    device2 = Nothing
                    ' Free usb device
                    UsbDevice.Exit()
                End If
            End If

        Catch ex As InvalidCastException
            ' InvalidCastException comes from the conversions above when a label's text is not
            ' numeric. The reset is the same as in the NullReferenceException handler.
            Thread.Sleep(200)
            Dim ufd = New UsbDeviceFinder(2788, 4)
            Dim tgtoff() As Byte = {&H1, &H0}
            Dim tgtoff2() As Byte = {&H2, &H0}
            Dim tgtoffnext() As Byte = {&H3, &H0}
            Dim reqPack = New UsbSetupPacket(&H41, &H9, &H201, &H0, &H2)

            Dim device = UsbDevice.OpenUsbDevice(ufd)
            If device Is Nothing Then
            Else
                device.ControlTransfer(reqPack, tgtoffnext, tgtoffnext.Length, Nothing)
                device.ControlTransfer(reqPack, tgtoff, tgtoff.Length, Nothing)
                device.ControlTransfer(reqPack, tgtoff2, tgtoff2.Length, Nothing)
                If device IsNot Nothing Then
                    ' Free usb resources
                    If device.IsOpen Then device.Close()
                    device = Nothing
                    ' Free usb device
                    UsbDevice.Exit()
                End If
            End If
            Dim ufd2 = New UsbDeviceFinder(2788, 5)

            Dim reqPack2 = New UsbSetupPacket(&H40, &H9, &H301, &H0, &H2)
            Dim tgton() As Byte = {&H0, &H0, &H0, &H0, &HFF, &HFF, &HFF, &HFF}
            Dim device2 = UsbDevice.OpenUsbDevice(ufd2)
            If device2 Is Nothing Then
            Else
                device2.ControlTransfer(reqPack2, tgton, tgton.Length, Nothing)


                If device2 IsNot Nothing Then
                    ' Free usb resources
                    If device2.IsOpen Then device2.Close()
                    device2 = Nothing
                    ' Free usb device
                    UsbDevice.Exit()
                End If
            End If
        Catch ex As InvalidOperationException
            ' The window closed while this worker ran, so Invoke has no window left; the exit
            ' handler resets the controller.
        End Try

    End Sub
    ''' <summary>
    ''' Sends the same reset as ThreadMethod's NullReferenceException handler: three requests to
    ''' product 4, then the blank report to product 5. Either device may be missing; a missing
    ''' device is simply skipped.
    ''' </summary>
    Private Sub Application_ApplicationExit(ByVal sender As Object, ByVal e As EventArgs)

        Thread.Sleep(200)
        Dim ufd = New UsbDeviceFinder(2788, 4)
        Dim tgtoff() As Byte = {&H1, &H0}
        Dim tgtoff2() As Byte = {&H2, &H0}
        Dim tgtoffnext() As Byte = {&H3, &H0}
        Dim reqPack = New UsbSetupPacket(&H41, &H9, &H201, &H0, &H2)

        Dim device = UsbDevice.OpenUsbDevice(ufd)
        If device Is Nothing Then
        Else
            device.ControlTransfer(reqPack, tgtoffnext, tgtoffnext.Length, Nothing)
            device.ControlTransfer(reqPack, tgtoff, tgtoff.Length, Nothing)
            device.ControlTransfer(reqPack, tgtoff2, tgtoff2.Length, Nothing)
            If device IsNot Nothing Then
                ' Free usb resources
                If device.IsOpen Then device.Close()
                device = Nothing
                ' Free usb device
                UsbDevice.Exit()
            End If
        End If
        Dim ufd2 = New UsbDeviceFinder(2788, 5)

        Dim reqPack2 = New UsbSetupPacket(&H40, &H9, &H301, &H0, &H2)
        Dim tgton() As Byte = {&H0, &H0, &H0, &H0, &HFF, &HFF, &HFF, &HFF}
        Dim device2 = UsbDevice.OpenUsbDevice(ufd2)
        If device2 Is Nothing Then
        Else
            device2.ControlTransfer(reqPack2, tgton, tgton.Length, Nothing)


            If device2 IsNot Nothing Then
                ' Free usb resources
                If device2.IsOpen Then device2.Close()
                device2 = Nothing
                ' Free usb device
                UsbDevice.Exit()
            End If
        End If


        ' Removing the handler here keeps the reset from running a second time.
        RemoveHandler Application.ApplicationExit, AddressOf Application_ApplicationExit
    End Sub

    ''' <summary>
    ''' Cleans the address text and toggles the start state. The Replace calls strip quotes, spaces
    ''' and the letters G to Z in both cases, leaving the hex digits A to F and any other
    ''' characters. For example, "0x1A2B3C" becomes "01A2B3C".
    ''' </summary>
    Private Sub RadioButton1_Click(sender As Object, e As EventArgs) Handles RadioButton1.Click
        TextBox1.Text = TextBox1.Text.Replace("'", "")
        TextBox1.Text = TextBox1.Text.Replace(" ", "")
        TextBox1.Text = TextBox1.Text.Replace("G", "")
        TextBox1.Text = TextBox1.Text.Replace("H", "")
        TextBox1.Text = TextBox1.Text.Replace("I", "")
        TextBox1.Text = TextBox1.Text.Replace("J", "")
        TextBox1.Text = TextBox1.Text.Replace("K", "")
        TextBox1.Text = TextBox1.Text.Replace("L", "")
        TextBox1.Text = TextBox1.Text.Replace("M", "")
        TextBox1.Text = TextBox1.Text.Replace("N", "")
        TextBox1.Text = TextBox1.Text.Replace("O", "")
        TextBox1.Text = TextBox1.Text.Replace("P", "")
        TextBox1.Text = TextBox1.Text.Replace("Q", "")
        TextBox1.Text = TextBox1.Text.Replace("R", "")
        TextBox1.Text = TextBox1.Text.Replace("S", "")
        TextBox1.Text = TextBox1.Text.Replace("T", "")
        TextBox1.Text = TextBox1.Text.Replace("U", "")
        TextBox1.Text = TextBox1.Text.Replace("V", "")
        TextBox1.Text = TextBox1.Text.Replace("W", "")
        TextBox1.Text = TextBox1.Text.Replace("X", "")
        TextBox1.Text = TextBox1.Text.Replace("Y", "")
        TextBox1.Text = TextBox1.Text.Replace("Z", "")
        TextBox1.Text = TextBox1.Text.Replace("g", "")
        TextBox1.Text = TextBox1.Text.Replace("h", "")
        TextBox1.Text = TextBox1.Text.Replace("i", "")
        TextBox1.Text = TextBox1.Text.Replace("j", "")
        TextBox1.Text = TextBox1.Text.Replace("k", "")
        TextBox1.Text = TextBox1.Text.Replace("l", "")
        TextBox1.Text = TextBox1.Text.Replace("m", "")
        TextBox1.Text = TextBox1.Text.Replace("n", "")
        TextBox1.Text = TextBox1.Text.Replace("o", "")
        TextBox1.Text = TextBox1.Text.Replace("p", "")
        TextBox1.Text = TextBox1.Text.Replace("q", "")
        TextBox1.Text = TextBox1.Text.Replace("r", "")
        TextBox1.Text = TextBox1.Text.Replace("s", "")
        TextBox1.Text = TextBox1.Text.Replace("t", "")
        TextBox1.Text = TextBox1.Text.Replace("u", "")
        TextBox1.Text = TextBox1.Text.Replace("v", "")
        TextBox1.Text = TextBox1.Text.Replace("w", "")
        TextBox1.Text = TextBox1.Text.Replace("x", "")
        TextBox1.Text = TextBox1.Text.Replace("y", "")
        TextBox1.Text = TextBox1.Text.Replace("z", "")
        ' Mono's RadioButton flips Checked on a click even with AutoCheck off; this puts back the state
        ' that the box holds, so that only the toggle below changes it.
        RadioButton1.Checked = Not TextBox1.Enabled
        ' Only text with more than four characters left can start or stop a run. Shorter text
        ' leaves the button in the state restored on the line above.
        If TextBox1.TextLength > 4 Then
            RadioButton1.Checked = Not RadioButton1.Checked
            ' Disabling TextBox1 is the signal the DPEX branch of the tick handler checks before
            ' it reads or writes anything. Turning the button off re-enables the box and stops
            ' those writes.
            If RadioButton1.Checked = True Then
                RadioButton1.Text = "運転中"
                TextBox1.Enabled = False
            Else
                RadioButton1.Text = "運転開始"
                TextBox1.Enabled = True
            End If
        End If
    End Sub
End Class
