''' <summary>
''' The rules that Calculate and Convert rest on. RegisterConvert's result is (status, measure
''' error flag, threshold flag, quantity).
''' </summary>
Public Class DataTypeClassTests

    ''' <summary>
    ''' One converter serves all of a test's calls, and xUnit creates a new instance of this class
    ''' for each test.
    ''' </summary>
    Private ReadOnly DataType As New DataTypeClass

    Private Function Calc(ByVal ModbusDataType As Byte, ByVal Registers() As Integer, Optional ByVal ScaleDataType As Byte = 0, Optional ByVal ScaleRegisters() As Integer = Nothing, Optional ByVal Multiplier As Double = 1, Optional ByVal Mask As Integer = 0, Optional ByVal Offset As Double = 0) As Double()
        ' Turns the measure error, its change and the threshold off with zero values, and sends
        ' {0, 0} as the scale registers when none are given.
        Return DataType.RegisterConvert(ModbusDataType, ScaleDataType, Multiplier, Mask, Offset, False, 0, False, 0, False, 0, 0, Registers, If(ScaleRegisters, {0, 0}), -1)
    End Function

    Private Sub AssertQuantity(ByVal Expected As Double, ByVal ModbusDataType As Byte, ByVal ParamArray Registers() As Integer)
        Dim Result() As Double = Calc(ModbusDataType, Registers)
        Assert.Equal(0.0, Result(0))
        ' Status 0 is success; quantities are compared to 9 decimal places because results such as
        ' 0.01 and -0.5 come out of Double arithmetic.
        Assert.Equal(Expected, Result(3), 9)
    End Sub

    <Fact>
    Public Sub EachTypeFamilyReadsItsRegistersInItsOrder()
        AssertQuantity(65535, 0, 65535)
        AssertQuantity(-1, 1, 65535)
        ' Types 2 and 3 join two words in opposite orders: 1 * 65536 + 2 = 131073, with the high
        ' word first for type 2 and last for type 3.
        AssertQuantity(131073, 2, 1, 2)
        AssertQuantity(131073, 3, 2, 1)
        AssertQuantity(-1, 4, 65535, 65535)
        ' Types 6 and 7 are the two word orders of a Float32 whose words are 0 and &H3F80, and
        ' both give 1.
        AssertQuantity(1, 6, 0, &H3F80)
        AssertQuantity(1, 7, &H3F80, 0)
        AssertQuantity(&H12, 8, &H1234)
        AssertQuantity(&H34, 9, &H1234)
        ' &HFFFE is -2 as a signed word, and type 10 turns it into 10^-2 = 0.01.
        AssertQuantity(0.01, 10, &HFFFE)
        AssertQuantity(1, 11, 1)
        AssertQuantity(0, 11, 2)
        AssertQuantity(0, 12, 1)
        ' Type 15 joins its words as decimal digits: 12 * 10000 + 3456 = 123456.
        AssertQuantity(123456, 15, 12, 3456)
        AssertQuantity(-0.5, 27, 2500)
        AssertQuantity(2500, 42, 25, 2)
        ' Products of unsigned words may pass the Integer range.
        AssertQuantity(50000.0 * 60000, 36, 50000, 60000)
        ' 3000^3 = 2.7E10 must come through whole; types 46 and 48 read their words from opposite
        ' ends, and a third word of 1 adds a factor of 10.
        AssertQuantity(3000.0 ^ 3, 38, 3000, 3000, 3000)
        AssertQuantity(300.0 ^ 4, 40, 300, 300, 300, 300)
        AssertQuantity(50000.0 * 60000 * 10, 46, 50000, 60000, 1)
        AssertQuantity(50000.0 * 60000 * 10, 48, 1, 60000, 50000)
        AssertQuantity(1, 68, 1, 0, 0, 0)
        AssertQuantity(1234, 75, &H1234)
        ' Type 78 gives 10 / 4 = 2.5, and the non-finite test below gives it 1 and 0.
        AssertQuantity(2.5, 78, 10, 4)
        ' A type 27 word past 3999 is a conversion error.
        Assert.Equal(-1.0, Calc(27, {4000})(0))
    End Sub

    <Fact>
    Public Sub ScaleMultiplierAndOffsetApplyToTheQuantity()
        ' Scale Factor 10^-2 from the scale registers, then * Multiplier - Offset.
        Assert.Equal(20.0, Calc(0, {2500}, 11, {&HFFFE}, 2, 0, 30)(3), 9)
        ' Scale type 3 over {1, 2} is 131073, as type 3 reads it for a quantity, so a quantity of
        ' 3 becomes 393219.
        Assert.Equal(131073.0 * 3, Calc(0, {3}, 3, {1, 2})(3))
    End Sub

    <Fact>
    Public Sub MaskKeepsOnlyItsBits()
        ' 6 And 4 = 4, then * 2 = 8, so here the mask comes before the Multiplier.
        Assert.Equal(8.0, Calc(0, {6}, Multiplier:=2, Mask:=4)(3))
        ' Types 13 and 14 test the masked bits and keep the Multiplier.
        Assert.Equal(3.0, Calc(13, {6}, Multiplier:=3, Mask:=2)(3))
        ' 6 And 8 is 0, so type 13 gives 0, while type 14 gives the Multiplier for the same bits.
        Assert.Equal(0.0, Calc(13, {6}, Multiplier:=3, Mask:=8)(3))
        Assert.Equal(3.0, Calc(14, {6}, Multiplier:=3, Mask:=8)(3))
        ' Types 58 to 61 use the Multiplier inside the function, and the mask after it.
        Assert.Equal(307.0, Calc(58, {3, 7}, Multiplier:=100)(3))
        ' 3 * 100 + 7 = 307, and 307 And 255 = 51.
        Assert.Equal(307.0 And 255, Calc(58, {3, 7}, Multiplier:=100, Mask:=255)(3))
    End Sub

    <Fact>
    Public Sub MeasureErrorIsFlaggedOrChanged()
        ' The register equals the measure error value 65535, so the flag is -1, yet the quantity
        ' is still scaled: 65535 * 2 = 131070.
        Dim Flagged() As Double = DataType.RegisterConvert(0, 0, 2, 0, 0, True, 65535, False, 5, False, 0, 0, {65535}, {0}, -1)
        Assert.Equal(-1.0, Flagged(1))
        Assert.Equal(131070.0, Flagged(3))
        ' The change value replaces the quantity before it is scaled.
        Dim Changed() As Double = DataType.RegisterConvert(0, 0, 2, 0, 0, True, 65535, True, 5, False, 0, 0, {65535}, {0}, -1)
        Assert.Equal(0.0, Changed(1))
        Assert.Equal(10.0, Changed(3))
        Assert.Equal(0.0, DataType.RegisterConvert(0, 0, 2, 0, 0, True, 65535, False, 5, False, 0, 0, {7}, {0}, -1)(1))
    End Sub

    <Fact>
    Public Sub ThresholdChecksTheScaledValue()
        ' The range is 0 to 40: 30 * 1 lies inside it, while 30 * 2 = 60 and the signed -1 from
        ' type 1 lie outside it.
        Assert.Equal(0.0, DataType.RegisterConvert(0, 0, 1, 0, 0, False, 0, False, 0, True, 0, 40, {30}, {0}, -1)(2))
        Assert.Equal(-1.0, DataType.RegisterConvert(0, 0, 2, 0, 0, False, 0, False, 0, True, 0, 40, {30}, {0}, -1)(2))
        Assert.Equal(-1.0, DataType.RegisterConvert(1, 0, 1, 0, 0, False, 0, False, 0, True, 0, 40, {65535}, {0}, -1)(2))
    End Sub

    <Fact>
    Public Sub NonFiniteValueIsReturnedAndFlagged()
        ' 1 / 0 is +Infinity; the status stays 0 and only the measure error flag is raised.
        Dim Result() As Double = Calc(78, {1, 0})
        Assert.Equal(0.0, Result(0))
        Assert.Equal(-1.0, Result(1))
        Assert.True(Double.IsPositiveInfinity(Result(3)))
    End Sub

    <Fact>
    Public Sub TooFewRegistersGiveStatusMinusTwo()
        ' A two-word type given one register, or a two-word scale given one scale register, fails
        ' as -2 with every other field 0.
        Assert.Equal({-2.0, 0, 0, 0}, Calc(2, {1}))
        Assert.Equal({-2.0, 0, 0, 0}, Calc(0, {1}, 3, {1}))
    End Sub

    <Fact>
    Public Sub WriteRegistersComeInTheTypesWordOrder()
        ' The write result is {word count, first word, second word}; 131073 splits into words 1
        ' and 2, with type 2 writing 1 first and type 3 writing 2 first.
        Assert.Equal({2, 1, 2}, DataType.GetQuantityRegistersforWrite(131073, 2, 1, 0, 0))
        Assert.Equal({2, 2, 1}, DataType.GetQuantityRegistersforWrite(131073, 3, 1, 0, 0))
        Assert.Equal({2, 0, &H3F80}, DataType.GetQuantityRegistersforWrite(1, 6, 1, 0, 0))
        Assert.Equal({2, &H3F80, 0}, DataType.GetQuantityRegistersforWrite(1, 7, 1, 0, 0))
        Assert.Equal({1, 65535, 0}, DataType.GetQuantityRegistersforWrite(-1, 1, 1, 0, 0))
        ' (Quantity + Offset) / Multiplier inverts the read formula.
        Assert.Equal({1, 235, 0}, DataType.GetQuantityRegistersforWrite(20.5, 0, 0.1, 0, 3))
        Assert.Equal({1, 1, 0}, DataType.GetQuantityRegistersforWrite(1, 11, 1, 0, 0))
        Assert.Equal({1, 0, 0}, DataType.GetQuantityRegistersforWrite(1, 12, 1, 0, 0))
    End Sub

    <Fact>
    Public Sub WriteValueOutOfRangeGivesStatusMinusOne()
        ' A value too large for type 2, and a Multiplier of 0 that the inverse would divide by,
        ' both give status -1.
        Assert.Equal(-1, DataType.GetQuantityRegistersforWrite(3000000000.0, 2, 1, 0, 0)(0))
        Assert.Equal(-1, DataType.GetQuantityRegistersforWrite(1, 0, 0, 0, 0)(0))
    End Sub

End Class
