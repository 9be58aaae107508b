' Handles the main form's menu commands and a few control events: resetting the status counters,
' toggling options that are stored in My.Settings, switching the layout between two views, and
' saving or loading the test setup as an XML file. The save handler writes each listed control's
' value as a named child element of a settings root that carries a generator attribute. The open
' handler checks that attribute, then matches elements by name and assigns them back to the same
' controls. LoadFileName and My.Settings.LastDirectory are shared by both handlers, so a file
' opened or saved becomes the default name and folder for the next dialog. ChangeView shifts list
' box sizes by fixed amounts rather than setting them, so calls must alternate between the two
' states.
Imports System.IO
Imports System.Threading
Imports System.Xml
Partial Public Class MTForm
    Inherits System.Windows.Forms.Form
#Region "Other"

    ''' <summary>
    ''' Clears the run counters and the error list, and puts a dash into each status label listed
    ''' here, so the display shows no data until the next run fills it in again.
    ''' </summary>
    Private Sub ResetStatusToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ResetStatusToolStripMenuItem.Click
        ThreadStart = 0
        ThreadStop = 0
        SentMes = 0
        ErrorNum = 0
        ListBox2.Items.Clear()
        MaxTime = 0
        FramesSent.Text = "-"
        Errors.Text = "-"
        LastExe.Text = "-"
        LastExeNow.Text = "-"
        MaxEXE.Text = "-"
        Thread_Start.Text = "-"
        Thread_Stop.Text = "-"
    End Sub
    Private Sub QuantityCalculationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles QuantityCalculationToolStripMenuItem.Click
        ' Flips the check mark and the stored setting together and saves at once so the choice
        ' survives a restart, then re-lays out the form through ChangeView with FirstRun left
        ' False.
        If Not QuantityCalculationToolStripMenuItem.Checked Then
            QuantityCalculationToolStripMenuItem.Checked = True
            My.Settings.QuantityCalculation = True
        Else
            QuantityCalculationToolStripMenuItem.Checked = False
            My.Settings.QuantityCalculation = False
        End If
        My.Settings.Save()
        ChangeView()
    End Sub
    ''' <summary>
    ''' Shows or hides the two extra group boxes and moves the labels and list boxes 65 pixels down
    ''' or up to make room; group box widths and control positions are set absolutely, but list box
    ''' sizes change by relative amounts.
    ''' </summary>
    Private Sub ChangeView(Optional ByVal FirstRun As Boolean = False)
        If QuantityCalculationToolStripMenuItem.Checked Then
            GroupBox5.Visible = True
            GroupBox4.Visible = True
            GroupBox1.Width = 669
            GroupBox3.Width = 669
            Label2.Location = New Point(5, 369)
            Label3.Location = New Point(366, 369)
            ListBox1.Location = New Point(8, 387)
            ListBox2.Location = New Point(369, 387)
            If Not FirstRun Then
                ' FirstRun skips the shrink, so a first call for the checked view only moves the
                ' controls and keeps their current sizes. After that, sizes stay consistent only
                ' if checked and unchecked calls alternate: a height of 300 becomes 235 when
                ' checked and 300 again when unchecked.
                ListBox1.Height = ListBox1.Size.Height - 65
                ListBox2.Height = ListBox2.Size.Height - 65
                ListBox2.Width = ListBox2.Size.Width - 375
            End If
        Else
            GroupBox5.Visible = False
            GroupBox4.Visible = False
            GroupBox1.Width = GroupBox2.Size.Width
            GroupBox3.Width = GroupBox2.Size.Width
            Label2.Location = New Point(5, 304)
            Label3.Location = New Point(366, 304)
            ListBox1.Location = New Point(8, 322)
            ListBox2.Location = New Point(369, 322)
            ' This branch has no FirstRun guard, so every call grows both lists by 65 pixels in
            ' height and ListBox2 by 375 in width, the amounts the checked branch removes.
            ListBox1.Height = ListBox1.Size.Height + 65
            ListBox2.Height = ListBox2.Size.Height + 65
            ListBox2.Width = ListBox2.Size.Width + 375
        End If
    End Sub
    ''' <summary>
    ''' Maps the codes 1 to 4 to the four register type names; any other code, including 0, falls
    ''' through the Select Case and returns the initial empty result.
    ''' </summary>
    Private Function RegType(ByVal RegCode As Integer) As String
        Dim result As String = ""
        Select Case RegCode
            Case 1
                result = "Coil Status"
            Case 2
                result = "Input Status"
            Case 3
                result = "Holding Register"
            Case 4
                result = "Input Register"
        End Select
        Return result
    End Function
    Private Sub AboutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AboutToolStripMenuItem.Click
        ' ShowDialog blocks until the window closes, and a form shown modally is not disposed when
        ' it closes, so Dispose releases it here.
        Dim NewForm As New About
        NewForm.ShowDialog()
        NewForm.Dispose()
    End Sub
    ''' <summary>
    ''' Appends one line to a file named relative to the current working directory, creating the
    ''' file if it does not exist; any error while opening or writing is swallowed, so a failed log
    ''' write never interrupts the caller.
    ''' </summary>
    Public Sub log(ByVal message As String, ByVal filename As String)
        Dim writer As StreamWriter
        Try
            ' If the constructor throws, writer is still Nothing, which is why the Finally block
            ' checks it before closing.
            writer = New StreamWriter(Environment.CurrentDirectory & "\" & filename, True)
            writer.WriteLine(message)
        Catch
        Finally
            If writer IsNot Nothing Then
                writer.Close()
            End If
        End Try
    End Sub

    Private Sub LogRegistersToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LogRegistersToolStripMenuItem.Click
        ' Same toggle pattern as the quantity option: the check mark and the setting change
        ' together and are saved immediately, but no layout change follows.
        If Not LogRegistersToolStripMenuItem.Checked Then
            LogRegistersToolStripMenuItem.Checked = True
            My.Settings.LogRegistersCSV = True
        Else
            LogRegistersToolStripMenuItem.Checked = False
            My.Settings.LogRegistersCSV = False
        End If
        My.Settings.Save()
    End Sub
    Private Sub LogEventsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LogEventsToolStripMenuItem.Click
        If Not LogEventsToolStripMenuItem.Checked Then
            LogEventsToolStripMenuItem.Checked = True
            My.Settings.LogEventsCSV = True
        Else
            LogEventsToolStripMenuItem.Checked = False
            My.Settings.LogEventsCSV = False
        End If
        My.Settings.Save()
    End Sub
    Private Sub ExitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExitToolStripMenuItem.Click
        ' Close raises the form's closing events first; Dispose then frees the form and its
        ' controls.
        Me.Close()
        Me.Dispose()
    End Sub
#End Region
#Region "XML Settings"
    Private Sub SavToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SavToolStripMenuItem.Click
        ' The last opened or saved file name is offered as the default, so saving right after an
        ' open targets that same file unless the user picks another.
        SaveFileDialog1.FileName = LoadFileName
        Try
            ' An empty LastDirectory, as on first use, falls back to the current working
            ' directory; both dialogs are always pointed at the same folder.
            If My.Settings.LastDirectory = "" Then
                OpenFileDialog1.InitialDirectory = Environment.CurrentDirectory
                SaveFileDialog1.InitialDirectory = Environment.CurrentDirectory
            Else
                OpenFileDialog1.InitialDirectory = My.Settings.LastDirectory
                SaveFileDialog1.InitialDirectory = My.Settings.LastDirectory
            End If
        Catch ex As Exception
            OpenFileDialog1.InitialDirectory = My.Settings.LastDirectory
            SaveFileDialog1.InitialDirectory = My.Settings.LastDirectory
        End Try
        SaveFileDialog1.Filter = "AVReporter Modbus tester files (*.ams)|*.ams|All files (*.*)|*.*"
        ' Nothing is written unless the user confirms with OK; a cancelled dialog leaves the file
        ' name, title and settings unchanged.
        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim settingsXML As New XmlWriterSettings
            ' Indentation only affects layout; on load any whitespace nodes match no Case and are
            ' skipped.
            settingsXML.Indent = True
            settingsXML.IndentChars = "    "
            Try
                ' XmlWriter.Create writes an XML declaration before the root by default, which is
                ' why the open handler looks for the root at ChildNodes(1) rather than
                ' ChildNodes(0).
                Using xmlWrite As XmlWriter = XmlWriter.Create(SaveFileDialog1.FileName, settingsXML)
                    xmlWrite.WriteStartElement("settings")
                    ' This attribute is the marker the open handler compares, ignoring case,
                    ' before it loads any value.
                    xmlWrite.WriteAttributeString("generator", "AVReporterModbusTester")
                    xmlWrite.WriteElementString("IP", IP1.Text)
                    xmlWrite.WriteElementString("Port", IPPort.Text)
                    xmlWrite.WriteElementString("SlaveAddress", A1.Text)
                    xmlWrite.WriteElementString("TimeOut", T1.Text)
                    xmlWrite.WriteElementString("Attempt", S1.Text)
                    ' Integers, Decimals and Booleans become strings through implicit conversion
                    ' here. The load handler reads them back with Convert.ToInt32, or with
                    ' Convert.ToDecimal for the controls that take decimal places.
                    xmlWrite.WriteElementString("DeviceType", DeviceTypeID.SelectedIndex)
                    xmlWrite.WriteElementString("RefreshTime", RefTime.Value)
                    ' Booleans convert to the text True or False, which Convert.ToBoolean accepts
                    ' on load.
                    xmlWrite.WriteElementString("Read1Checked", CheckBox1.Checked)
                    xmlWrite.WriteElementString("SR1", SR1.Value)
                    xmlWrite.WriteElementString("N1", N1.Value)
                    xmlWrite.WriteElementString("TP1", TP1.SelectedIndex)
                    xmlWrite.WriteElementString("Read2Checked", CheckBox2.Checked)
                    xmlWrite.WriteElementString("SR2", SR2.Value)
                    xmlWrite.WriteElementString("N2", N2.Value)
                    xmlWrite.WriteElementString("TP2", TP2.SelectedIndex)
                    xmlWrite.WriteElementString("Read3Checked", CheckBox3.Checked)
                    xmlWrite.WriteElementString("SR3", SR3.Value)
                    xmlWrite.WriteElementString("N3", N3.Value)
                    xmlWrite.WriteElementString("TP3", TP3.SelectedIndex)
                    xmlWrite.WriteElementString("Write1Checked", WE1.Checked)
                    xmlWrite.WriteElementString("WR1", WR1.Value)
                    xmlWrite.WriteElementString("Bit1", Bit1.Value)
                    xmlWrite.WriteElementString("V1", V1.Value)
                    xmlWrite.WriteElementString("WT1", WT1.SelectedIndex)
                    xmlWrite.WriteElementString("Write2Checked", WE2.Checked)
                    xmlWrite.WriteElementString("WR2", WR2.Value)
                    xmlWrite.WriteElementString("Bit2", Bit2.Value)
                    xmlWrite.WriteElementString("V2", V2.Value)
                    xmlWrite.WriteElementString("WT2", WT2.SelectedIndex)
                    ' The decimal text follows the current culture's decimal separator, and
                    ' Convert.ToDecimal on load parses with the current culture too, so values
                    ' read back correctly when both steps use the same separator.
                    xmlWrite.WriteElementString("ConvVal", ConvVal.Value)
                    xmlWrite.WriteElementString("ConvType", ConvType.SelectedIndex)
                    xmlWrite.WriteElementString("ModbusDataType", ModbusDataType.SelectedIndex)
                    xmlWrite.WriteElementString("ScaleDataType", ScaleDataType.SelectedIndex)
                    xmlWrite.WriteElementString("Pointer", Pointer.Value)
                    xmlWrite.WriteElementString("Multiplier", Multiplier.Value)
                    xmlWrite.WriteElementString("Offset", Offset.Value)
                    xmlWrite.WriteElementString("SelectMask", SelectMask.SelectedIndex)
                    xmlWrite.WriteElementString("CustomMask", CustomMask.Value)
                    xmlWrite.WriteElementString("MeasureErrorEnabled", MeasureErrorEnabled.Checked)
                    xmlWrite.WriteElementString("MeasureErrorValue", MeasureErrorValue.Value)
                    xmlWrite.WriteElementString("MeasureErrorChangeEnabled", MeasureErrorChangeEnabled.Checked)
                    xmlWrite.WriteElementString("MeasureErrorChangeValue", MeasureErrorChangeValue.Value)
                    xmlWrite.WriteElementString("ThresholdEnabled", ThresholdEnabled.Checked)
                    xmlWrite.WriteElementString("ThresholdMin", ThresholdMin.Value)
                    xmlWrite.WriteElementString("ThresholdMax", ThresholdMax.Value)
                    ' WriteEndElement closes the settings root; leaving the Using block disposes
                    ' the writer, which finishes the document and closes the file.
                    xmlWrite.WriteEndElement()
                    xmlWrite.Flush()
                End Using
            Catch ex As Exception
                ' Returning here skips the updates below, so the form keeps referring to the
                ' previously loaded or saved file.
                MsgBox(ex.Message, MsgBoxStyle.Critical)
                Exit Sub
            End Try
            ' Only after a successful write does the saved path become the current file, shown in
            ' the title bar, and its folder the default for both dialogs next time.
            LoadFileName = SaveFileDialog1.FileName
            Me.Text = "AVReporter Modbus Communication Tester [" & System.IO.Path.GetFileName(LoadFileName) & "]"
            My.Settings.LastDirectory = System.IO.Path.GetDirectoryName(LoadFileName)
            My.Settings.Save()
        End If
    End Sub

    Private Sub OpenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenToolStripMenuItem.Click
        OpenFileDialog1.Filter = "AVReporter Modbus tester files (*.ams)|*.ams|All files (*.*)|*.*"
        Try
            If My.Settings.LastDirectory = "" Then
                OpenFileDialog1.InitialDirectory = Environment.CurrentDirectory
                SaveFileDialog1.InitialDirectory = Environment.CurrentDirectory
            Else
                OpenFileDialog1.InitialDirectory = My.Settings.LastDirectory
                SaveFileDialog1.InitialDirectory = My.Settings.LastDirectory
            End If
        Catch ex As Exception
            OpenFileDialog1.InitialDirectory = My.Settings.LastDirectory
            SaveFileDialog1.InitialDirectory = My.Settings.LastDirectory
        End Try
        ' Only Cancel stops here; any other dialog result goes on to load the chosen file.
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        ' The path is stored before the file is validated, so even when loading fails below, the
        ' next save dialog offers this name.
        LoadFileName = OpenFileDialog1.FileName
        Dim reader As New System.Xml.XmlTextReader(LoadFileName)
        ' With no resolver, references in the file to external DTDs or entities are not fetched
        ' while loading.
        reader.XmlResolver = Nothing
        Dim xmldoc As New XmlDocument()
        Dim node As XmlNode
        Try
            xmldoc.Load(reader)
            reader.Close()
            ' ChildNodes(1) is the root that follows the declaration written on save. A file with
            ' something else at that position, or without a generator attribute, throws here and
            ' is reported by the Catch block instead of this message. The lowercase comparison
            ' accepts the marker in any letter case.
            If xmldoc.ChildNodes(1).Attributes("generator").Value.ToLower <> "avreportermodbustester" Then
                MsgBox("This file is not created by AVReporter Communication Tester!", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
        Catch ex As Exception
            ' The reader is closed on both paths so the file handle is released even when the load
            ' fails.
            reader.Close()
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Exit Sub
        End Try
        Try
            ' Elements are matched by name, so their order in the file does not matter. Unknown
            ' elements are ignored, and a missing element leaves its control unchanged. If a value
            ' fails to convert, every control set before it keeps its new value. The type combos
            ' come first, as they set the limits of the values that the file holds before them.
            For Each node In xmldoc.ChildNodes.Item(1).ChildNodes.Cast(Of XmlNode)().OrderBy(Function(n) Array.IndexOf({"WT1", "WT2", "ConvType"}, n.Name) < 0)
                Select Case node.Name
                    Case "IP" : IP1.Text = node.InnerText
                    ' NumericUpDown.Value throws ArgumentOutOfRangeException outside Minimum to
                    ' Maximum, and Convert.ToInt32 throws on non-numeric text; either stops the
                    ' loop and the Catch below reports it.
                    Case "Port" : IPPort.Value = Convert.ToInt32(node.InnerText)
                    Case "SlaveAddress" : A1.Value = Convert.ToInt32(node.InnerText)
                    Case "TimeOut" : T1.Value = Convert.ToInt32(node.InnerText)
                    Case "Attempt" : S1.Value = Convert.ToInt32(node.InnerText)
                    ' SelectedIndex accepts -1, which clears the selection, but throws for an
                    ' index at or above the item count.
                    Case "DeviceType" : DeviceTypeID.SelectedIndex = Convert.ToInt32(node.InnerText)
                    Case "RefreshTime" : RefTime.Value = Convert.ToInt32(node.InnerText)
                    Case "Read1Checked" : CheckBox1.Checked = Convert.ToBoolean(node.InnerText)
                    Case "SR1" : SR1.Value = Convert.ToInt32(node.InnerText)
                    Case "N1" : N1.Value = Convert.ToInt32(node.InnerText)
                    Case "TP1" : TP1.SelectedIndex = Convert.ToInt32(node.InnerText)
                    Case "Read2Checked" : CheckBox2.Checked = Convert.ToBoolean(node.InnerText)
                    Case "SR2" : SR2.Value = Convert.ToInt32(node.InnerText)
                    Case "N2" : N2.Value = Convert.ToInt32(node.InnerText)
                    Case "TP2" : TP2.SelectedIndex = Convert.ToInt32(node.InnerText)
                    Case "Read3Checked" : CheckBox3.Checked = Convert.ToBoolean(node.InnerText)
                    Case "SR3" : SR3.Value = Convert.ToInt32(node.InnerText)
                    Case "N3" : N3.Value = Convert.ToInt32(node.InnerText)
                    Case "TP3" : TP3.SelectedIndex = Convert.ToInt32(node.InnerText)
                    Case "Write1Checked" : WE1.Checked = Convert.ToBoolean(node.InnerText)
                    Case "WR1" : WR1.Value = Convert.ToInt32(node.InnerText)
                    Case "Bit1" : Bit1.Value = Convert.ToInt32(node.InnerText)
                    Case "V1" : V1.Value = Convert.ToInt32(node.InnerText)
                    Case "WT1" : WT1.SelectedIndex = Convert.ToInt32(node.InnerText)
                    Case "Write2Checked" : WE2.Checked = Convert.ToBoolean(node.InnerText)
                    Case "WR2" : WR2.Value = Convert.ToInt32(node.InnerText)
                    Case "Bit2" : Bit2.Value = Convert.ToInt32(node.InnerText)
                    Case "V2" : V2.Value = Convert.ToInt32(node.InnerText)
                    Case "WT2" : WT2.SelectedIndex = Convert.ToInt32(node.InnerText)
                    Case "ConvVal" : ConvVal.Value = Convert.ToDecimal(node.InnerText)
                    ' Setting ConvType fires ConvType_SelectedIndexChanged, which sets ConvVal's
                    ' range before ConvVal is assigned. For example, with type index 0 read first,
                    ' a stored ConvVal of 40000 fits 0 to 65535; if index 1 were still selected,
                    ' 40000 would exceed 32767 and throw.
                    Case "ConvType" : ConvType.SelectedIndex = Convert.ToInt32(node.InnerText)
                    Case "ModbusDataType" : ModbusDataType.SelectedIndex = Convert.ToInt32(node.InnerText)
                    Case "ScaleDataType" : ScaleDataType.SelectedIndex = Convert.ToInt32(node.InnerText)
                    Case "Pointer" : Pointer.Value = Convert.ToInt32(node.InnerText)
                    Case "Multiplier" : Multiplier.Value = Convert.ToDecimal(node.InnerText)
                    Case "Offset" : Offset.Value = Convert.ToDecimal(node.InnerText)
                    Case "SelectMask" : SelectMask.SelectedIndex = Convert.ToInt32(node.InnerText)
                    Case "CustomMask" : CustomMask.Value = Convert.ToInt32(node.InnerText)
                    Case "MeasureErrorEnabled" : MeasureErrorEnabled.Checked = Convert.ToBoolean(node.InnerText)
                    Case "MeasureErrorValue" : MeasureErrorValue.Value = Convert.ToDecimal(node.InnerText)
                    Case "MeasureErrorChangeEnabled" : MeasureErrorChangeEnabled.Checked = Convert.ToBoolean(node.InnerText)
                    Case "MeasureErrorChangeValue" : MeasureErrorChangeValue.Value = Convert.ToDecimal(node.InnerText)
                    Case "ThresholdEnabled" : ThresholdEnabled.Checked = Convert.ToBoolean(node.InnerText)
                    Case "ThresholdMin" : ThresholdMin.Value = Convert.ToDecimal(node.InnerText)
                    Case "ThresholdMax" : ThresholdMax.Value = Convert.ToDecimal(node.InnerText)
                End Select
            Next
        Catch ex As Exception
            ' Returning here skips the updates below, so the title still shows the previously
            ' loaded name.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Exit Sub
        End Try
        ' Reached only when every element was applied; the title shows just the file name, and its
        ' folder becomes the default for both dialogs.
        Me.Text = "AVReporter Modbus Communication Tester [" & System.IO.Path.GetFileName(LoadFileName) & "]"
        My.Settings.LastDirectory = System.IO.Path.GetDirectoryName(LoadFileName)
        My.Settings.Save()
    End Sub

    Private Sub ValueOfRegistersCopyToClipboardToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ValueOfRegistersCopyToClipboardToolStripMenuItem.Click
        Try
            ' Clipboard.SetText throws for Nothing or an empty string, and when the clipboard
            ' cannot be opened; any such error is ignored, so the command then does nothing.
            Clipboard.SetText(RegistersValueClipboard)
        Catch ex As Exception

        End Try
    End Sub
#End Region

    Private Sub OnlineHelpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OnlineHelpToolStripMenuItem.Click
        Try
            ' ShowHelp with a web address opens it in the default browser; any exception is shown
            ' in a message box instead of reaching the caller.
            Help.ShowHelp(Me, "http://www.modbus-help.example/forum/index.php?forums/avreporter-modbus-communication-tester-help.19/")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Index 0 is unsigned 16-bit, 0 to 65535. Index 1 is signed 16-bit, -32768 to
    ''' 32767. Any other index allows ±100,000,000. Changing Minimum or Maximum clamps the current
    ''' ConvVal.Value into the new range.
    ''' </summary>
    Private Sub ConvType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ConvType.SelectedIndexChanged
        ' Minimum is set before Maximum in each branch. For example, a ConvVal of 40000 under
        ' index 0 becomes 32767 after switching to index 1.
        If ConvType.SelectedIndex = 0 Then
            ConvVal.Minimum = 0
            ConvVal.Maximum = UInt16.MaxValue
        ElseIf ConvType.SelectedIndex = 1 Then
            ConvVal.Minimum = Int16.MinValue
            ConvVal.Maximum = Int16.MaxValue
        Else
            ConvVal.Minimum = -100000000
            ConvVal.Maximum = 100000000
        End If
    End Sub

    Private Sub Label42_Click(sender As Object, e As EventArgs) Handles Label42.Click
        Try
            ' GetR1.Text is converted implicitly to Decimal; text that is not a number, or a
            ' number outside V1's Minimum to Maximum, throws and is ignored, leaving V1 unchanged.
            V1.Value = GetR1.Text
        Catch
        End Try
    End Sub

    Private Sub Label43_Click(sender As Object, e As EventArgs) Handles Label43.Click
        Try
            ' Same as for V1: non-numeric or out-of-range text in GetR2 leaves V2 unchanged.
            V2.Value = GetR2.Text
        Catch
        End Try
    End Sub

End Class
