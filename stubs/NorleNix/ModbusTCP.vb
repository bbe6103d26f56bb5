' Stand-in for the NorleNix library's Modbus TCP client, which cannot be had: a plain client
' written from the calls the HAT9420LT program makes (connect, one request at a time, poll for the
' reply's data).
Imports System.Net.Sockets
Imports System.Threading

Namespace NorleNix
    Public Class ModbusTCP
        Private ReadOnly host As String
        Private ReadOnly port As Integer
        Private client As TcpClient
        Private stream As NetworkStream
        Private transaction As UShort
        Private ReadOnly lockObj As New Object

        Public AsynConnecting As Boolean
        Public ReadSuccess As Boolean
        Public ReadData() As Byte

        Public Sub New(ByVal ip As String, ByVal port As Integer)
            Me.host = ip
            Me.port = port
        End Sub

        Public ReadOnly Property Connected As Boolean
            Get
                Return client IsNot Nothing AndAlso client.Connected AndAlso Not AsynConnecting
            End Get
        End Property

        ''' <summary>Starts connecting in the background; Connected turns True once it is done.</summary>
        Public Function Connect() As Boolean
            Try
                client = New TcpClient()
                AsynConnecting = True
                client.BeginConnect(host, port, AddressOf ConnectDone, client)
                Return True
            Catch ex As Exception
                AsynConnecting = False
                Return False
            End Try
        End Function

        Private Sub ConnectDone(ByVal ar As IAsyncResult)
            Dim c As TcpClient = CType(ar.AsyncState, TcpClient)
            Try
                c.EndConnect(ar)
                stream = c.GetStream()
                Dim t As New Thread(AddressOf ReceiveLoop)
                t.IsBackground = True
                t.Start(c)
            Catch ex As Exception
                '连接失败：主定时器下一轮重新打开端口
                Common.Com_Refresh = True
            End Try
            AsynConnecting = False
        End Sub

        Public Sub DisConnect()
            Try
                If client IsNot Nothing Then client.Close()
            Catch ex As Exception
            End Try
            client = Nothing
            stream = Nothing
        End Sub

        ''' <summary>
        ''' Sends one request. Functions 1 and 3 read DataLen items from StartAddr; 5 and 6 write the
        ''' value DataLen; 9 and 10 carry the serial frame in Frame, sent without its address and CRC.
        ''' </summary>
        Public Sub WriteAsyncData(ByVal StartAddr As UInt64, ByVal DataLen As UInt16, ByVal FunNum As Byte, ByVal Frame() As Byte)
            Dim pdu() As Byte
            If FunNum = 9 Or FunNum = 10 Then
                ReDim pdu(Frame.Length - 4)
                Array.Copy(Frame, 1, pdu, 0, pdu.Length)
            Else
                pdu = New Byte() {FunNum, (StartAddr >> 8) And 255, StartAddr And 255, DataLen >> 8, DataLen And 255}
            End If
            SyncLock lockObj
                ReadSuccess = False
                ReadData = Nothing
                transaction = CUShort((transaction + 1) Mod 65536)
            End SyncLock
            Dim frameOut(6 + pdu.Length) As Byte
            frameOut(0) = transaction >> 8 : frameOut(1) = transaction And 255
            frameOut(4) = (pdu.Length + 1) >> 8 : frameOut(5) = (pdu.Length + 1) And 255
            frameOut(6) = ModbusUnit
            Array.Copy(pdu, 0, frameOut, 7, pdu.Length)
            Try
                stream.Write(frameOut, 0, frameOut.Length)
            Catch ex As Exception
                DisConnect()
            End Try
        End Sub

        Private ReadOnly Property ModbusUnit As Byte
            Get
                Return Common.ModAddr
            End Get
        End Property

        Private Sub ReceiveLoop(ByVal state As Object)
            Dim c As TcpClient = CType(state, TcpClient)
            Try
                Dim s As NetworkStream = c.GetStream()
                Do
                    Dim head(6) As Byte
                    If Not ReadFully(s, head) Then Exit Do
                    Dim len As Integer = head(4) * 256 + head(5) - 1
                    Dim pdu(len - 1) As Byte
                    If Not ReadFully(s, pdu) Then Exit Do
                    Dim tid As UShort = head(0) * 256 + head(1)
                    Dim data() As Byte
                    Select Case pdu(0)
                        Case 1, 3, 4
                            ReDim data(pdu(1) - 1)
                            Array.Copy(pdu, 2, data, 0, data.Length)
                        Case 5, 6
                            data = New Byte() {pdu(3), pdu(4)}
                        Case Else
                            data = pdu
                    End Select
                    SyncLock lockObj
                        If tid = transaction Then
                            ReadData = data
                            ReadSuccess = (pdu(0) And &H80) = 0
                        End If
                    End SyncLock
                Loop
            Catch ex As Exception
            End Try
            Try
                c.Close()
            Catch ex As Exception
            End Try
            Common.Com_Refresh = True
        End Sub

        Private Shared Function ReadFully(ByVal s As NetworkStream, ByVal buf() As Byte) As Boolean
            Dim got As Integer = 0
            Do While got < buf.Length
                Dim n As Integer = s.Read(buf, got, buf.Length - got)
                If n <= 0 Then Return False
                got += n
            Loop
            Return True
        End Function
    End Class
End Namespace
