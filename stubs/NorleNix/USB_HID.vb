' Stand-in for the NorleNix library's USB HID channel, which cannot be had: the controller's USB
' port carries the same frames as its serial port, so this module sends each report as one frame
' to the controller stand-in's USB channel on this machine and hands back the reply's bytes.
Imports System.Net.Sockets

Namespace NorleNix
    Public Module USB_HID
        Public UsbHost As String = "127.0.0.1"
        Public UsbPort As Integer = 5020
        Private client As TcpClient
        Private ReadOnly received As New List(Of Byte)

        Private Function Channel() As NetworkStream
            If client Is Nothing OrElse Not client.Connected Then
                client = New TcpClient()
                client.Connect(UsbHost, UsbPort)
            End If
            Return client.GetStream()
        End Function

        ''' <summary>Sends one report; returns the number of bytes sent, 0 when the device is absent.</summary>
        Public Function WriteReport(ByVal data() As Byte) As Integer
            Try
                Dim s As NetworkStream = Channel()
                Do While s.DataAvailable
                    s.ReadByte()
                Loop
                received.Clear()
                s.Write(data, 0, data.Length)
                Return data.Length
            Catch ex As Exception
                client = Nothing
                Return 0
            End Try
        End Function

        ''' <summary>True once a reply of buf's length has arrived; its bytes are copied into buf.</summary>
        Public Function ReadReport(ByRef buf() As Byte) As Boolean
            Try
                If client Is Nothing Then Return False
                Dim s As NetworkStream = client.GetStream()
                Do While s.DataAvailable
                    received.Add(CByte(s.ReadByte()))
                Loop
                If received.Count < buf.Length Then
                    Threading.Thread.Sleep(1)
                    Return False
                End If
                received.CopyTo(0, buf, 0, buf.Length)
                received.Clear()
                Return True
            Catch ex As Exception
                client = Nothing
                Return False
            End Try
        End Function
    End Module
End Namespace
