''' <summary>
''' Event data carrying a byte buffer; Buffer returns the very array the constructor received.
''' </summary>
Public Class CommsEventArgs
    Inherits System.EventArgs
    Private myBuffer() As Byte
    Public Sub New(ByVal buffer() As Byte)
        myBuffer = buffer
    End Sub

    Public ReadOnly Property Buffer() As Byte()
        Get
            Return myBuffer
        End Get
    End Property
End Class
