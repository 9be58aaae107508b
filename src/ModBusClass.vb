Imports System.IO
Imports System.Net.Sockets

''' <summary>
''' Modbus master. Each worker method runs a list of items on its own thread, one request per
''' item to GateWayIP:Port over TCP, and raises its event once when the list is done.
''' </summary>
''' <remarks>
''' DeviceTypeID 1 and 3 talk Modbus TCP (MBAP header, unit id = SlaveAddress), 2 and 4 send RTU
''' frames (slave address + PDU + CRC-16) over the TCP connection to a gateway. Types 3 and 4 write
''' registers with function 16 in place of 06.
''' SumResultCode: 0 every request answered, -1 no connection, -2 no whole answer within TimeOut,
''' -3 an answer that does not fit the request, -(100 + code) a Modbus exception answer.
''' </remarks>
Public Class ModBusClass

#Region "    Types"

    Public Class Device
        Public DeviceID As Integer
        Public DeviceTypeID As Integer
        Public GateWayIP As String
        Public Port As Integer
        Public NumberOfAttempt As Integer
        Public TimeOut As Integer
        Public SlaveAddress As Integer
    End Class

    Public Class ReadDevice
        Inherits Device
        Public StartRegister As Integer
        Public NumberRegister As Integer
        ''' <summary>1 Coil Status, 2 Input Status, 3 Holding Register, 4 Input Register</summary>
        Public TypeRegister As Integer
    End Class

    Public Class SetDevice
        Inherits Device
        Public SetRegister As Integer
        Public SetRegValue As Integer
        ''' <summary>5 Force Single Coil, 6 Preset Register</summary>
        Public TypeRegister As Integer
    End Class

    Public Class SetDeviceBit
        Inherits Device
        Public SetRegister As Integer
        Public SetBit As Integer
        Public SetRegBitValue As Integer
    End Class

    ''' <summary>Quality 0 is good, 1 bad.</summary>
    Public Class ReadDeviceResult
        Public RegisterAddress As Integer
        Public RegValue As Integer
        Public Quality As Integer
        Public TypeRegister As Integer
    End Class

    Public Class SetDeviceResult
        Public RegisterAddress As Integer
        Public Quality As Integer
        Public TypeRegister As Integer
    End Class

    Public Class SetDeviceBitResult
        Public RegisterAddress As Integer
        Public RegBit As Integer
        Public Quality As Integer
        Public TypeRegister As Integer
    End Class

#End Region

    Public Event ReadRegistersThreadComplete(ByVal DeviceID As Integer, ByVal ReadResult As List(Of ReadDeviceResult), ByVal SumResultCode As Integer, ByVal MessageErrorNumber As Integer, ByVal SentMessageNumber As Integer)
    Public Event SetRegistersThreadComplete(ByVal DeviceID As Integer, ByVal QuantityID As Integer, ByVal SetResult As List(Of SetDeviceResult), ByVal SumResultCode As Integer, ByVal MessageErrorNumber As Integer, ByVal SentMessageNumber As Integer)
    Public Event SetRegistersBitThreadComplete(ByVal DeviceID As Integer, ByVal QuantityID As Integer, ByVal SetResult As List(Of SetDeviceBitResult), ByVal SumResultCode As Integer, ByVal MessageErrorNumber As Integer, ByVal SentMessageNumber As Integer)

    Private TransactionID As Integer = 0

#Region "    Worker methods"

    ''' <summary>
    ''' Reads a List(Of ReadDevice). Each item gives NumberRegister results, one address each from
    ''' StartRegister on; coils and inputs read as 0 or 1.
    ''' </summary>
    Public Sub ReadModBusRegister(ByVal DeviceList As Object)
        Dim Devices As List(Of ReadDevice) = DeviceList
        Dim ReadResult As New List(Of ReadDeviceResult)
        Dim SumResultCode, MessageErrorNumber, SentMessageNumber, DeviceID As Integer

        For Each Dev In Devices
            DeviceID = Dev.DeviceID
            Dim Code As Integer
            Dim Answer() As Byte = Request(Dev, RequestPdu(Dev.TypeRegister, Dev.StartRegister, Dev.NumberRegister), Code, MessageErrorNumber, SentMessageNumber)
            If Code < 0 Then SumResultCode = Code

            For i = 0 To Dev.NumberRegister - 1
                Dim Value As Integer = 0
                If Answer IsNot Nothing Then
                    If Dev.TypeRegister <= 2 Then
                        Value = (Answer(2 + i \ 8) >> (i Mod 8)) And 1
                    Else
                        Value = (CInt(Answer(2 + 2 * i)) << 8) Or Answer(3 + 2 * i)
                    End If
                End If
                ReadResult.Add(New ReadDeviceResult() With {.RegisterAddress = Dev.StartRegister + i, .RegValue = Value, .Quality = IIf(Answer Is Nothing, 1, 0), .TypeRegister = Dev.TypeRegister})
            Next
        Next

        RaiseEvent ReadRegistersThreadComplete(DeviceID, ReadResult, SumResultCode, MessageErrorNumber, SentMessageNumber)
    End Sub

    ''' <summary>
    ''' Writes a List(Of SetDevice): TypeRegister 5 forces a coil (1 sends FF00, 0 sends 0000), 6
    ''' presets a register.
    ''' </summary>
    Public Sub SetModBusRegister(ByVal DeviceList As Object)
        Dim Devices As List(Of SetDevice) = DeviceList
        Dim SetResult As New List(Of SetDeviceResult)
        Dim SumResultCode, MessageErrorNumber, SentMessageNumber, DeviceID As Integer

        For Each Dev In Devices
            DeviceID = Dev.DeviceID
            Dim Code As Integer
            Dim Pdu() As Byte
            If Dev.TypeRegister = 5 Then
                Pdu = RequestPdu(5, Dev.SetRegister, IIf(Dev.SetRegValue = 0, 0, &HFF00))
            Else
                Pdu = RegisterWritePdu(Dev, Dev.SetRegister, Dev.SetRegValue)
            End If
            Dim Answer() As Byte = Request(Dev, Pdu, Code, MessageErrorNumber, SentMessageNumber)
            If Code < 0 Then SumResultCode = Code

            SetResult.Add(New SetDeviceResult() With {.RegisterAddress = Dev.SetRegister, .Quality = IIf(Answer Is Nothing, 1, 0), .TypeRegister = Dev.TypeRegister})
        Next

        RaiseEvent SetRegistersThreadComplete(DeviceID, 0, SetResult, SumResultCode, MessageErrorNumber, SentMessageNumber)
    End Sub

    ''' <summary>
    ''' Writes one bit of a holding register for each SetDeviceBit: the register is read (03), bit
    ''' SetBit is set or cleared after SetRegBitValue, and the word is written back.
    ''' </summary>
    Public Sub SetModBusRegisterBit(ByVal DeviceList As Object)
        Dim Devices As List(Of SetDeviceBit) = DeviceList
        Dim SetResult As New List(Of SetDeviceBitResult)
        Dim SumResultCode, MessageErrorNumber, SentMessageNumber, DeviceID As Integer

        For Each Dev In Devices
            DeviceID = Dev.DeviceID
            Dim Code As Integer
            Dim Answer() As Byte = Request(Dev, RequestPdu(3, Dev.SetRegister, 1), Code, MessageErrorNumber, SentMessageNumber)

            If Answer IsNot Nothing Then
                Dim Word As Integer = (CInt(Answer(2)) << 8) Or Answer(3)
                If Dev.SetRegBitValue = 0 Then
                    Word = Word And Not (1 << Dev.SetBit)
                Else
                    Word = Word Or (1 << Dev.SetBit)
                End If
                Answer = Request(Dev, RegisterWritePdu(Dev, Dev.SetRegister, Word), Code, MessageErrorNumber, SentMessageNumber)
            End If
            If Code < 0 Then SumResultCode = Code

            SetResult.Add(New SetDeviceBitResult() With {.RegisterAddress = Dev.SetRegister, .RegBit = Dev.SetBit, .Quality = IIf(Answer Is Nothing, 1, 0), .TypeRegister = 6})
        Next

        RaiseEvent SetRegistersBitThreadComplete(DeviceID, 0, SetResult, SumResultCode, MessageErrorNumber, SentMessageNumber)
    End Sub

#End Region

#Region "    Private Function"

    ''' <summary>
    ''' Function code, address and one 16-bit word (a quantity or a value), high bytes first.
    ''' </summary>
    Private Function RequestPdu(ByVal FunctionCode As Integer, ByVal Address As Integer, ByVal Word As Integer) As Byte()
        Return New Byte() {FunctionCode, Address >> 8, Address And &HFF, (Word >> 8) And &HFF, Word And &HFF}
    End Function

    ''' <summary>
    ''' Function 06 for one register, or 16 with a single register for DeviceTypeID 3 and 4.
    ''' </summary>
    Private Function RegisterWritePdu(ByVal Dev As Device, ByVal Register As Integer, ByVal Value As Integer) As Byte()
        If Dev.DeviceTypeID = 3 Or Dev.DeviceTypeID = 4 Then
            Return RequestPdu(16, Register, 1).Concat(New Byte() {2, (Value >> 8) And &HFF, Value And &HFF}).ToArray()
        End If
        Return RequestPdu(6, Register, Value)
    End Function

    ''' <summary>
    ''' Sends Pdu with up to NumberOfAttempt tries and returns the answer's PDU, or Nothing with
    ''' the failure in Code. An exception answer is final and is not tried again.
    ''' </summary>
    Private Function Request(ByVal Dev As Device, ByVal Pdu() As Byte, ByRef Code As Integer, ByRef MessageErrorNumber As Integer, ByRef SentMessageNumber As Integer) As Byte()
        For Attempt = 1 To Math.Max(Dev.NumberOfAttempt, 1)
            Dim Answer() As Byte = Nothing
            Code = Exchange(Dev, Pdu, Answer, SentMessageNumber)
            If Code = 0 Then Return Answer
            MessageErrorNumber += 1
            If Code <= -100 Then Exit For
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' One try: connects, sends one frame and waits at most TimeOut ms for the whole answer.
    ''' </summary>
    Private Function Exchange(ByVal Dev As Device, ByVal Pdu() As Byte, ByRef Answer() As Byte, ByRef SentMessageNumber As Integer) As Integer
        Dim Rtu As Boolean = (Dev.DeviceTypeID = 2 Or Dev.DeviceTypeID = 4)
        Dim Watch As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()
        Dim Client As New TcpClient()

        Try
            Try
                Dim Connecting As IAsyncResult = Client.BeginConnect(Dev.GateWayIP, Dev.Port, Nothing, Nothing)
                If Not Connecting.AsyncWaitHandle.WaitOne(Dev.TimeOut) Then Return -1
                Client.EndConnect(Connecting)
            Catch ex As Exception
                Return -1
            End Try

            Dim Stream As NetworkStream = Client.GetStream()
            Dim Frame() As Byte
            Dim ID As Integer = Threading.Interlocked.Increment(TransactionID) And &HFFFF

            If Rtu Then
                ReDim Frame(Pdu.Length + 2)
                Frame(0) = Dev.SlaveAddress
                Array.Copy(Pdu, 0, Frame, 1, Pdu.Length)
                Dim Crc As Integer = CRC16(Frame, Pdu.Length + 1)
                Frame(Pdu.Length + 1) = Crc And &HFF
                Frame(Pdu.Length + 2) = Crc >> 8
            Else
                ReDim Frame(Pdu.Length + 6)
                Frame(0) = ID >> 8
                Frame(1) = ID And &HFF
                Frame(4) = (Pdu.Length + 1) >> 8
                Frame(5) = (Pdu.Length + 1) And &HFF
                Frame(6) = Dev.SlaveAddress
                Array.Copy(Pdu, 0, Frame, 7, Pdu.Length)
            End If

            Stream.Write(Frame, 0, Frame.Length)
            SentMessageNumber += 1

            If Rtu Then
                Dim Whole() As Byte = ReadBytes(Client, 2, Watch, Dev.TimeOut)
                Dim Rest As Integer
                If Whole(1) = (Pdu(0) Or &H80) Then
                    Rest = 3
                ElseIf Whole(1) = Pdu(0) And Pdu(0) <= 4 Then
                    Whole = Whole.Concat(ReadBytes(Client, 1, Watch, Dev.TimeOut)).ToArray()
                    Rest = Whole(2) + 2
                ElseIf Whole(1) = Pdu(0) Then
                    Rest = 6
                Else
                    Return -3
                End If
                Whole = Whole.Concat(ReadBytes(Client, Rest, Watch, Dev.TimeOut)).ToArray()
                Dim Crc As Integer = CRC16(Whole, Whole.Length - 2)
                If Whole(0) <> Dev.SlaveAddress Or Whole(Whole.Length - 2) <> (Crc And &HFF) Or Whole(Whole.Length - 1) <> (Crc >> 8) Then Return -3
                Answer = Whole.Skip(1).Take(Whole.Length - 3).ToArray()
            Else
                Dim Head() As Byte = ReadBytes(Client, 7, Watch, Dev.TimeOut)
                Dim Length As Integer = (CInt(Head(4)) << 8) Or Head(5)
                If Head(0) <> (ID >> 8) Or Head(1) <> (ID And &HFF) Or Head(2) <> 0 Or Head(3) <> 0 Or Head(6) <> Dev.SlaveAddress Or Length < 2 Then Return -3
                Answer = ReadBytes(Client, Length - 1, Watch, Dev.TimeOut)
            End If

            Return CheckAnswer(Pdu, Answer)

        Catch ex As Exception
            ' A read that timed out or a connection closed before the whole answer came.
            Return -2
        Finally
            Client.Close()
        End Try
    End Function

    ''' <summary>
    ''' Reads exactly Count bytes before TimeOut ms have passed on Watch, else throws.
    ''' </summary>
    Private Function ReadBytes(ByVal Client As TcpClient, ByVal Count As Integer, ByVal Watch As Diagnostics.Stopwatch, ByVal TimeOut As Integer) As Byte()
        Dim Buffer(Count - 1) As Byte
        Dim Done As Integer = 0
        While Done < Count
            Dim Remaining As Long = TimeOut - Watch.ElapsedMilliseconds
            If Remaining <= 0 Then Throw New TimeoutException()
            Client.ReceiveTimeout = Remaining
            Dim Got As Integer = Client.GetStream().Read(Buffer, Done, Count - Done)
            If Got = 0 Then Throw New IOException("Connection closed")
            Done += Got
        End While
        Return Buffer
    End Function

    ''' <summary>
    ''' 0 when Answer fits Pdu: the same function, the byte count that the read asked for, or the
    ''' echo of a write's address and value. -(100 + code) for an exception answer, else -3.
    ''' </summary>
    Private Function CheckAnswer(ByVal Pdu() As Byte, ByVal Answer() As Byte) As Integer
        If Answer.Length = 2 And Answer(0) = (Pdu(0) Or &H80) Then Return -(100 + Answer(1))
        If Answer(0) <> Pdu(0) Then Return -3
        If Pdu(0) <= 4 Then
            Dim Quantity As Integer = (CInt(Pdu(3)) << 8) Or Pdu(4)
            Dim Bytes As Integer = IIf(Pdu(0) <= 2, (Quantity + 7) \ 8, Quantity * 2)
            If Answer.Length <> Bytes + 2 Or Answer(1) <> Bytes Then Return -3
        ElseIf Answer.Length <> 5 OrElse Not Answer.Take(5).SequenceEqual(Pdu.Take(5)) Then
            Return -3
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Modbus RTU CRC-16 (polynomial A001, start FFFF) of the first Length bytes; the low byte is
    ''' sent first.
    ''' </summary>
    Private Function CRC16(ByVal Data() As Byte, ByVal Length As Integer) As Integer
        Dim Crc As Integer = &HFFFF
        For i = 0 To Length - 1
            Crc = Crc Xor Data(i)
            For b = 1 To 8
                If (Crc And 1) = 1 Then
                    Crc = (Crc >> 1) Xor &HA001
                Else
                    Crc = Crc >> 1
                End If
            Next
        Next
        Return Crc
    End Function

#End Region

End Class
