' Stand-in for the SE5000 tool, a device on a serial port that this machine lacks. It opens a
' pseudo-terminal, links it at the path given and answers each frame that the program sends: start
' communication, stop communication and configuration write. It prints every frame in hex.
'   mono SE5000Tool.exe [port, default /dev/ttyUSB0] [the tool's serial, default 123456789]
Module Tool
    Private Const O_RDWR As Integer = 2
    Private Const O_NOCTTY As Integer = &H100

    Private Declare Function posix_openpt Lib "libc" (ByVal flags As Integer) As Integer
    Private Declare Function grantpt Lib "libc" (ByVal fd As Integer) As Integer
    Private Declare Function unlockpt Lib "libc" (ByVal fd As Integer) As Integer
    Private Declare Function ptsname Lib "libc" (ByVal fd As Integer) As IntPtr
    Private Declare Function OpenFile Lib "libc" Alias "open" (ByVal path As String, ByVal flags As Integer) As Integer
    Private Declare Function ReadFile Lib "libc" Alias "read" (ByVal fd As Integer, ByVal buffer As Byte(), ByVal count As IntPtr) As IntPtr
    Private Declare Function WriteFile Lib "libc" Alias "write" (ByVal fd As Integer, ByVal buffer As Byte(), ByVal count As IntPtr) As IntPtr
    Private Declare Function tcgetattr Lib "libc" (ByVal fd As Integer, ByVal termios As Byte()) As Integer
    Private Declare Sub cfmakeraw Lib "libc" (ByVal termios As Byte())
    Private Declare Function tcsetattr Lib "libc" (ByVal fd As Integer, ByVal action As Integer, ByVal termios As Byte()) As Integer
    Private Declare Function symlink Lib "libc" (ByVal target As String, ByVal path As String) As Integer
    Private Declare Function unlink Lib "libc" (ByVal path As String) As Integer

    Function Main(ByVal args() As String) As Integer
        Dim port As String = If(args.Length > 0, args(0), "/dev/ttyUSB0")
        Dim serial As String = If(args.Length > 1, args(1), "123456789")
        Dim master As Integer = posix_openpt(O_RDWR Or O_NOCTTY)
        If master < 0 OrElse grantpt(master) <> 0 OrElse unlockpt(master) <> 0 Then
            Console.Error.WriteLine("no pseudo-terminal")
            Return 1
        End If
        Dim slaveName As String = Runtime.InteropServices.Marshal.PtrToStringAnsi(ptsname(master))
        ' The slave end stays open here, so the program can close and reopen the port, and it is
        ' made raw, so that nothing is echoed or changed on the way.
        Dim slave As Integer = OpenFile(slaveName, O_RDWR Or O_NOCTTY)
        Dim termios(63) As Byte
        tcgetattr(slave, termios)
        cfmakeraw(termios)
        tcsetattr(slave, 0, termios)
        unlink(port)
        If symlink(slaveName, port) <> 0 Then
            Console.Error.WriteLine("cannot link " & port)
            Return 1
        End If
        Console.WriteLine("tool on " & port & " (" & slaveName & "), serial " & serial)

        Dim received As New List(Of Byte)
        Dim chunk(255) As Byte
        Do
            Dim count As Integer = ReadFile(master, chunk, New IntPtr(chunk.Length)).ToInt32()
            If count <= 0 Then Return 0
            received.AddRange(chunk.Take(count))
            ' A frame is its second byte plus 3 bytes long.
            While received.Count >= 2 AndAlso received.Count >= received(1) + 3
                Dim frame() As Byte = received.Take(received(1) + 3).ToArray()
                received.RemoveRange(0, frame.Length)
                Console.WriteLine("<- " & BitConverter.ToString(frame).Replace("-", " "))
                Dim reply() As Byte = Answer(frame, serial)
                If reply Is Nothing Then Continue While
                WriteFile(master, reply, New IntPtr(reply.Length))
                Console.WriteLine("-> " & BitConverter.ToString(reply).Replace("-", " "))
            End While
        Loop
    End Function

    ''' <summary>
    ''' The reply to a frame, with its checksum added; Nothing for a frame the tool doesn't know.
    ''' </summary>
    Private Function Answer(ByVal frame() As Byte, ByVal serial As String) As Byte()
        Dim reply As New List(Of Byte)
        Select Case frame(2)
            Case &H81
                reply.AddRange(New Byte() {&H80, &H3, &HC1, 0, 0})
            Case &H82
                reply.AddRange(New Byte() {&H80, &H1, &HC2})
            Case &H36
                ' A request whose own checksum is wrong is refused with 7F.
                Dim good As Boolean = Checksum(frame, frame.Length - 1) = frame(frame.Length - 1)
                reply.AddRange(New Byte() {&H80, &HE, If(good, &H76, &H7F), &H1, frame(4), frame(5), frame(6)})
                reply.AddRange(Text.Encoding.ASCII.GetBytes(serial))
            Case Else
                Return Nothing
        End Select
        reply.Add(Checksum(reply.ToArray(), reply.Count))
        Return reply.ToArray()
    End Function

    ''' <summary>
    ''' The low byte of the sum of the first count bytes.
    ''' </summary>
    Private Function Checksum(ByVal bytes() As Byte, ByVal count As Integer) As Byte
        Dim sum As Integer = 0
        For i As Integer = 0 To count - 1
            sum += bytes(i)
        Next
        Return CByte(sum And &HFF)
    End Function
End Module
