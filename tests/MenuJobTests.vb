Imports System.IO

''' <summary>The File, Display and Help menu jobs, run from MTForm.</summary>
Public Class MenuJobTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own folder under the temp path, so files from one test never
    ''' reach another; Dispose deletes it with everything in it.
    ''' </summary>
    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "ModbusKomTests-" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' This is the shared default settings object: its changes outlive each form, and Reload reads
    ''' back what has been saved.
    ''' </summary>
    Private ReadOnly Settings As ModbusKom.My.MySettings = ModbusKom.My.MySettings.Default
    Private Device As ModbusDevice.ModbusDevice

    Public Sub New()
        Directory.CreateDirectory(Folder)
        ' The file dialogs open in the last folder used, which an earlier test has deleted.
        Settings.LastDirectory = Folder
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Device IsNot Nothing Then Device.Stop()
        Directory.Delete(Folder, True)
    End Sub

    ''' <summary>The values of every control that File > Save writes, in the file's order.</summary>
    Private Function Saved(ByVal F As MTForm) As Object()
        Return {F.IP1.Text, F.IPPort.Value, F.A1.Value, F.T1.Value, F.S1.Value, F.DeviceTypeID.SelectedIndex, F.RefTime.Value,
                F.CheckBox1.Checked, F.SR1.Value, F.N1.Value, F.TP1.SelectedIndex, F.CheckBox2.Checked, F.SR2.Value, F.N2.Value, F.TP2.SelectedIndex,
                F.CheckBox3.Checked, F.SR3.Value, F.N3.Value, F.TP3.SelectedIndex,
                F.WE1.Checked, F.WR1.Value, F.Bit1.Value, F.V1.Value, F.WT1.SelectedIndex, F.WE2.Checked, F.WR2.Value, F.Bit2.Value, F.V2.Value, F.WT2.SelectedIndex,
                F.ConvVal.Value, F.ConvType.SelectedIndex, F.ModbusDataType.SelectedIndex, F.ScaleDataType.SelectedIndex, F.Pointer.Value,
                F.Multiplier.Value, F.Offset.Value, F.SelectMask.SelectedIndex, F.CustomMask.Value,
                F.MeasureErrorEnabled.Checked, F.MeasureErrorValue.Value, F.MeasureErrorChangeEnabled.Checked, F.MeasureErrorChangeValue.Value,
                F.ThresholdEnabled.Checked, F.ThresholdMin.Value, F.ThresholdMax.Value}
    End Function

    <Fact>
    Public Sub SaveAndOpenPutEverySettingBack()
        Dim File As String = Path.Combine(Folder, "bench.ams")
        Dim Before As Object()
        Using Form As MTForm = ShowForm(Calculation:=True)
            ' Every value is set away from its default, so a setting that is not written or not
            ' read back shows up as a difference.
            Form.IP1.Text = "localhost" : Form.IPPort.Value = 1502 : Form.A1.Value = 17 : Form.T1.Value = 1234 : Form.S1.Value = 3
            Form.DeviceTypeID.SelectedIndex = 3 : Form.RefTime.Value = 2500
            Form.CheckBox1.Checked = False : Form.SR1.Value = 11 : Form.N1.Value = 12 : Form.TP1.SelectedIndex = 0
            Form.CheckBox2.Checked = True : Form.SR2.Value = 21 : Form.N2.Value = 22 : Form.TP2.SelectedIndex = 1
            Form.CheckBox3.Checked = True : Form.SR3.Value = 31 : Form.N3.Value = 32 : Form.TP3.SelectedIndex = 3
            Form.WT1.SelectedIndex = 1 : Form.WT2.SelectedIndex = 1
            Form.WE1.Checked = False : Form.WR1.Value = 41 : Form.Bit1.Value = 5 : Form.V1.Value = 4321
            Form.WE2.Checked = True : Form.WR2.Value = 51 : Form.Bit2.Value = 6 : Form.V2.Value = 65535
            Form.ConvType.SelectedIndex = 1 : Form.ConvVal.Value = -12
            Form.ModbusDataType.SelectedIndex = 30 : Form.ScaleDataType.SelectedIndex = 4 : Form.Pointer.Value = 9
            Form.Multiplier.Value = 0.1D : Form.Offset.Value = -2.5D : Form.SelectMask.SelectedIndex = 17 : Form.CustomMask.Value = 255
            Form.MeasureErrorEnabled.Checked = True : Form.MeasureErrorValue.Value = 9999 : Form.MeasureErrorChangeEnabled.Checked = True : Form.MeasureErrorChangeValue.Value = 1.5D
            Form.ThresholdEnabled.Checked = True : Form.ThresholdMin.Value = -10.25D : Form.ThresholdMax.Value = 100.75D
            Before = Saved(Form)
            ' The answer has to be armed before the click, because the file dialog is modal and
            ' blocks until its own loop ticks the watcher.
            AnswerFileDialog(File)
            Form.SavToolStripMenuItem.PerformClick()
        End Using

        Using Form As MTForm = ShowForm()
            Dim Message As String = Nothing
            AnswerFileDialog(File)
            ' Disposing the watcher after Open stops it from catching a later window; Message
            ' staying Nothing means Open showed no message box.
            Using AnswerMessageBox(Sub(Text) Message = Text)
                Form.OpenToolStripMenuItem.PerformClick()
            End Using
            Assert.Null(Message)
            Assert.Equal(Before, Saved(Form))
            ' After opening, the window title ends with the file's name in brackets.
            Assert.EndsWith(" [bench.ams]", Form.Text)
        End Using
    End Sub

    <Fact>
    Public Sub OpenPointsTheNextReadAtTheDeviceOfTheFile()
        Device = StartDevice()
        Device.Registers(0) = 55
        Dim File As String = Path.Combine(Folder, "device.ams")
        ' The file sets only Port and SlaveAddress; its generator attribute has to match, since
        ' the last test shows a different one being refused.
        IO.File.WriteAllText(File, "<?xml version=""1.0""?><settings generator=""AVReporterModbusTester""><Port>" & Device.Port & "</Port><SlaveAddress>1</SlaveAddress></settings>")
        Using Form As MTForm = ShowForm()
            ' Typed as a user types, and taken by a read from a device that isn't there.
            Form.IPPort.Text = FreePort() : Form.A1.Text = "7" : Form.N1.Value = 1
            RunAndWait(Form, Form.Button1)
            AnswerFileDialog(File)
            ' Open must replace the values already in use, so the next read reaches the device at
            ' slave 1 and gets 55.
            Form.OpenToolStripMenuItem.PerformClick()
            RunAndWait(Form, Form.Button1)
            Assert.Equal({"Address:0 ;Value:55 ;Quality:Good ;Type:Holding Register"}, Lines(Form.ListBox1))
        End Using
    End Sub

    <Fact>
    Public Sub CopyToClipboardHoldsTheTableOfTheLastRead()
        Device = StartDevice()
        Device.Registers(3) = 33
        Using Form As MTForm = ShowForm()
            Connect(Form, Device.Port, 1)
            Form.SR1.Value = 3 : Form.N1.Value = 2
            RunAndWait(Form, Form.Button1)
            Form.ValueOfRegistersCopyToClipboardToolStripMenuItem.PerformClick()
            ' The table has a header row and one tab-separated row per register of the last read,
            ' each row ending in CR LF, the last one included.
            Assert.Equal("Address" & vbTab & "Value" & vbTab & "Quality" & vbTab & "Type" & vbCrLf &
                         "3" & vbTab & "33" & vbTab & "Good" & vbTab & "Holding Register" & vbCrLf &
                         "4" & vbTab & "0" & vbTab & "Good" & vbTab & "Holding Register" & vbCrLf, Clipboard.GetText())
        End Using
    End Sub

    <Fact>
    Public Sub LogTogglesAreKeptAndReadsAndErrorsGoToTheirFiles()
        Device = StartDevice()
        Device.Registers(0) = 77
        ' Both toggles start off, so each click below turns one of them on.
        Settings.LogRegistersCSV = False
        Settings.LogEventsCSV = False
        Dim WorkingDirectory As String = Environment.CurrentDirectory
        ' The log files are written to the current directory, which is pointed at the test folder
        ' and put back in Finally even when the test fails.
        Environment.CurrentDirectory = Folder
        Try
            Using Form As MTForm = ShowForm()
                Form.LogRegistersToolStripMenuItem.PerformClick()
                Form.LogEventsToolStripMenuItem.PerformClick()
                ' A second form built after Reload shows both items checked, which proves each
                ' click saved its setting straight away.
                Settings.Reload()
                Using Restarted As MTForm = ShowForm()
                    Assert.True(Restarted.LogRegistersToolStripMenuItem.Checked And Restarted.LogEventsToolStripMenuItem.Checked)
                End Using
                ' A good read, then a failed one with both logs on, then a third failed read after
                ' both toggles are turned off again.
                Connect(Form, Device.Port, 1)
                Form.N1.Value = 1
                RunAndWait(Form, Form.Button1)
                Connect(Form, FreePort(), 1)
                RunAndWait(Form, Form.Button1)
                Form.LogRegistersToolStripMenuItem.PerformClick()
                Form.LogEventsToolStripMenuItem.PerformClick()
                RunAndWait(Form, Form.Button1)
            End Using
        Finally
            Environment.CurrentDirectory = WorkingDirectory
        End Try

        Dim Values As String() = File.ReadAllLines(Path.Combine(Folder, "ValueOfRegisters.log"))
        ' Each of the two logged reads writes a header line followed by its value line; the third
        ' read adds nothing.
        Assert.Equal(4, Values.Length)
        Assert.Matches("^### .* IP Address: 127.0.0.1 ,Slave Address: 1$", Values(0))
        Assert.Equal("Address:0 ;Value:77 ;Quality:Good ;Type:Holding Register", Values(1))
        Assert.Equal("Address:0 ;Value:0 ;Quality:Bad ;Type:Holding Register", Values(3))
        Dim Events As String() = File.ReadAllLines(Path.Combine(Folder, "Events.log"))
        ' Only the second read's error is logged, because the third read ran with event logging
        ' off.
        Assert.Contains(" Modbus read error! Error code: -1 ", Assert.Single(Events))
        Settings.Reload()
        ' Turning the toggles off was saved as well.
        Assert.False(Settings.LogRegistersCSV Or Settings.LogEventsCSV)
    End Sub

    <Fact>
    Public Sub ResetStatusClearsCountersAndEvents()
        Using Form As MTForm = ShowForm()
            Connect(Form, FreePort(), 1)
            RunAndWait(Form, Form.Button1)
            RunAndWait(Form, Form.Button1)
            ' Two failed reads leave counters and an event behind, which the reset has to clear.
            Form.ResetStatusToolStripMenuItem.PerformClick()
            Assert.Empty(Form.ListBox2.Items)
            Assert.All({Form.FramesSent, Form.Errors, Form.LastExe, Form.LastExeNow, Form.MaxEXE, Form.Thread_Start, Form.Thread_Stop}, Sub(Label) Assert.Equal("-", Label.Text))
            RunAndWait(Form, Form.Button1)
            ' The counts start again from zero: a failed connection sends no frame, so the next
            ' read shows 0 frames, 1 error and one run.
            Assert.Equal({"0", "1", "1", "1"}, {Form.FramesSent.Text, Form.Errors.Text, Form.Thread_Start.Text, Form.Thread_Stop.Text})
        End Using
    End Sub

    Private Function Layout(ByVal Form As MTForm) As Object()
        ' These are the visibility flags, widths, positions and bounds that showing the
        ' calculation panel changes.
        Return {Form.GroupBox4.Visible, Form.GroupBox5.Visible, Form.GroupBox1.Width, Form.GroupBox3.Width, Form.Label2.Location, Form.Label3.Location, Form.ListBox1.Bounds, Form.ListBox2.Bounds}
    End Function

    <Fact>
    Public Sub QuantityCalculationShowsAndHidesWithoutDrift()
        Using Form As MTForm = ShowForm()
            Dim Hidden As Object() = Layout(Form)
            Form.QuantityCalculationToolStripMenuItem.PerformClick()
            Dim Shown As Object() = Layout(Form)
            Assert.True(Form.GroupBox4.Visible And Form.GroupBox5.Visible)
            ' The lists move down under the panel and give up height, and the events list width.
            Assert.True(Form.ListBox1.Top > CType(Hidden(6), Drawing.Rectangle).Top And Form.ListBox1.Height < CType(Hidden(6), Drawing.Rectangle).Height)
            Assert.True(Form.ListBox2.Width < CType(Hidden(7), Drawing.Rectangle).Width)

            ' A form created after Reload, and not toggled by ShowForm, has to open with the same
            ' layout, so the Display choice is saved.
            Settings.Reload()
            Using Restarted As New MTForm()
                Restarted.Show()
                Assert.Equal(Shown, Layout(Restarted))
            End Using

            Form.QuantityCalculationToolStripMenuItem.PerformClick()
            ' Hiding has to give back exactly the first layout, and showing again the same shown
            ' layout, so repeated toggles cannot make controls drift.
            Assert.Equal(Hidden, Layout(Form))
            Assert.False(Form.GroupBox4.Visible Or Form.GroupBox5.Visible)
            Form.QuantityCalculationToolStripMenuItem.PerformClick()
            Assert.Equal(Shown, Layout(Form))
            ' Four clicks leave the panel hidden and the saved setting as it was when the test
            ' began.
            Form.QuantityCalculationToolStripMenuItem.PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub OnlineHelpHandsTheAddressToTheBrowserOrShowsTheError()
        Dim Opened As String = Path.Combine(Folder, "opened")
        Dim Browser As String = Path.Combine(Folder, "browser")
        ' The script writes the arguments it is called with into the Opened file; chmod makes it
        ' executable.
        File.WriteAllText(Browser, "#!/bin/sh" & vbLf & "echo ""$@"" > """ & Opened & """" & vbLf)
        Diagnostics.Process.Start("chmod", "+x """ & Browser & """").WaitForExit()
        ' Mono hands help to the program that MONO_HELP_VIEWER names.
        Dim Viewer As String = Environment.GetEnvironmentVariable("MONO_HELP_VIEWER")
        Try
            Using Form As MTForm = ShowForm()
                Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", Browser)
                Form.OnlineHelpToolStripMenuItem.PerformClick()
                ' Pumps until the script has received the forum address.
                PumpUntil(Function() File.Exists(Opened) AndAlso File.ReadAllText(Opened).Contains("http://www.modbus-help.example/forum/"))

                Dim Message As String = Nothing
                ' When the help program cannot be started, the form has to report it in a message
                ' box.
                Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", Path.Combine(Folder, "no-browser"))
                Using AnswerMessageBox(Sub(Text) Message = Text)
                    Form.OnlineHelpToolStripMenuItem.PerformClick()
                End Using
                Assert.Contains("could not load", Message)
            End Using
        Finally
            Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", Viewer)
        End Try
    End Sub

    <Fact>
    Public Sub ExitClosesTheProgramAndSavesTheSettings()
        ' A marker value for LastDirectory that only a save during Exit can make permanent.
        Dim Marker As String = Path.Combine(Folder, "exit")
        ' File > Exit in the program as its start runs it, with a setting changed but not saved.
        AnswerWindow(Function(Window) TypeOf Window Is MTForm,
                    Sub(Window)
                        Settings.LastDirectory = Marker
                        CType(Window, MTForm).ExitToolStripMenuItem.PerformClick()
                    End Sub)
        ' Runs the program's start-up with no command-line arguments, as a normal launch does.
        ModbusKom.My.MyProject.Application.Run({})
        Assert.Empty(Application.OpenForms.OfType(Of MTForm)())
        Settings.Reload()
        ' The marker still being there after Reload shows that Exit saved the changed setting.
        Assert.Equal(Marker, Settings.LastDirectory)
    End Sub

    <Fact>
    Public Sub AboutShowsTitleAndVersionAndCloses()
        Using Form As MTForm = ShowForm()
            Dim Shown As String = Nothing
            ' The watcher reads the dialog's labels and presses OK, which has to close it.
            AnswerWindow(Function(Window) TypeOf Window Is About,
                         Sub(Window)
                             Dim Box As About = Window
                             Shown = Box.TitleLabel.Text & " " & Box.VersionLabel.Text
                             Box.OKButton.PerformClick()
                         End Sub)
            Form.AboutToolStripMenuItem.PerformClick()
            ' The title and version together give the program name, the word Version and the
            ' assembly's version number.
            Assert.Equal("ModbusKom Version " & GetType(MTForm).Assembly.GetName().Version.ToString(), Shown)
            Assert.Empty(Application.OpenForms.OfType(Of About)())
        End Using
    End Sub

    <Fact>
    Public Sub OpenRefusesAFileThatIsNotASettingsFile()
        Dim File As String = Path.Combine(Folder, "other.ams")
        ' The generator attribute differs from the one a saved settings file carries, so Open has
        ' to refuse the file.
        IO.File.WriteAllText(File, "<?xml version=""1.0""?><settings generator=""SomethingElse""><Port>1</Port></settings>")
        Using Form As MTForm = ShowForm()
            Dim Title As String = Form.Text
            Dim Message As String = Nothing
            AnswerFileDialog(File)
            AnswerMessageBox(Sub(Text) Message = Text)
            Form.OpenToolStripMenuItem.PerformClick()
            Assert.Equal("This file is not created by AVReporter Communication Tester!", Message)
            ' The port remains at the form's default of 502 and the title stays unchanged, so
            ' nothing from the refused file was taken.
            Assert.Equal(502D, Form.IPPort.Value)
            Assert.Equal(Title, Form.Text)
        End Using
    End Sub

End Class
