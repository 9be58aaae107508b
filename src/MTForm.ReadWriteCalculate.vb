' Drives Modbus register reads and writes from the form, and converts read register values with
' DataTypeClass. Button clicks build lists of request records from the controls and hand them to a
' new thread running a method of _thread. The completion events from _thread only store results,
' counters and the last error code, and raise Uj or SetUj. Timer1_Tick later shows the stored
' results in ListBox1, reports errors and clears the flag. Timer2 repeats the read while AutoRead
' is checked, but only after Timer1 has consumed the previous result, and the shared stopwatch
' swatch times each request.
Imports System.IO
Imports System.IO.Ports
Imports System.Threading
Imports ModbusKom.ModBusClass

Partial Public Class MTForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds one ReadDevice per checked row (CheckBox1 to CheckBox3). All of them share the
    ''' gateway, port, retry, timeout and slave settings from IP1, IPPort, S1, T1 and A1, and differ
    ''' only in start register, count and type. Zero-based combo indexes are shifted by one, so TP1
    ''' at its load default of index 2 sends TypeRegister 3.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim DeviceList As New List(Of ReadDevice)

        ' With no row checked nothing is sent, and no counter or stopwatch changes.
        If Not CheckBox1.Checked And Not CheckBox2.Checked And Not CheckBox3.Checked Then Exit Sub

        If CheckBox1.Checked Then

            DeviceList.Add(New ReadDevice() With {.DeviceID = DeviceID, .DeviceTypeID = (DeviceTypeID.SelectedIndex + 1), .GateWayIP = IP1.Text, .Port = IPPort.Value, .NumberOfAttempt = S1.Value, .TimeOut = T1.Value, .SlaveAddress = A1.Value, .StartRegister = SR1.Value, .NumberRegister = N1.Value, .TypeRegister = (TP1.SelectedIndex + 1)})

        End If

        If CheckBox2.Checked Then

            DeviceList.Add(New ReadDevice() With {.DeviceID = DeviceID, .DeviceTypeID = (DeviceTypeID.SelectedIndex + 1), .GateWayIP = IP1.Text, .Port = IPPort.Value, .NumberOfAttempt = S1.Value, .TimeOut = T1.Value, .SlaveAddress = A1.Value, .StartRegister = SR2.Value, .NumberRegister = N2.Value, .TypeRegister = (TP2.SelectedIndex + 1)})

        End If

        If CheckBox3.Checked Then

            DeviceList.Add(New ReadDevice() With {.DeviceID = DeviceID, .DeviceTypeID = (DeviceTypeID.SelectedIndex + 1), .GateWayIP = IP1.Text, .Port = IPPort.Value, .NumberOfAttempt = S1.Value, .TimeOut = T1.Value, .SlaveAddress = A1.Value, .StartRegister = SR3.Value, .NumberRegister = N3.Value, .TypeRegister = (TP3.SelectedIndex + 1)})

        End If

        ' A worker starts only when there is none yet or the previous one is not in the Running
        ' state; otherwise the list just built is dropped and the click has no effect.
        If IsNothing(ModbusThread) OrElse ModbusThread.ThreadState <> ThreadState.Running Then

            ' ThreadStart here and ThreadStop in the completion handlers are shown side by side by
            ' Timer1_Tick, so a gap between them shows requests still outstanding.
            ThreadStart += 1

            ' Reset comes before Start so the elapsed time covers only this request; a completion
            ' handler stops it and Timer1_Tick reads it.
            swatch.Reset()
            swatch.Start()

            ' ParameterizedThreadStart hands DeviceList to ReadModBusRegister as its single Object
            ' argument.
            ModbusThread = New Thread(New ParameterizedThreadStart(AddressOf _thread.ReadModBusRegister))
            ModbusThread.Start(DeviceList)

            ComStatus.Text = "Running"
            ComStatus.ForeColor = Color.Green
        End If

    End Sub

    ''' <summary>
    ''' Completion handler for reads. It adds this run's sent and failed message counts to running
    ''' totals, replaces Res with the new results and sets Uj, leaving every control update to
    ''' Timer1_Tick. SumResultCode becomes LastErrorCode, and Timer1_Tick reports a negative value
    ''' as a read error.
    ''' </summary>
    Private Sub ReadEventHandler(ByVal DeviceID As Integer, ByVal ReadResult As List(Of ReadDeviceResult), ByVal SumResultCode As Integer, ByVal MessageErrorNumber As Integer, ByVal SentMessageNumber As Integer) Handles _thread.ReadRegistersThreadComplete

        swatch.Stop()

        ThreadStop += 1

        SentMes = SentMes + SentMessageNumber
        ErrorNum = ErrorNum + MessageErrorNumber

        Res = ReadResult

        Uj = True
        LastErrorCode = SumResultCode

    End Sub

    ''' <summary>
    ''' Sets starting combo selections and disables the inputs whose checkboxes start unchecked,
    ''' matching the state the CheckedChanged and SelectedIndexChanged handlers would produce; the
    ''' menu checks mirror the saved settings.
    ''' </summary>
    Private Sub MTForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        OpenFileDialog1.FileName = ""
        SaveFileDialog1.FileName = ""

        LogRegistersToolStripMenuItem.Text = "Log Value of Registers to CSV file (" & My.Settings.LogRegistersCSVFile & ")"
        LogEventsToolStripMenuItem.Text = "Log Events to CSV file (" & My.Settings.LogEventsCSVFile & ")"

        ComStatus.ForeColor = Color.Red
        ConvType.SelectedIndex = 0
        TP1.SelectedIndex = 2
        TP2.SelectedIndex = 2
        TP3.SelectedIndex = 2
        WT1.SelectedIndex = 0
        WT2.SelectedIndex = 0
        DeviceTypeID.SelectedIndex = 0
        ModbusDataType.SelectedIndex = 0
        ScaleDataType.SelectedIndex = 0

        MeasureErrorValue.Enabled = False
        MeasureErrorChangeEnabled.Enabled = False
        MeasureErrorChangeValue.Enabled = False

        ThresholdMin.Enabled = False
        ThresholdMax.Enabled = False

        SelectMask.SelectedIndex = 0
        CustomMask.Enabled = False

        If My.Settings.LogEventsCSV Then
            LogEventsToolStripMenuItem.Checked = True
        End If

        If My.Settings.LogRegistersCSV Then
            LogRegistersToolStripMenuItem.Checked = True
        End If

        If My.Settings.QuantityCalculation Then
            QuantityCalculationToolStripMenuItem.Checked = True
        End If

        ChangeView(True)

    End Sub

    ''' <summary>
    ''' Polls the flags raised by the completion handlers. When Uj is set it rebuilds ListBox1 and
    ''' the tab-separated RegistersValueClipboard text from Res; when SetUj is set it lists write
    ''' results instead. In both cases it reports a negative LastErrorCode to ListBox2 and the event
    ''' log and refreshes the counters. Each flag is cleared after use so a result is shown once.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        Dim WasChanges As Boolean

        If Uj = True Then

            ' The selection is saved before the list is cleared and restored afterwards; the
            ' restore sits in Try because the new list can be shorter than the old one.
            Dim Sel As Integer = ListBox1.SelectedIndex

            ListBox1.Items.Clear()

            If My.Settings.LogRegistersCSV Then log("### " & Now & " IP Address: " & IP1.Text & " ,Slave Address: " & A1.Value, My.Settings.LogRegistersCSVFile)

            RegistersValueClipboard = "Address" & vbTab & "Value" & vbTab & "Quality" & vbTab & "Type" & vbCrLf

            For i = 0 To Res.Count - 1

                ' Quality 0 is shown as Good and any other value as Bad; RegType is indexed by the
                ' register's type number.
                Dim t As String = "Address:" & Res.Item(i).RegisterAddress & " ;Value:" & Res.Item(i).RegValue & " ;Quality:" & IIf(Res.Item(i).Quality = 0, "Good", "Bad") & " ;Type:" & RegType(Res.Item(i).TypeRegister)

                ' A failure building the clipboard line is swallowed so the row still reaches
                ' ListBox1 and the log.
                Try
                    RegistersValueClipboard = RegistersValueClipboard & Res.Item(i).RegisterAddress & vbTab & Res.Item(i).RegValue & vbTab & IIf(Res.Item(i).Quality = 0, "Good", "Bad") & vbTab & RegType(Res.Item(i).TypeRegister) & vbCrLf
                Catch ex As Exception

                End Try

                ListBox1.Items.Add(t)
                If My.Settings.LogRegistersCSV Then log(t, My.Settings.LogRegistersCSVFile)

            Next

            Try
                ListBox1.SelectedIndex = Sel
            Catch ex As Exception

            End Try

            ' Only a negative LastErrorCode counts as failure and is logged with the elapsed time;
            ' zero or positive values add no event entry.
            If LastErrorCode < 0 Then

                Dim ErrText As String = Now & " Modbus read error! Error code: " & LastErrorCode & " (Execution time (ms):" & swatch.ElapsedMilliseconds & ")"

                ListBox2.Items.Add(ErrText)

                If My.Settings.LogEventsCSV Then log(ErrText, My.Settings.LogEventsCSVFile)

            End If


            ' Clearing Uj lets the next Timer2 tick start another read.
            Uj = False
            WasChanges = True

            Thread_Start.Text = ThreadStart

            Thread_Stop.Text = ThreadStop
            FramesSent.Text = SentMes
            Errors.Text = ErrorNum

        End If

        If SetUj = True Then

            Dim Sel As Integer = ListBox1.SelectedIndex

            ListBox1.Items.Clear()

            ' Write results are chosen by WT1 alone: index 2 lists SetBitRes with the bit number,
            ' and any other index lists SetRes. This matches Button3_Click, which starts the bit
            ' writer on the same test.
            If WT1.SelectedIndex = 2 Then

                For i = 0 To SetBitRes.Count - 1

                    ListBox1.Items.Add("Address:" & SetBitRes.Item(i).RegisterAddress & " ;Bit:" & SetBitRes.Item(i).RegBit & " ;Quality:" & IIf(SetBitRes.Item(i).Quality = 0, "Good", "Bad") & " ;Type:" & SetBitRes.Item(i).TypeRegister)

                Next

            Else

                For i = 0 To SetRes.Count - 1

                    ListBox1.Items.Add("Address:" & SetRes.Item(i).RegisterAddress & " ;Quality:" & IIf(SetRes.Item(i).Quality = 0, "Good", "Bad") & " ;Type:" & SetRes.Item(i).TypeRegister)

                Next

            End If

            Try
                ListBox1.SelectedIndex = Sel
            Catch ex As Exception

            End Try

            If LastErrorCode < 0 Then

                Dim ErrText As String = Now & " Modbus write error! Error code: " & LastErrorCode & " (Execution time (ms): " & swatch.ElapsedMilliseconds & ")"

                ListBox2.Items.Add(ErrText)

                If My.Settings.LogEventsCSV Then log(ErrText, My.Settings.LogEventsCSVFile)

            End If

            SetUj = False
            WasChanges = True
            Thread_Start.Text = ThreadStart
            Thread_Stop.Text = ThreadStop
            FramesSent.Text = SentMes
            Errors.Text = ErrorNum

        End If

        ' Status turns to Stop and the timing is recorded only when no worker is running. MaxTime
        ' keeps the largest elapsed time seen, so runs of 120, 340 and 200 ms leave 340 in MaxEXE.
        If WasChanges = True Then

            If IsNothing(ModbusThread) OrElse ModbusThread.ThreadState <> ThreadState.Running Then

                ComStatus.Text = "Stop"
                ComStatus.ForeColor = Color.Red
                LastExe.Text = swatch.ElapsedMilliseconds
                LastExeNow.Text = Now

                If MaxTime < swatch.ElapsedMilliseconds Then

                    MaxTime = swatch.ElapsedMilliseconds
                    MaxEXE.Text = MaxTime

                End If
            Else
                ComStatus.Text = "Running"
                ComStatus.ForeColor = Color.Green

            End If

        End If

    End Sub

    ''' <summary>
    ''' The Timer2 period follows RefTime directly, in milliseconds as Timer.Interval takes it.
    ''' </summary>
    Private Sub RefTime_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefTime.ValueChanged

        Timer2.Interval = RefTime.Value

    End Sub

    Private Sub AutoRead_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoRead.CheckedChanged

        Timer2.Enabled = AutoRead.Checked

    End Sub

    ''' <summary>
    ''' Skips the tick while Uj is still set, so a new read starts only after Timer1_Tick has shown
    ''' the previous result; Button1_Click then applies its own running-thread check.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick

        If Uj = False Then Button1_Click(sender, e)

    End Sub

    ''' <summary>
    ''' Builds write requests for rows WE1 and WE2. A WT index below 2 gives a SetDevice whose
    ''' TypeRegister is the index plus 5 (0 gives 5, 1 gives 6); index 2 gives a SetDeviceBit
    ''' carrying the bit number from Bit1 or Bit2. The value comes from V1 or V2, whose maximum the
    ''' WT handlers set.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        Dim SetDeviceList As New List(Of SetDevice)
        Dim SetDeviceBitList As New List(Of SetDeviceBit)

        If Not WE1.Checked And Not WE2.Checked Then Exit Sub

        If WE1.Checked And WT1.SelectedIndex < 2 Then

            SetDeviceList.Add(New SetDevice() With {.DeviceID = DeviceID, .DeviceTypeID = (DeviceTypeID.SelectedIndex + 1), .GateWayIP = IP1.Text, .Port = IPPort.Value, .NumberOfAttempt = S1.Value, .TimeOut = T1.Value, .SlaveAddress = A1.Value, .SetRegister = WR1.Value, .SetRegValue = V1.Value, .TypeRegister = (WT1.SelectedIndex + 5)})

        End If

        If WE1.Checked And WT1.SelectedIndex = 2 Then

            SetDeviceBitList.Add(New SetDeviceBit() With {.DeviceID = DeviceID, .DeviceTypeID = (DeviceTypeID.SelectedIndex + 1), .GateWayIP = IP1.Text, .Port = IPPort.Value, .NumberOfAttempt = S1.Value, .TimeOut = T1.Value, .SlaveAddress = A1.Value, .SetRegister = WR1.Value, .SetBit = Bit1.Value, .SetRegBitValue = V1.Value})

        End If

        If WE2.Checked And WT2.SelectedIndex < 2 Then

            SetDeviceList.Add(New SetDevice() With {.DeviceID = DeviceID, .DeviceTypeID = (DeviceTypeID.SelectedIndex + 1), .GateWayIP = IP1.Text, .Port = IPPort.Value, .NumberOfAttempt = S1.Value, .TimeOut = T1.Value, .SlaveAddress = A1.Value, .SetRegister = WR2.Value, .SetRegValue = V2.Value, .TypeRegister = (WT2.SelectedIndex + 5)})

        End If

        If WE2.Checked And WT2.SelectedIndex = 2 Then

            SetDeviceBitList.Add(New SetDeviceBit() With {.DeviceID = DeviceID, .DeviceTypeID = (DeviceTypeID.SelectedIndex + 1), .GateWayIP = IP1.Text, .Port = IPPort.Value, .NumberOfAttempt = S1.Value, .TimeOut = T1.Value, .SlaveAddress = A1.Value, .SetRegister = WR2.Value, .SetBit = Bit2.Value, .SetRegBitValue = V2.Value})

        End If

        If IsNothing(ModbusThread) OrElse ModbusThread.ThreadState <> ThreadState.Running Then

            ThreadStart += 1

            swatch.Reset()
            swatch.Start()

            ComStatus.Text = "Running"
            ComStatus.ForeColor = Color.Green

            ' Only one list is sent: WT1 index 2 starts the bit writer with SetDeviceBitList, and
            ' otherwise SetModBusRegister gets SetDeviceList. Both rows land in the sent list
            ' because the WT handlers keep WT1 and WT2 either both on index 2 or both off it.
            If WT1.SelectedIndex = 2 Then
                ModbusThread = New Thread(New ParameterizedThreadStart(AddressOf _thread.SetModBusRegisterBit))
                ModbusThread.Start(SetDeviceBitList)

            Else
                ModbusThread = New Thread(New ParameterizedThreadStart(AddressOf _thread.SetModBusRegister))
                ModbusThread.Start(SetDeviceList)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Does the same bookkeeping as ReadEventHandler for register writes, but stores SetRes and
    ''' raises SetUj so Timer1_Tick shows the write result list.
    ''' </summary>
    Private Sub SetEventHandler(ByVal DeviceID As Integer, ByVal QuantityID As Integer, ByVal SetResult As List(Of SetDeviceResult), ByVal SumResultCode As Integer, ByVal MessageErrorNumber As Integer, ByVal SentMessageNumber As Integer) Handles _thread.SetRegistersThreadComplete
        swatch.Stop()
        ThreadStop += 1
        SentMes = SentMes + SentMessageNumber
        ErrorNum = ErrorNum + MessageErrorNumber
        SetRes = SetResult
        SetUj = True
        LastErrorCode = SumResultCode
    End Sub

    ''' <summary>
    ''' Bit-write counterpart that stores SetBitRes and raises the same SetUj flag, so Timer1_Tick
    ''' picks the list to show from WT1 rather than from which event fired.
    ''' </summary>
    Private Sub SetBitEventHandler(ByVal DeviceID As Integer, ByVal QuantityID As Integer, ByVal SetResult As List(Of SetDeviceBitResult), ByVal SumResultCode As Integer, ByVal MessageErrorNumber As Integer, ByVal SentMessageNumber As Integer) Handles _thread.SetRegistersBitThreadComplete
        swatch.Stop()
        ThreadStop += 1
        SentMes = SentMes + SentMessageNumber
        ErrorNum = ErrorNum + MessageErrorNumber
        SetBitRes = SetResult
        SetUj = True
        LastErrorCode = SumResultCode

    End Sub

    ''' <summary>
    ''' Index 2 enables the bit inputs and forces WT2 to 2 as well; leaving index 2 pulls WT2 off it
    ''' too by copying WT1's index. Index 0 or 2 caps V1 and V2 at 1, while index 1 allows up to
    ''' 65535, the full unsigned 16-bit range.
    ''' </summary>
    Private Sub WT1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WT1.SelectedIndexChanged

        If WT1.SelectedIndex = 2 Then

            Bit1.Enabled = True
            Bit2.Enabled = True
            WT2.SelectedIndex = 2

        Else

            Bit1.Enabled = False
            Bit2.Enabled = False

            If WT2.SelectedIndex = 2 Then
                WT2.SelectedIndex = WT1.SelectedIndex
            End If

        End If

        If WT1.SelectedIndex = 2 Or WT1.SelectedIndex = 0 Then
            V1.Maximum = 1
            V2.Maximum = 1
        Else
            V1.Maximum = 65535
            V2.Maximum = 65535
        End If

    End Sub

    ''' <summary>
    ''' Mirrors WT1_SelectedIndexChanged, so whichever combo changes, both end up on or off index 2
    ''' together and the value caps follow the changed combo.
    ''' </summary>
    Private Sub WT2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WT2.SelectedIndexChanged

        If WT2.SelectedIndex = 2 Then

            Bit1.Enabled = True
            Bit2.Enabled = True
            WT1.SelectedIndex = 2

        Else
            Bit1.Enabled = False
            Bit2.Enabled = False
            If WT1.SelectedIndex = 2 Then
                WT1.SelectedIndex = WT2.SelectedIndex
            End If
        End If

        If WT2.SelectedIndex = 2 Or WT2.SelectedIndex = 0 Then
            V1.Maximum = 1
            V2.Maximum = 1

        Else
            V1.Maximum = 65535
            V2.Maximum = 65535

        End If

    End Sub

    ''' <summary>
    ''' Converts the registers of the last read with DataTypeClass.RegisterConvert. The mask comes
    ''' from SelectMask: index 0 means no mask, 17 takes CustomMask, and any other index n selects
    ''' the single bit 2^(n-1), so index 1 gives 1 and index 16 gives 32768.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        Dim DataType As New DataTypeClass
        Dim ConvResult() As Double
        Dim RegValueArray() As Integer
        Dim RegArray() As Integer
        Dim setResMaskValue As Integer

        Try

            ReDim RegValueArray(Res.Count - 1)
            ' RegArray defaults to two elements. When ScaleDataType is above 0, it is replaced by
            ' the registers from Pointer onward; for example, 4 results with Pointer 1 give
            ' ReDim(2), filled from Res(1) to Res(3).
            ReDim RegArray(1)

            If SelectMask.SelectedIndex = 0 Then
                setResMaskValue = 0
            ElseIf SelectMask.SelectedIndex = 17 Then
                setResMaskValue = CustomMask.Value
            Else
                setResMaskValue = Math.Pow(2, SelectMask.SelectedIndex - 1)
            End If

            For i = 0 To Res.Count - 1
                RegValueArray(i) = Res.Item(i).RegValue
            Next

            If ScaleDataType.SelectedIndex > 0 Then

                ReDim RegArray(Res.Count - (Pointer.Value + 1))
                For ii = 0 To Res.Count - (Pointer.Value + 1)
                    RegArray(ii) = Res(ii + Pointer.Value).RegValue
                Next

            End If

            ConvLabel.Text = ""
            ' ConvResult carries status in its first three slots and the converted value in slot
            ' 3. Slot 0 is -1 or -2 for conversion failures, slot 1 is -1 for a measure error and
            ' slot 2 is -1 for a threshold pickup; the matching messages accumulate in ConvLabel.
            ConvResult = DataType.RegisterConvert(ModbusDataType.SelectedIndex, ScaleDataType.SelectedIndex, Multiplier.Value, setResMaskValue, Offset.Value, MeasureErrorEnabled.Checked, MeasureErrorValue.Value, MeasureErrorChangeEnabled.Checked, MeasureErrorChangeValue.Value, ThresholdEnabled.Checked, ThresholdMin.Value, ThresholdMax.Value, RegValueArray, RegArray, -1)

            If ConvResult(0) = -1 Then
                ConvLabel.Text = ConvLabel.Text & " Conversation error!"

            ElseIf ConvResult(0) = -2 Then
                ConvLabel.Text = ConvLabel.Text & " Critical error!"


            End If

            If ConvResult(1) = -1 Then
                ConvLabel.Text = ConvLabel.Text & " Measure error!"

            End If

            If ConvResult(2) = -1 Then
                ConvLabel.Text = ConvLabel.Text & " Threshold pickup!"

            End If

            ResultConv.Text = ConvResult(3)

        Catch ex As Exception

            ' Any exception from the array setup or the conversion, such as Res never having been
            ' filled, ends here with a message box and an optional event log line.
            MsgBox("Calculation or settings error!")
            If My.Settings.LogEventsCSV Then log("! " & Now & " Calculation or settings error! - " & ex.Message, My.Settings.LogEventsCSVFile)

        End Try

    End Sub

    ''' <summary>
    ''' Keeps the measure-error inputs enabled only while MeasureErrorEnabled is checked;
    ''' MeasureErrorChangeValue also needs MeasureErrorChangeEnabled, the same rule its own handler
    ''' applies.
    ''' </summary>
    Private Sub MeasureErrorEnabled_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MeasureErrorEnabled.CheckedChanged

        If MeasureErrorEnabled.Checked Then
            MeasureErrorValue.Enabled = True
            MeasureErrorChangeEnabled.Enabled = True

            If MeasureErrorChangeEnabled.Checked Then
                MeasureErrorChangeValue.Enabled = True

            Else
                MeasureErrorChangeValue.Enabled = False

            End If

        Else
            MeasureErrorValue.Enabled = False
            MeasureErrorChangeEnabled.Enabled = False
            MeasureErrorChangeValue.Enabled = False
        End If

    End Sub

    Private Sub ThresholdEnabled_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ThresholdEnabled.CheckedChanged

        If ThresholdEnabled.Checked Then
            ThresholdMin.Enabled = True
            ThresholdMax.Enabled = True

        Else
            ThresholdMin.Enabled = False
            ThresholdMax.Enabled = False

        End If

    End Sub

    ''' <summary>
    ''' Index 17 is the custom-mask choice, matching the mask selection in Button4_Click and
    ''' Button5_Click.
    ''' </summary>
    Private Sub SelectMask_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectMask.SelectedIndexChanged

        If SelectMask.SelectedIndex = 17 Then
            CustomMask.Enabled = True
        Else
            CustomMask.Enabled = False
        End If

    End Sub

    Private Sub MeasureErrorChangeEnabled_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MeasureErrorChangeEnabled.CheckedChanged

        If MeasureErrorChangeEnabled.Checked Then
            MeasureErrorChangeValue.Enabled = True
        Else
            MeasureErrorChangeValue.Enabled = False
        End If


    End Sub

    ''' <summary>
    ''' Reverse conversion for writing: turns ConvVal into register values using the same
    ''' multiplier, mask and offset as Button4_Click, and shows elements 1 and 2 of the returned
    ''' array in GetR1 and GetR2.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        Dim DataType As New DataTypeClass
        Dim QuantityArray() As Integer
        Dim setResMaskValue As Integer

        If SelectMask.SelectedIndex = 0 Then
            setResMaskValue = 0
        ElseIf SelectMask.SelectedIndex = 17 Then
            setResMaskValue = CustomMask.Value
        Else
            setResMaskValue = Math.Pow(2, SelectMask.SelectedIndex - 1)
        End If

        GetR1.Text = ""
        GetR2.Text = ""

        ' ConvType indexes from 8 up are shifted by 3, so index 8 is passed as 11 and codes 8 to
        ' 10 are never sent.
        QuantityArray = DataType.GetQuantityRegistersforWrite(ConvVal.Value, IIf(ConvType.SelectedIndex < 8, ConvType.SelectedIndex, ConvType.SelectedIndex + 3), Multiplier.Value, setResMaskValue, Offset.Value)
        GetR1.Text = QuantityArray(1)
        GetR2.Text = QuantityArray(2)

    End Sub

End Class
