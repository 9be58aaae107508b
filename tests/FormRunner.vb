Imports System.Diagnostics
Imports System.Reflection

''' <summary>
''' Runs MTForm as the program does: shown, with its timers ticking on the test's own thread.
''' </summary>
Friend Module FormRunner

    ''' <summary>Shows a new MTForm, with Display > Quantity Calculation as Calculation says.</summary>
    Public Function ShowForm(Optional ByVal Calculation As Boolean = False) As MTForm
        Dim Form As New MTForm()
        Form.Show()
        Application.DoEvents()
        If Form.QuantityCalculationToolStripMenuItem.Checked <> Calculation Then Form.QuantityCalculationToolStripMenuItem.PerformClick()
        Return Form
    End Function

    ''' <summary>Points the form at a device stand-in; DeviceType is the DeviceType list's index.</summary>
    Public Sub Connect(ByVal Form As MTForm, ByVal Port As Integer, ByVal SlaveAddress As Integer, Optional ByVal DeviceType As Integer = 0)
        Form.IP1.Text = "127.0.0.1"
        Form.IPPort.Value = Port
        Form.A1.Value = SlaveAddress
        Form.DeviceTypeID.SelectedIndex = DeviceType
    End Sub

    ''' <summary>Clicks Read or Write and waits until the form shows the run as stopped.</summary>
    Public Sub RunAndWait(ByVal Form As MTForm, ByVal Button As Button)
        Dim Before As String = Form.Thread_Stop.Text
        Button.PerformClick()
        PumpUntil(Function() Form.Thread_Stop.Text <> Before AndAlso Form.ComStatus.Text = "Stop")
    End Sub

    ''' <summary>A click on a control without a PerformClick, such as a label.</summary>
    Public Sub Click(ByVal Target As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Target, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Answers the next window that Fits as a person would: Answer runs on it once it shows. A
    ''' dialog's own loop ticks this timer, as it runs on the test's thread.
    ''' </summary>
    Public Function AnswerWindow(ByVal Fits As Func(Of Form, Boolean), ByVal Answer As Action(Of Form)) As IDisposable
        Dim Watcher As New Timer With {.Interval = 50}
        AddHandler Watcher.Tick, Sub()
                                     Dim Dialog As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Fits)
                                     If Dialog Is Nothing Then Return
                                     Watcher.Dispose()
                                     Answer(Dialog)
                                 End Sub
        Watcher.Start()
        Return Watcher
    End Function

    ''' <summary>Types Path into the next file dialog and accepts it.</summary>
    Public Sub AnswerFileDialog(ByVal Path As String)
        AnswerWindow(Function(Dialog) Dialog.Modal AndAlso Dialog.Controls.OfType(Of ComboBox)().Any(),
                    Sub(Dialog)
                        Dialog.Controls.OfType(Of ComboBox)().First(Function(Box) Box.DropDownStyle = ComboBoxStyle.DropDown).Text = Path
                        Dialog.Controls.OfType(Of Button)().First(Function(B) B.Text = "Save" Or B.Text = "Open").PerformClick()
                    End Sub)
    End Sub

    ''' <summary>Where Mono's message box keeps its text.</summary>
    Private ReadOnly MessageText As FieldInfo = GetType(MessageBox).GetNestedType("MessageBoxForm", BindingFlags.NonPublic).GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)

    ''' <summary>Closes the next message box and gives its text to Shown.</summary>
    Public Function AnswerMessageBox(ByVal Shown As Action(Of String)) As IDisposable
        Return AnswerWindow(Function(Dialog) MessageText IsNot Nothing AndAlso MessageText.DeclaringType Is Dialog.GetType(),
                    Sub(Dialog)
                        Shown(MessageText.GetValue(Dialog))
                        Dialog.Close()
                    End Sub)
    End Function

    Public Function Lines(ByVal List As ListBox) As String()
        Return List.Items.Cast(Of Object).Select(Function(Item) Item.ToString()).ToArray()
    End Function

    ''' <summary>Starts the device stand-in on a free port of 127.0.0.1.</summary>
    Public Function StartDevice(Optional ByVal Rtu As Boolean = False, Optional ByVal SlaveAddress As Integer = 1) As ModbusDevice.ModbusDevice
        StartDevice = New ModbusDevice.ModbusDevice(0, Rtu, SlaveAddress)
        StartDevice.Start()
    End Function

    ''' <summary>A port on 127.0.0.1 that nothing listens on.</summary>
    Public Function FreePort() As Integer
        Dim Listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        Listener.Start()
        FreePort = CType(Listener.LocalEndpoint, Net.IPEndPoint).Port
        Listener.Stop()
    End Function

    ''' <summary>Pumps the window's messages and timers until Done holds, at most Seconds.</summary>
    Public Sub PumpUntil(ByVal Done As Func(Of Boolean), Optional ByVal Seconds As Integer = 20)
        Dim Watch As Stopwatch = Stopwatch.StartNew()
        While Not Done() AndAlso Watch.Elapsed.TotalSeconds < Seconds
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        End While
        Assert.True(Done(), "The window did not get there in " & Seconds & " s.")
    End Sub

End Module
