' Stand-in for the Modbus device that ModbusKom tests: a Modbus TCP device, or an RTU device
' behind a TCP gateway. It is not part of the program; it only answers on 127.0.0.1.
'
' Usage: mono ModbusDevice.exe <port> <tcp|rtu> <slave address>
'
' Coils and holding registers are kept in memory, TableSize of each, all 0 at start. Functions 01
' and 02 read the coils, 03 and 04 the registers, 05, 06 and 16 write them. An address past the
' table gets exception 02, a quantity out of range exception 03, an unknown function exception 01.
' A frame for another slave address, or an RTU frame with a bad CRC, gets no answer.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Public Class ModbusDevice

    Public Const TableSize As Integer = 4096
    Public ReadOnly Coils(TableSize - 1) As Boolean
    Public ReadOnly Registers(TableSize - 1) As Integer
    ''' <summary>The function code of the last request answered.</summary>
    Public LastFunction As Byte

    Private ReadOnly Rtu As Boolean
    Private ReadOnly SlaveAddress As Integer
    Private ReadOnly Listener As TcpListener

    ''' <summary>Port 0 takes a free port; Port tells which after Start.</summary>
    Public Sub New(ByVal Port As Integer, ByVal Rtu As Boolean, ByVal SlaveAddress As Integer)
        Me.Rtu = Rtu
        Me.SlaveAddress = SlaveAddress
        Listener = New TcpListener(IPAddress.Loopback, Port)
    End Sub

    Public ReadOnly Property Port As Integer
        Get
            Return CType(Listener.LocalEndpoint, IPEndPoint).Port
        End Get
    End Property

    Public Sub Start()
        Listener.Start()
        Dim Acceptor As New Thread(AddressOf AcceptClients) With {.IsBackground = True}
        Acceptor.Start()
    End Sub

    Public Sub [Stop]()
        Listener.Stop()
    End Sub

    Private Sub AcceptClients()
        Try
            While True
                Dim Client As TcpClient = Listener.AcceptTcpClient()
                Dim Worker As New Thread(Sub() Serve(Client)) With {.IsBackground = True}
                Worker.Start()
            End While
        Catch ex As Exception
            ' The listener was stopped.
        End Try
    End Sub

    Private Sub Serve(ByVal Client As TcpClient)
        Using Client
            Try
                Dim Stream As NetworkStream = Client.GetStream()
                While True
                    Dim Reply() As Byte = If(Rtu, ServeRtu(Client), ServeTcp(Stream))
                    If Reply IsNot Nothing Then Stream.Write(Reply, 0, Reply.Length)
                End While
            Catch ex As IOException
                ' The master closed the connection.
            End Try
        End Using
    End Sub

    ''' <summary>MBAP header, unit id and PDU in; the reply frame, or Nothing for no answer.</summary>
    Private Function ServeTcp(ByVal Stream As NetworkStream) As Byte()
        Dim Head() As Byte = ReadExactly(Stream, 7)
        Dim Pdu() As Byte = ReadExactly(Stream, ((CInt(Head(4)) << 8) Or Head(5)) - 1)
        If Head(6) <> SlaveAddress Then Return Nothing
        Dim Answer() As Byte = Process(Pdu)
        Dim Frame(Answer.Length + 6) As Byte
        Array.Copy(Head, Frame, 4)
        Frame(4) = (Answer.Length + 1) >> 8
        Frame(5) = (Answer.Length + 1) And &HFF
        Frame(6) = Head(6)
        Array.Copy(Answer, 0, Frame, 7, Answer.Length)
        Return Frame
    End Function

    ''' <summary>
    ''' An RTU frame ends where the line falls silent, as on a serial line: bytes are taken until
    ''' none more arrive for a short while.
    ''' </summary>
    Private Function ServeRtu(ByVal Client As TcpClient) As Byte()
        Dim Frame As New List(Of Byte)(ReadExactly(Client.GetStream(), 1))
        Do
            Thread.Sleep(20)
            If Client.Available = 0 Then Exit Do
            Frame.AddRange(ReadExactly(Client.GetStream(), Client.Available))
        Loop
        If Frame.Count < 4 OrElse Frame(0) <> SlaveAddress OrElse CRC16(Frame, Frame.Count - 2) <> (Frame(Frame.Count - 2) Or (CInt(Frame(Frame.Count - 1)) << 8)) Then Return Nothing
        Dim Reply As New List(Of Byte) From {Frame(0)}
        Reply.AddRange(Process(Frame.GetRange(1, Frame.Count - 3).ToArray()))
        Dim Crc As Integer = CRC16(Reply, Reply.Count)
        Reply.Add(Crc And &HFF)
        Reply.Add(Crc >> 8)
        Return Reply.ToArray()
    End Function

    ''' <summary>The answer PDU to a request PDU.</summary>
    Private Function Process(ByVal Pdu() As Byte) As Byte()
        Dim Func As Byte = Pdu(0)
        LastFunction = Func
        If Func > 6 And Func <> 16 Then Return {Func Or &H80, 1}
        Dim Address As Integer = (CInt(Pdu(1)) << 8) Or Pdu(2)
        Dim Value As Integer = (CInt(Pdu(3)) << 8) Or Pdu(4)

        SyncLock Registers
            Select Case Func
                Case 1 To 4
                    If Value < 1 Or Value > IIf(Func <= 2, 2000, 125) Then Return {Func Or &H80, 3}
                    If Address + Value > TableSize Then Return {Func Or &H80, 2}
                    Dim Data As New List(Of Byte) From {Func, 0}
                    For i = 0 To Value - 1
                        If Func <= 2 Then
                            If i Mod 8 = 0 Then Data.Add(0)
                            If Coils(Address + i) Then Data(Data.Count - 1) = Data(Data.Count - 1) Or (1 << (i Mod 8))
                        Else
                            Data.Add(Registers(Address + i) >> 8)
                            Data.Add(Registers(Address + i) And &HFF)
                        End If
                    Next
                    Data(1) = Data.Count - 2
                    Return Data.ToArray()
                Case 5
                    If Address >= TableSize Then Return {Func Or &H80, 2}
                    If Value <> &HFF00 And Value <> 0 Then Return {Func Or &H80, 3}
                    Coils(Address) = (Value = &HFF00)
                Case 6
                    If Address >= TableSize Then Return {Func Or &H80, 2}
                    Registers(Address) = Value
                Case 16
                    If Value < 1 Or Value > 123 Or Pdu(5) <> Value * 2 Then Return {Func Or &H80, 3}
                    If Address + Value > TableSize Then Return {Func Or &H80, 2}
                    For i = 0 To Value - 1
                        Registers(Address + i) = (CInt(Pdu(6 + 2 * i)) << 8) Or Pdu(7 + 2 * i)
                    Next
            End Select
        End SyncLock
        ' The writes answer with the echo of their address and value or quantity.
        Return Pdu.Take(5).ToArray()
    End Function

    Private Shared Function ReadExactly(ByVal Stream As NetworkStream, ByVal Count As Integer) As Byte()
        Dim Buffer(Count - 1) As Byte
        Dim Done As Integer = 0
        While Done < Count
            Dim Got As Integer = Stream.Read(Buffer, Done, Count - Done)
            If Got = 0 Then Throw New IOException("Connection closed")
            Done += Got
        End While
        Return Buffer
    End Function

    Private Shared Function CRC16(ByVal Data As IList(Of Byte), ByVal Length As Integer) As Integer
        Dim Crc As Integer = &HFFFF
        For i = 0 To Length - 1
            Crc = Crc Xor Data(i)
            For b = 1 To 8
                Crc = IIf((Crc And 1) = 1, (Crc >> 1) Xor &HA001, Crc >> 1)
            Next
        Next
        Return Crc
    End Function

End Class

Module Program

    Sub Main(ByVal Args() As String)
        If Args.Length < 3 Then
            Console.WriteLine("Usage: ModbusDevice <port> <tcp|rtu> <slave address>")
            Environment.Exit(1)
        End If
        Dim Device As New ModbusDevice(CInt(Args(0)), Args(1).ToLower() = "rtu", CInt(Args(2)))
        Device.Start()
        Console.WriteLine("Modbus device stand-in on 127.0.0.1:" & Device.Port & ", " & Args(1).ToLower() & " framing, slave address " & Args(2) & ". Ctrl+C ends it.")
        Thread.Sleep(Timeout.Infinite)
    End Sub

End Module
