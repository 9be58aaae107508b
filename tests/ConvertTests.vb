''' <summary>
''' Checks that the form's quantity calculation turns a value into the holding-register words shown
''' in GetR1 and GetR2.
''' </summary>
Public Class ConvertTests

    <Fact>
    Public Sub ConvertQuantityToHoldingRegisters()
        Using Form As MTForm = ShowForm(Calculation:=True)
            Form.ConvType.SelectedIndex = 6 ' 7 Float32 [R1R2]
            Form.ConvVal.Value = 1
            Form.Button5.PerformClick()
            Assert.Equal("0", Form.GetR1.Text)
            ' 1.0 as an IEEE 754 single is 3F800000, so R1 expects the low word 0 and R2 the high
            ' word 3F80, which is 16256.
            Assert.Equal("16256", Form.GetR2.Text)

            ' Index 8 stands for type 11, Digital Function.
            Form.ConvType.SelectedIndex = 8
            Form.Button5.PerformClick()
            Assert.Equal("1", Form.GetR1.Text)
        End Using
    End Sub

End Class
