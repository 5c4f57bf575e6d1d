Imports System.IO.Ports
Imports System.Reflection
Imports System.IO

Public Class ExSerialPort
    Inherits System.IO.Ports.SerialPort

    ' Mono's SerialPort throws NotImplementedException when ReceivedBytesThreshold is set. The
    ' program uses it only as the reply length that it waits for, and no DataReceived handler
    ' reads it, so it is kept here.
    Public Shadows Property ReceivedBytesThreshold() As Integer = 1

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Dim field As FieldInfo = GetType(SerialPort).GetField("internalSerialStream", BindingFlags.Instance Or BindingFlags.NonPublic)
        ' if disposing equals false, the internalSerialStream field
        ' might be disposed before SerialPort itself has finished to dispose.
        ' Look at System.IO.Ports.SerialPort.Dispose(bool disposing) in .net,
        ' it does call Stream.Close() and not call Stream.Dispose
        ' while disposing = false !
        ' Mono's SerialPort has no such field: there is then no stream to check here.
        Dim fieldValue As Stream = If(field Is Nothing, Nothing, DirectCast(field.GetValue(Me), Stream))
        If disposing = False AndAlso (fieldValue IsNot Nothing) Then
            ' if the SerialPort is not disposed by a .Dispose() call
            ' but by the Finalizer (not by user code) ..
            ' --> let's check if the SerialPort internal Stream is
            ' correctely cleaned up
            Try
                ' Invoke Stream.Dispose()
                fieldValue.Dispose()
            Catch ex As Exception
                Console.WriteLine(ex.Message)
            End Try
            GC.Collect()
            ' If no exception happen, this mean:
            ' -> the Stream is now correctely cleaned up
        End If
        ' Invoke Implementation
        MyBase.Dispose(disposing)
    End Sub
End Class
