Imports ModbusKom.ModBusClass

''' <summary>The reading and writing jobs, run from MTForm against the device stand-in.</summary>
Public Class DeviceJobTests
    Implements IDisposable

    ''' <summary>
    ''' Each test that starts a device keeps it here, so Dispose stops it even when an assertion has
    ''' already failed.
    ''' </summary>
    Private Device As ModbusDevice.ModbusDevice

    Public Sub Dispose() Implements IDisposable.Dispose
        If Device IsNot Nothing Then Device.Stop()
    End Sub

    <Theory>
    <InlineData(0, False)>
    <InlineData(1, True)>
    Public Sub ReadShowsEachAddressWithItsValue(ByVal DeviceType As Integer, ByVal Rtu As Boolean)
        Device = StartDevice(Rtu, 5)
        ' The device's Registers table answers both holding and input register reads, and its
        ' Coils table answers input status reads, as the expected lines show for register 11 and
        ' for address 2.
        Device.Registers(10) = 1234
        Device.Registers(11) = 65535
        Device.Coils(2) = True
        Using Form As MTForm = ShowForm()
            Connect(Form, Device.Port, 5, DeviceType)
            ' TP index 2 reads holding registers, index 1 input statuses and index 3 input
            ' registers, matching the Type field of each line below.
            Form.SR1.Value = 10 : Form.N1.Value = 2 : Form.TP1.SelectedIndex = 2
            Form.CheckBox2.Checked = True : Form.SR2.Value = 0 : Form.N2.Value = 3 : Form.TP2.SelectedIndex = 1
            Form.CheckBox3.Checked = True : Form.SR3.Value = 11 : Form.N3.Value = 1 : Form.TP3.SelectedIndex = 3
            RunAndWait(Form, Form.Button1)

            Assert.Equal({"Address:10 ;Value:1234 ;Quality:Good ;Type:Holding Register",
                          "Address:11 ;Value:65535 ;Quality:Good ;Type:Holding Register",
                          "Address:0 ;Value:0 ;Quality:Good ;Type:Input Status",
                          "Address:1 ;Value:0 ;Quality:Good ;Type:Input Status",
                          "Address:2 ;Value:1 ;Quality:Good ;Type:Input Status",
                          "Address:11 ;Value:65535 ;Quality:Good ;Type:Input Register"}, Lines(Form.ListBox1))
            ' The three blocks cost one frame each; a single click is one run that starts and
            ' stops once.
            Assert.Equal({"3", "0", "1", "1"}, {Form.FramesSent.Text, Form.Errors.Text, Form.Thread_Start.Text, Form.Thread_Stop.Text})
            Assert.Empty(Form.ListBox2.Items)
        End Using
    End Sub

    <Fact>
    Public Sub AutoRefreshReadsUntilUnchecked()
        Device = StartDevice(False, 1)
        Using Form As MTForm = ShowForm()
            Connect(Form, Device.Port, 1)
            ' With a 500 ms period, three finished runs prove the repeat is working.
            Form.RefTime.Value = 500
            Form.AutoRead.Checked = True
            PumpUntil(Function() Val(Form.Thread_Stop.Text) >= 3)
            Form.AutoRead.Checked = False
            ' After unchecking, the run already in progress may still finish, so the counts are
            ' taken only once start and stop agree.
            PumpUntil(Function() Form.Thread_Start.Text = Form.Thread_Stop.Text)
            Dim Runs As String = Form.Thread_Start.Text
            Dim Watch As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()
            ' 1.5 s is three periods; no new run may start in that time.
            PumpUntil(Function() Watch.ElapsedMilliseconds > 1500)
            Assert.Equal(Runs, Form.Thread_Start.Text)
        End Using
    End Sub

    <Theory>
    <InlineData(0, False, 6)>
    <InlineData(2, False, 16)>
    <InlineData(3, True, 16)>
    Public Sub WriteSetsCoilAndRegister(ByVal DeviceType As Integer, ByVal Rtu As Boolean, ByVal RegisterFunction As Byte)
        Device = StartDevice(Rtu, 1)
        Using Form As MTForm = ShowForm()
            Connect(Form, Device.Port, 1, DeviceType)
            ' WT index 0 writes a coil, listed as Type 5, and index 1 writes a register, listed as
            ' Type 6.
            Form.WT1.SelectedIndex = 0 : Form.WR1.Value = 4 : Form.V1.Value = 1
            Form.WE2.Checked = True : Form.WT2.SelectedIndex = 1 : Form.WR2.Value = 7 : Form.V2.Value = 4321
            RunAndWait(Form, Form.Button3)

            Assert.Equal({"Address:4 ;Quality:Good ;Type:5", "Address:7 ;Quality:Good ;Type:6"}, Lines(Form.ListBox1))
            Assert.Equal(RegisterFunction, Device.LastFunction)

            ' Reading back both addresses, with block 2 as coil status, shows that the device kept
            ' the values.
            Form.SR1.Value = 7 : Form.N1.Value = 1
            Form.CheckBox2.Checked = True : Form.SR2.Value = 4 : Form.N2.Value = 1 : Form.TP2.SelectedIndex = 0
            RunAndWait(Form, Form.Button1)
            Assert.Equal({"Address:7 ;Value:4321 ;Quality:Good ;Type:Holding Register",
                          "Address:4 ;Value:1 ;Quality:Good ;Type:Coil Status"}, Lines(Form.ListBox1))
        End Using
    End Sub

    <Fact>
    Public Sub WriteBitChangesOnlyThatBit()
        Device = StartDevice(False, 1)
        Device.Registers(9) = &HF0F0
        Using Form As MTForm = ShowForm()
            Connect(Form, Device.Port, 1)
            Form.WT1.SelectedIndex = 2
            Form.WR1.Value = 9 : Form.Bit1.Value = 0 : Form.V1.Value = 1
            ' &HF0F0 with bit 0 set is &HF0F1, and clearing bit 4 (&H10) then gives &HF0E1; every
            ' other bit has to stay as it was.
            Form.WE2.Checked = True : Form.WR2.Value = 9 : Form.Bit2.Value = 4 : Form.V2.Value = 0
            RunAndWait(Form, Form.Button3)

            Assert.Equal(&HF0E1, Device.Registers(9))
            Assert.Equal({"Address:9 ;Bit:0 ;Quality:Good ;Type:6", "Address:9 ;Bit:4 ;Quality:Good ;Type:6"}, Lines(Form.ListBox1))
        End Using
    End Sub

    <Fact>
    Public Sub CalculateOnValuesReadFromTheDevice()
        Device = StartDevice(False, 1)
        Device.Registers(22) = 10
        Using Form As MTForm = ShowForm(Calculation:=True)
            Connect(Form, Device.Port, 1)
            ' 23.5 as Float32 [R1R2], written to registers 20 and 21.
            Form.ConvType.SelectedIndex = 6
            Form.ConvVal.Value = 23.5D
            Form.Button5.PerformClick()
            Form.WT1.SelectedIndex = 1 : Form.WR1.Value = 20
            Form.WE2.Checked = True : Form.WT2.SelectedIndex = 1 : Form.WR2.Value = 21
            ' These clicks carry the converted words into the two write rows, which the read-back
            ' of 23.5 depends on.
            Click(Form.Label42)
            Click(Form.Label43)
            RunAndWait(Form, Form.Button3)

            ' Registers 20 to 22 read back; register 22, at pointer 2, scales the value.
            Form.SR1.Value = 20 : Form.N1.Value = 3
            RunAndWait(Form, Form.Button1)
            ' Reading registers 20 and 21 as the same Float32 gives 23.5, and scale type index 1
            ' applied to register 22, which holds 10, gives 23.5 * 10 = 235.
            Form.ModbusDataType.SelectedIndex = 6
            Form.ScaleDataType.SelectedIndex = 1
            Form.Pointer.Value = 2
            Form.Button4.PerformClick()
            Assert.Equal("235", Form.ResultConv.Text)
            ' An empty label means the calculation raised no message.
            Assert.Equal("", Form.ConvLabel.Text)
        End Using
    End Sub

    <Fact>
    Public Sub NoDeviceListeningIsErrorMinusOne()
        Using Form As MTForm = ShowForm()
            ' With nothing listening the connection itself fails, so no frame goes out; the read
            ' and the write each add one error with code -1, and the read's line shows Quality
            ' Bad.
            Connect(Form, FreePort(), 1)
            RunAndWait(Form, Form.Button1)
            RunAndWait(Form, Form.Button3)

            Assert.Contains("Quality:Bad", Form.ListBox1.Items(0).ToString())
            Assert.Contains(" Modbus read error! Error code: -1 ", Form.ListBox2.Items(0).ToString())
            Assert.Contains(" Modbus write error! Error code: -1 ", Form.ListBox2.Items(1).ToString())
            Assert.Equal({"0", "2"}, {Form.FramesSent.Text, Form.Errors.Text})
        End Using
    End Sub

    <Fact>
    Public Sub SlaveThatNothingAnswersIsTriedAndTimesOut()
        Device = StartDevice(True, 1)
        Using Form As MTForm = ShowForm()
            ' The form asks for slave 2 over RTU while the device answers only slave 1, so each of
            ' the 3 tries of 200 ms goes out and times out: 3 frames, 3 errors and code -2.
            Connect(Form, Device.Port, 2, 1)
            Form.S1.Value = 3
            Form.T1.Value = 200
            RunAndWait(Form, Form.Button1)

            Assert.Contains(" Modbus read error! Error code: -2 ", Form.ListBox2.Items(0).ToString())
            Assert.Equal({"3", "3"}, {Form.FramesSent.Text, Form.Errors.Text})
        End Using
    End Sub

    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub AddressPastTheTableGetsTheExceptionCode(ByVal Rtu As Boolean)
        Device = StartDevice(Rtu, 1)
        ' Registers 4090 to 4099 run past the device's table, and its exception reaches the result
        ' as -102 after a single frame and a single error.
        Dim Result As Integer() = ReadDirect(Device.Port, Rtu, 4090, 10)
        Assert.Equal({-102, 1, 1}, Result)
    End Sub

    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub AnswerThatDoesNotFitIsRejected(ByVal Rtu As Boolean)
        ' A peer that sends every frame back as it came.
        Dim Echo As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        Echo.Start()
        ' The peer answers one frame and then holds the connection for 500 ms, so the client reads
        ' the echo instead of seeing the connection close.
        Dim Peer As New Threading.Thread(Sub()
                                             Using Client = Echo.AcceptTcpClient()
                                                 Dim Buffer(255) As Byte
                                                 Dim Got As Integer = Client.GetStream().Read(Buffer, 0, Buffer.Length)
                                                 Client.GetStream().Write(Buffer, 0, Got)
                                                 Threading.Thread.Sleep(500)
                                             End Using
                                         End Sub)
        Peer.Start()
        ' Listening on port 0 lets the system pick the port, which is then read back from
        ' LocalEndpoint.
        Dim Result As Integer() = ReadDirect(CType(Echo.LocalEndpoint, Net.IPEndPoint).Port, Rtu, 0, 1)
        Echo.Stop()
        Assert.Equal({-3, 1, 1}, Result)
    End Sub

    ''' <summary>Reads through ModBusClass with one try; gives SumResultCode, errors and frames sent.</summary>
    Private Function ReadDirect(ByVal Port As Integer, ByVal Rtu As Boolean, ByVal StartRegister As Integer, ByVal NumberRegister As Integer) As Integer()
        Dim Master As New ModBusClass()
        ' Result is returned straight after the read call, so the completion event must already
        ' have run by then or Nothing comes back.
        Dim Result As Integer() = Nothing
        AddHandler Master.ReadRegistersThreadComplete, Sub(DeviceID, ReadResult, SumResultCode, MessageErrorNumber, SentMessageNumber)
                                                           ' Both failing cases must mark every returned item
                                                           ' with Quality 1.
                                                           Assert.All(ReadResult, Sub(Item) Assert.Equal(1, Item.Quality))
                                                           Result = {SumResultCode, MessageErrorNumber, SentMessageNumber}
                                                       End Sub
        ' DeviceTypeID 2 selects RTU and 1 TCP; TypeRegister 3 and one attempt keep the error and
        ' frame counts at one each.
        Master.ReadModBusRegister(New List(Of ReadDevice) From {New ReadDevice() With {.DeviceTypeID = If(Rtu, 2, 1), .GateWayIP = "127.0.0.1", .Port = Port, .NumberOfAttempt = 1, .TimeOut = 2000, .SlaveAddress = 1, .StartRegister = StartRegister, .NumberRegister = NumberRegister, .TypeRegister = 3}})
        Return Result
    End Function

End Class
