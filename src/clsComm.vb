' Finds a serial device by probing each port except COM1. OpenComm opens each port at 115200 8N1,
' then CommSearch sends StartCommSend and waits up to one second, timed by a Tick handler that
' sets exitFlag. A reply matching one of two byte patterns keeps that port in mySerialPort, sets
' Activated by pattern, sends StopCommSend and closes the port. Every other port that was opened
' is disposed, and Dispose releases only the kept port.
Option Strict Off
Option Explicit On

Imports System.IO.Ports

Public Class clsComm
    Implements IDisposable

    Public Shared StartCommSend As Byte() = {&H81, &H1, &H81, &H3}
    Public Shared StopCommSend As Byte() = {&H80, &H1, &H82, &H3}
    Protected disposed As Boolean = False
    Private myTimer As New Timer
    ''' <summary>
    ''' Shared by the Tick handler, which sets it after one second, and CommSearch's wait loop,
    ''' which clears it for each port and polls it.
    ''' </summary>
    Private exitFlag As Boolean = False
    ''' <summary>
    ''' Candidate ports from the latest scan, indexed like the GetPortNames result; entries for
    ''' skipped or unopenable ports stay Nothing.
    ''' </summary>
    Private serialPorts As ExSerialPort()
    Private mySerialPort As ExSerialPort = Nothing
    Private myActivated As Boolean = False


    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposed Then
            If disposing Then
                'do custom disposing
                If mySerialPort IsNot Nothing Then mySerialPort.Dispose()

            End If

        End If
        Me.disposed = True
    End Sub


    Public ReadOnly Property ExSerialPort() As ExSerialPort
        Get
            Return mySerialPort
        End Get
    End Property

    ''' <summary>
    ''' CommSearch sets it from the reply pattern: True for 00 00 44 and False for FF FF 42. It is
    ''' not reset before a scan.
    ''' </summary>
    Public Property Activated() As Boolean
        Get
            Return myActivated
        End Get
        Set(ByVal Value As Boolean)
            myActivated = Value
        End Set
    End Property

    Public Sub CommSearch()

        ' Any exception ends the scan without propagating, leaving mySerialPort and Activated as
        ' they were at that point.
        Try


            'Enumerate through ports for the right one, 
            Dim portNames() As String = IO.Ports.SerialPort.GetPortNames()
            Dim portName As String
            serialPorts = New ExSerialPort(portNames.Length) {}

            For index As Integer = 0 To portNames.Length - 1
                portName = portNames(index)
                If portName <> "COM1" Then

                    serialPorts(index) = OpenComm(portName)

                    If serialPorts(index) Is Nothing Then Continue For

                    serialPorts(index).Write(StartCommSend, 0, StartCommSend.Length)
                    ' Holds ReceivedBytesThreshold + 1 bytes, which is 7 with the threshold of 6
                    ' from OpenComm; Read fills indices 0 to 5.
                    Dim receivedBuff(serialPorts(index).ReceivedBytesThreshold) As Byte
                    Dim receivedFlag As Boolean = False
                    exitFlag = False
                    ' Removing first keeps one handler attached however many ports are probed;
                    ' stop-then-enable restarts the one-second countdown for this port.
                    RemoveHandler myTimer.Tick, AddressOf TimerEventProcessor
                    AddHandler myTimer.Tick, AddressOf TimerEventProcessor

                    myTimer.Stop()
                    myTimer.Interval = 1000
                    myTimer.Enabled = True

                    ' Busy-waits until the reply is buffered or the timer fires; DoEvents is
                    ' needed because Tick is raised through this thread's message loop.
                    While Not receivedFlag And Not exitFlag
                        Threading.Thread.Sleep(1)
                        System.Windows.Forms.Application.DoEvents()

                        If serialPorts(index).BytesToRead >= serialPorts(index).ReceivedBytesThreshold Then
                            receivedFlag = True
                        End If
                    End While

                    If receivedFlag Then

                        ' Takes only the threshold's worth of bytes and discards anything further,
                        ' so extra reply bytes are dropped.
                        serialPorts(index).Read(receivedBuff, 0, serialPorts(index).ReceivedBytesThreshold)
                        serialPorts(index).DiscardInBuffer()
                        ' Byte 0 must be &H80 and bytes 1 and 2 must be &H03 &HC1; byte 3 then
                        ' picks the branch, &H00 needing &H00 &H44 &H00 and &HFF needing &HFF &H42
                        ' &H00 in bytes 4 to 6.
                        If receivedBuff(0) = &H80 Then
                            If receivedBuff(1) = &H3 AndAlso receivedBuff(2) = &HC1 Then

                                If receivedBuff(3) = &H0 Then
                                    If receivedBuff(4) = &H0 AndAlso receivedBuff(5) = &H44 AndAlso receivedBuff(6) = &H0 Then
                                        ' On a match the port is kept, Activated is set to True,
                                        ' the stop command is sent and the port is closed, so
                                        ' callers must reopen it; later ports are never probed.
                                        mySerialPort = serialPorts(index)
                                        myActivated = True
                                        serialPorts(index).Write(StopCommSend, 0, StopCommSend.Length)
                                        serialPorts(index).Close()
                                        Exit For

                                    Else
                                        serialPorts(index).Dispose()
                                        Continue For
                                    End If
                                ElseIf receivedBuff(3) = &HFF Then
                                    If receivedBuff(4) = &HFF AndAlso receivedBuff(5) = &H42 AndAlso receivedBuff(6) = &H0 Then
                                        mySerialPort = serialPorts(index)
                                        myActivated = False
                                        serialPorts(index).Write(StopCommSend, 0, StopCommSend.Length)
                                        serialPorts(index).Close()
                                        Exit For

                                    Else
                                        serialPorts(index).Dispose()
                                        Continue For
                                    End If
                                Else
                                    serialPorts(index).Dispose()
                                    Continue For
                                End If
                            Else
                                serialPorts(index).Dispose()
                                Continue For
                            End If

                        Else
                            serialPorts(index).Dispose()
                            Continue For
                        End If


                    Else
                        ' With no reply within the second, the port is disposed and the next one
                        ' is tried.
                        serialPorts(index).Dispose()
                        Continue For

                    End If

                End If


            Next


        Catch ex As Exception
        End Try



    End Sub

    ''' <summary>
    ''' Opens a port at 115200 baud, 8N1, returning Nothing when Open throws or the port already
    ''' reports being open.
    ''' </summary>
    Private Function OpenComm(ByVal portName As String) As ExSerialPort
        Dim mySerialPort As New ExSerialPort()

        mySerialPort.Encoding = System.Text.Encoding.GetEncoding(28591)

        mySerialPort.PortName = portName
        mySerialPort.BaudRate = 115200
        mySerialPort.DataBits = 8
        mySerialPort.Parity = Parity.None
        mySerialPort.StopBits = StopBits.One
        mySerialPort.ReceivedBytesThreshold = 6


        If Not (mySerialPort.IsOpen) Then
            Try
                mySerialPort.Open()
            Catch ex As Exception
                mySerialPort.Dispose()
                mySerialPort = Nothing

            End Try
        Else
            mySerialPort.Dispose()
            mySerialPort = Nothing
        End If

        Return mySerialPort
    End Function

    ' Define the event handler.
    Private Overloads Sub TimerEventProcessor(ByVal myObject As Object, ByVal myEventArgs As EventArgs)
        ' Ends CommSearch's current wait loop and stops the timer so that it fires once per port.
        exitFlag = True
        myTimer.Enabled = False

        myTimer.Stop()
    End Sub

    Public Overloads Sub Dispose() Implements System.IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
End Class
