' Stands for the fusion splicer on its USB serial port: a shell on a pseudo-terminal
' that answers the PC tool's commands and takes a program image by XMODEM.
' Usage: mono Splicer.exe [-model M] [-version V] [-prog N] [-boot] [-o FILE]
'        [-usb N] [-product NAME] [-com PATH] [-crc]; ends on SIGTERM or SIGINT.
Imports System.Collections.Generic
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text
Imports Mono.Unix
Imports Mono.Unix.Native

Module Splicer
    Declare Function grantpt Lib "libc" (fd As Integer) As Integer
    Declare Function unlockpt Lib "libc" (fd As Integer) As Integer
    Declare Function ptsname Lib "libc" (fd As Integer) As IntPtr
    Declare Function tcgetattr Lib "libc" (fd As Integer, t As Byte()) As Integer
    Declare Sub cfmakeraw Lib "libc" (t As Byte())
    Declare Function tcsetattr Lib "libc" (fd As Integer, act As Integer, t As Byte()) As Integer
    Declare Function c_read Lib "libc" Alias "read" (fd As Integer, buf As Byte(), n As IntPtr) As IntPtr
    Declare Function c_write Lib "libc" Alias "write" (fd As Integer, buf As Byte(), n As IntPtr) As IntPtr

    Dim fd As Integer
    Dim model As String = "S178A", ver As String = "1.00A01", prog As String = "1"
    Dim prompt As String = "SHELL>>", outFile As String
    ' state: 0 shell, 1 receiving blocks, 2 to 4 questions after EOT
    Dim state As Integer, asking As Boolean, nextAsk As Long, nextBlk As Integer, ask As Byte = &H15
    Dim line As New StringBuilder, blk As New List(Of Byte), image As New MemoryStream
    Dim clock As New Diagnostics.Stopwatch

    Sub Main(args As String())
        Dim usb As String = Nothing, product = "PRINENO", com As String = Nothing
        For i = 0 To args.Length - 1
            Select Case args(i)
                Case "-model" : i += 1 : model = args(i)
                Case "-version" : i += 1 : ver = args(i)
                Case "-prog" : i += 1 : prog = args(i)
                Case "-boot" : prompt = "BOOT>>"
                Case "-o" : i += 1 : outFile = args(i)
                Case "-usb" : i += 1 : usb = args(i)
                Case "-product" : i += 1 : product = args(i)
                Case "-com" : i += 1 : com = args(i)
                Case "-crc" : ask = AscW("C"c) ' asks for XMODEM-CRC, so never sends NAK
            End Select
        Next

        fd = Syscall.open("/dev/ptmx", OpenFlags.O_RDWR Or OpenFlags.O_NOCTTY)
        grantpt(fd)
        unlockpt(fd)
        Dim slave = Marshal.PtrToStringAnsi(ptsname(fd))
        ' Holding the slave keeps master reads working while no port is open.
        Dim sfd = Syscall.open(slave, OpenFlags.O_RDWR Or OpenFlags.O_NOCTTY)
        Dim t(255) As Byte
        tcgetattr(sfd, t)
        cfmakeraw(t)
        tcsetattr(sfd, 0, t)

        Dim links As New List(Of String)
        If usb IsNot Nothing Then
            Link(slave, "/dev/ttyUSB" & usb, links)
            Directory.CreateDirectory("/dev/serial/by-id")
            Link("../../ttyUSB" & usb, "/dev/serial/by-id/usb-Splicer_" & product & "_" & prog & "-if00-port0", links)
        End If
        If com IsNot Nothing Then Link(slave, com, links)
        Console.WriteLine("READY " & String.Join(" ", links.ToArray()))

        Dim sigs = {New UnixSignal(Signum.SIGTERM), New UnixSignal(Signum.SIGINT)}
        Dim fds = {New Pollfd With {.fd = fd, .events = PollEvents.POLLIN}}
        Dim buf(4095) As Byte
        Do Until sigs(0).IsSet OrElse sigs(1).IsSet
            If Syscall.poll(fds, 1, 100) > 0 Then
                Dim n = c_read(fd, buf, New IntPtr(buf.Length)).ToInt32()
                For i = 0 To n - 1
                    Take(buf(i))
                Next
            End If
            ' Waiting for the first block: NAK 1 s after "dl", then every 10 s as XMODEM receivers do (one that
            ' crossed the first block would be taken for its answer); C once a second. Give up after 61 s.
            If asking AndAlso clock.ElapsedMilliseconds >= nextAsk Then
                nextAsk += If(ask = &H15, 10000, 1000)
                asking = nextAsk <= 61000
                If asking Then Send(New Byte() {ask}) Else state = 0
            End If
        Loop
        For Each l In links
            Syscall.unlink(l)
        Next
    End Sub

    Sub Link(target As String, name As String, links As List(Of String))
        Syscall.unlink(name)
        Syscall.symlink(target, name)
        links.Add(name)
    End Sub

    Sub Send(b As Byte())
        c_write(fd, b, New IntPtr(b.Length))
    End Sub

    Sub Send(s As String)
        Send(Encoding.ASCII.GetBytes(s))
    End Sub

    Sub Take(b As Byte)
        Select Case state
            Case 0
                If b = 13 Then
                    Command(line.ToString())
                    line.Clear()
                ElseIf b <> 10 Then
                    line.Append(ChrW(b))
                End If
            Case 1
                If blk.Count = 0 AndAlso b = 4 Then
                    Send(New Byte() {6})
                    Send(vbCrLf & "Save programs (y/n)>>")
                    state = 2
                ElseIf blk.Count > 0 OrElse b = 1 Then
                    asking = False
                    blk.Add(b)
                    If blk.Count = 132 Then Block()
                End If
            Case 2, 3
                If b = AscW("y"c) Then
                    Send("y" & vbCrLf & If(state = 2, "Erase program area (y/n)>>", "Write flash (e)>>"))
                    state += 1
                End If
            Case 4
                If b = AscW("e"c) Then
                    File.WriteAllBytes(outFile, image.ToArray())
                    Send("e" & vbCrLf & "Done" & vbCrLf & prompt)
                    state = 0
                End If
        End Select
    End Sub

    ' A block: SOH, number, its complement, 128 data bytes, low byte of their sum.
    Sub Block()
        Dim sum = 0
        For i = 3 To 130
            sum += blk(i)
        Next
        If blk(1) = (nextBlk And 255) AndAlso blk(2) = 255 - blk(1) AndAlso (sum And 255) = blk(131) Then
            image.Write(blk.ToArray(), 3, 128)
            nextBlk += 1
            Send(New Byte() {6})
        Else
            Send(New Byte() {&H15})
        End If
        blk.Clear()
    End Sub

    ' A command line gets the line back with its result, then the prompt.
    Sub Command(l As String)
        Dim c = l.Trim().ToUpperInvariant()
        Dim r = "?"
        If c = "" Then
            Send(vbCrLf & prompt)
            Return
        ElseIf c = "CR" OrElse c = "CHVUC" OrElse c = "RESET" Then
            r = "OK"
        ElseIf c = "VG" Then
            r = ver & " " & model & " OK"
        ElseIf c.StartsWith("PC R ") Then
            r = prog & " OK"
        ElseIf c = "DL" AndAlso outFile IsNot Nothing Then
            image.SetLength(0)
            blk.Clear()
            nextBlk = 1
            asking = True
            nextAsk = 1000
            clock.Restart()
            state = 1
            Return
        ElseIf c = "DL" Then
            r = "NG"
        End If
        Send(l & " " & r & vbCrLf & prompt)
    End Sub
End Module
