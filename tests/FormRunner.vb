Imports System.Diagnostics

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
