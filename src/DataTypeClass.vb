''' <summary>
''' Convert Dataregisters Modbus In Read Datatype
''' </summary>
''' <remarks></remarks>
Public Class DataTypeClass

#Region "    Public Function"

    ''' <summary>
    '''  Convert Modbus Registers
    ''' </summary>
    ''' <param name="ModbusDataType">Modbus Data Type</param>
    ''' <param name="ScaleDataType">Scale Data Type</param>
    ''' <param name="Multiplier">Multiplier for Modbus Data Type</param>
    ''' <param name="Mask">Bit Mask for Modbus Data Type</param>
    ''' <param name="Offset">Offset for Modbus Data Type</param>
    ''' <param name="MeasureErrorEnabled">Measure Error Value Enabled</param>
    ''' <param name="MeasureErrorValue">Measure Error Value</param>
    ''' <param name="MeasureErrorChangeEnabled">Measure Error to Quantity Enabled</param>
    ''' <param name="MeasureErrorChangeValue">Value to Change Measure Error</param>
    ''' <param name="ThresholdEnabled">Threshold Min-Max Value Enabled</param>
    ''' <param name="ThresholdMin">Min Value Threshold</param>
    ''' <param name="ThresholdMax">Max Value Threshold</param>
    ''' <param name="Registers">Registers Array to Convert</param>
    ''' <param name="ScaleRegisters">Scale Registers Array to Convert </param>
    ''' <param name="RBit">Bit for Word ( -1 , Byte0 or Byte1 )</param>
    ''' <returns>Array Result ( Result ,Error Value ,Threshold Error , Quantity)</returns>
    Public Function RegisterConvert(ByVal ModbusDataType As Byte, ByVal ScaleDataType As Byte, ByVal Multiplier As Double, ByVal Mask As Integer,
                                  ByVal Offset As Double, ByVal MeasureErrorEnabled As Boolean, ByVal MeasureErrorValue As Double,
                                  ByVal MeasureErrorChangeEnabled As Boolean, ByVal MeasureErrorChangeValue As Double,
                                  ByVal ThresholdEnabled As Boolean, ByVal ThresholdMin As Double, ByVal ThresholdMax As Double, ByVal Registers() As Integer, ByVal ScaleRegisters() As Integer, Optional ByVal RBit As Integer = -1) As Double()
        ' ScaleValue is only assigned by a matching ScaleDataType case. Any code outside 0 to 11
        ' leaves it at 0, so the final quantity collapses to minus Offset. Quantity likewise stays
        ' 0 when ModbusDataType matches no case.
        Dim ScaleValue As Double
        Dim Quantity As Double
        ' There are four slots. Slot 0 is the status: 0 ok, -1 when type 27 input is out of range,
        ' -2 on exception. Slot 1 is the measure error flag, slot 2 the threshold flag, and slot 3
        ' the converted value, which defaults to 0 until it is written at the end of the Try.
        Dim Result As Double() = New Double(3) {}

        Result(0) = 0
        Result(1) = 0
        Result(2) = 0


        ' Any exception lands in the Catch, which sets status -2. Examples are Registers or
        ' ScaleRegisters being shorter than the chosen type reads, an Integer product overflowing,
        ' or CLng overflowing.
        Try

            'Modbus Data Type Managment
            Select Case ModbusDataType
                Case 0 'UINT16
                    ' Each register is expected to hold one 16-bit word (0 to 65535), and the raw
                    ' value is used as is.
                    Quantity = Registers(0)
                Case 1 'SINT16
                    ' C_SINT16 reads the low 16 bits as two's complement, so 65535 becomes -1 and
                    ' 32768 becomes -32768.
                    Quantity = C_SINT16(Registers(0))
                Case 2 'UINT32
                    ' On little-endian hardware C_UINT32 puts its first argument into the low 16
                    ' bits. Registers {1, 2} give 2 * 65536 + 1 = 131073, while the swap case
                    ' below gives 65538 for the same input.
                    Quantity = C_UINT32(Registers(0), Registers(1))
                Case 3 'UINT32 SWAP
                    Quantity = C_UINT32(Registers(1), Registers(0))
                Case 4 'SINT32
                    Quantity = C_SINT32(Registers(0), Registers(1))
                Case 5 'SINT32 SWAP
                    Quantity = C_SINT32(Registers(1), Registers(0))
                Case 6 'REAL32
                    Quantity = C_ToFloat(Registers(0), Registers(1))
                Case 7 'REAL32 SWAP
                    Quantity = C_ToFloat(Registers(1), Registers(0))
                Case 8 'UINT8
                    ' Type 8 keeps the high byte and type 9 the low byte, so 0x1234 gives 18 and
                    ' 52 respectively.
                    Quantity = ((Registers(0) And &HFF00) >> 8)
                Case 9 'UINT8
                    Quantity = (Registers(0) And &HFF)
                Case 10 'ESPONENTE 10 SINT16
                    ' The signed register is used as an exponent of ten, e.g. 65534 (-2) gives
                    ' 0.01.
                    Quantity = System.Math.Pow(10, C_SINT16(Registers(0)))
                Case 11 'Bit On 1 , Off 0 , Reverse Act or Inact
                    ' With RBit -1 the whole register must equal exactly 1, so a value of 2 or 3
                    ' reads as 0.
                    If RBit = -1 Then
                        If Registers(0) = 1 Then
                            Quantity = 1
                        Else
                            Quantity = 0
                        End If
                    Else
                        ' 2 ^ RBit isolates a single bit, e.g. RBit 3 tests the value 8 within the
                        ' register.
                        If (Registers(0) And System.Math.Pow(2, RBit)) > 0 Then
                            Quantity = 1
                        Else
                            Quantity = 0
                        End If
                    End If
                Case 12
                    ' Type 12 runs the same tests as type 11 with the opposite result.
                    If RBit = -1 Then
                        If Registers(0) = 1 Then
                            Quantity = 0
                        Else
                            Quantity = 1
                        End If
                    Else
                        If (Registers(0) And System.Math.Pow(2, RBit)) > 0 Then
                            Quantity = 0
                        Else
                            Quantity = 1
                        End If
                    End If
                Case 13 'Bit Testato da Mask Rapporto 1/1
                    ' Any bit shared with Mask yields 1. A Mask of 0 therefore always yields 0
                    ' here, and 1 for type 14. The final step skips the Mask for types 13 and 14,
                    ' so this 0 or 1 is not masked again.
                    If (Registers(0) And Mask) > 0 Then
                        Quantity = 1
                    Else
                        Quantity = 0
                    End If
                Case 14 'Bit Testato da Mask Rapporto 1/0
                    If (Registers(0) And Mask) > 0 Then
                        Quantity = 0
                    Else
                        Quantity = 1
                    End If
                Case 15 '2 * UINT16
                    ' Registers are concatenated in decimal groups of four digits: {12, 3456}
                    ' gives 123456, so each register is meant to stay within 0 to 9999.
                    Quantity = Registers(0) * 10000 + Registers(1)
                Case 16 '2 * UINT16 SWAP
                    Quantity = Registers(1) * 10000 + Registers(0)
                Case 17 '2 * SINT16
                    Quantity = C_SINT16(Registers(0)) * 10000 + C_SINT16(Registers(1))
                Case 18 '2 * SINT16 SWAP
                    Quantity = C_SINT16(Registers(1)) * 10000 + C_SINT16(Registers(0))
                Case 19 '3 * UINT16
                    ' The Double literals keep these products in floating point, since 65535 *
                    ' 100000000 would overflow Integer arithmetic and raise an exception.
                    Quantity = Registers(0) * 100000000.0 + Registers(1) * 10000 + Registers(2)
                Case 20 '3 * UINT16 SWAP
                    Quantity = Registers(2) * 100000000.0 + Registers(1) * 10000 + Registers(0)
                Case 21 '3 * SINT16
                    ' C_SINT16 already returns Double, so the Integer literals in the signed
                    ' variants do not risk overflow.
                    Quantity = C_SINT16(Registers(0)) * 100000000 + C_SINT16(Registers(1)) * 10000 + C_SINT16(Registers(2))
                Case 22 '3 * SINT16 SWAP
                    Quantity = C_SINT16(Registers(2)) * 100000000 + C_SINT16(Registers(1)) * 10000 + C_SINT16(Registers(0))
                Case 23 '4 * UINT16
                    Quantity = Registers(0) * 1000000000000.0 + Registers(1) * 100000000.0 + Registers(2) * 10000 + Registers(3)
                Case 24 '4 * UINT16 SWAP
                    Quantity = Registers(3) * 1000000000000.0 + Registers(2) * 100000000.0 + Registers(1) * 10000 + Registers(0)
                Case 25 '4 * SINT16
                    Quantity = C_SINT16(Registers(0)) * 1000000000000 + C_SINT16(Registers(1)) * 100000000 + C_SINT16(Registers(2)) * 10000 + C_SINT16(Registers(3))
                Case 26 '4 * SINT16 SWAP
                    Quantity = C_SINT16(Registers(3)) * 1000000000000 + C_SINT16(Registers(2)) * 100000000 + C_SINT16(Registers(1)) * 10000 + C_SINT16(Registers(0))
                Case 27 'Stato incrocio 3 fasi - 16bit

                    ' Values outside 0 to 3999 set status -1 and leave Quantity at 0. Measure
                    ' error, scaling, offset and the threshold check still run afterwards.
                    If Registers(0) < 0 Or Registers(0) > 3999 Then
                        Result(0) = -1
                    ElseIf Registers(0) < 1000 Then
                        ' Each band of a thousand maps onto -1 to 1. 0 to 999 gives -r/1000 (500
                        ' -> -0.5) and 1000 gives 1. 1001 to 1999 gives (2000 - r)/1000 (1500 ->
                        ' 0.5) and 2000 gives 0. 2001 to 2999 gives (2000 - r)/1000 (2500 ->
                        ' -0.5), 3000 gives 1, and 3001 to 3999 gives (4000 - r)/1000 (3500 ->
                        ' 0.5).
                        Quantity = (0 - Registers(0)) / 1000
                    ElseIf Registers(0) = 1000 Then
                        Quantity = 1
                    ElseIf Registers(0) > 1000 And Registers(0) < 2000 Then
                        Quantity = (-1 * (Registers(0) - 1000) + 1000) / 1000
                    ElseIf Registers(0) = 2000 Then
                        Quantity = 0
                    ElseIf Registers(0) > 2000 And Registers(0) < 3000 Then
                        Quantity = (2000 - Registers(0)) / 1000
                    ElseIf Registers(0) = 3000 Then
                        Quantity = 1
                    ElseIf Registers(0) > 3000 And Registers(0) < 4000 Then
                        Quantity = (-1 * (Registers(0) - 3000) + 1000) / 1000
                    End If
                Case 28 'Addition 2 * UINT16 
                    ' Sums of raw words fit easily in Integer, since four times 65535 is 262140.
                    Quantity = Registers(0) + Registers(1)
                Case 29 'Addition 2 * SINT16 
                    Quantity = C_SINT16(Registers(0)) + C_SINT16(Registers(1))
                Case 30 'Addition 4 * UINT16 
                    Quantity = Registers(0) + Registers(1) + Registers(2) + Registers(3)
                Case 31 'Addition 4 * SINT16 
                    Quantity = C_SINT16(Registers(0)) + C_SINT16(Registers(1)) + C_SINT16(Registers(2)) + C_SINT16(Registers(3))
                Case 32 'Average 3 * UINT16 
                    ' The / operator yields a Double, so {1, 2, 2} averages to about 1.667 instead
                    ' of truncating.
                    Quantity = (Registers(0) + Registers(1) + Registers(2)) / 3
                Case 33 'Average 3 * SINT16  
                    Quantity = (C_SINT16(Registers(0)) + C_SINT16(Registers(1)) + C_SINT16(Registers(2))) / 3
                Case 34 'Average 4 * UINT16 
                    Quantity = (Registers(0) + Registers(1) + Registers(2) + Registers(3)) / 4
                Case 35 'Average 4 * SINT16 
                    Quantity = (C_SINT16(Registers(0)) + C_SINT16(Registers(1)) + C_SINT16(Registers(2)) + C_SINT16(Registers(3))) / 4
                Case 36 'Multiplication 2 * UINT16  
                    ' CDbl on the first factor makes the whole product floating point. 65535 *
                    ' 65535 in Integer arithmetic would overflow and end in status -2.
                    Quantity = CDbl(Registers(0)) * Registers(1)
                Case 37 'Multiplication 2 * SINT16  
                    Quantity = C_SINT16(Registers(0)) * C_SINT16(Registers(1))
                Case 38 'Multiplication 3 * UINT16  
                    Quantity = CDbl(Registers(0)) * Registers(1) * Registers(2)
                Case 39 'Multiplication 3 * SINT16  
                    Quantity = C_SINT16(Registers(0)) * C_SINT16(Registers(1)) * C_SINT16(Registers(2))
                Case 40 'Multiplication 4 * UINT16  
                    Quantity = CDbl(Registers(0)) * Registers(1) * Registers(2) * Registers(3)
                Case 41 'Multiplication 4 * SINT16  
                    Quantity = C_SINT16(Registers(0)) * C_SINT16(Registers(1)) * C_SINT16(Registers(2)) * C_SINT16(Registers(3))
                Case 42 'A * 10 UINT16 ^ B
                    ' The exponent is read unsigned here, so only the signed variants can scale
                    ' the value down.
                    Quantity = Registers(0) * System.Math.Pow(10, Registers(1))
                Case 43 'A * 10 SINT16 ^ B
                    Quantity = C_SINT16(Registers(0)) * System.Math.Pow(10, C_SINT16(Registers(1)))
                Case 44 'B * 10 UINT16 ^ A
                    Quantity = Registers(1) * System.Math.Pow(10, Registers(0))
                Case 45 'B * 10 SINT16 ^ A
                    Quantity = C_SINT16(Registers(1)) * System.Math.Pow(10, C_SINT16(Registers(0)))
                Case 46 'AxB * 10 UINT16 ^ (C)
                    Quantity = CDbl(Registers(0)) * Registers(1) * System.Math.Pow(10, Registers(2))
                Case 47 'AxB * 10 SINT16 ^ (C)
                    Quantity = C_SINT16(Registers(0)) * C_SINT16(Registers(1)) * System.Math.Pow(10, C_SINT16(Registers(2)))
                Case 48 'CxB * 10 UINT16 ^ (A)
                    Quantity = CDbl(Registers(2)) * Registers(1) * System.Math.Pow(10, Registers(0))
                Case 49 'CxB * 10 SINT16 ^ (A)
                    Quantity = C_SINT16(Registers(2)) * C_SINT16(Registers(1)) * System.Math.Pow(10, C_SINT16(Registers(0)))
                Case 50 'A / Milli*10^B 
                    ' Dividing by 0.001 * 10^B equals A * 1000 / 10^B: A 5 with B 3 gives 5, and
                    ' with B 0 gives 5000.
                    Quantity = Registers(0) / (0.001 * System.Math.Pow(10, Registers(1)))
                Case 51 'A / Milli*10^B 
                    Quantity = C_SINT16(Registers(0)) / (0.001 * System.Math.Pow(10, C_SINT16(Registers(1))))
                Case 52 'B / Milli*10^A  
                    Quantity = Registers(1) / (0.001 * System.Math.Pow(10, Registers(0)))
                Case 53 'B / Milli*10^A 
                    Quantity = C_SINT16(Registers(1)) / (0.001 * System.Math.Pow(10, C_SINT16(Registers(0))))
                Case 54 'A / B * C
                    ' Integer / Integer yields Double, so a zero divisor produces Infinity or NaN
                    ' instead of an exception. Those results are flagged after the final
                    ' calculation.
                    Quantity = Registers(0) / Registers(1) * Registers(2)
                Case 55 'A / B * C
                    Quantity = C_SINT16(Registers(0)) / C_SINT16(Registers(1)) * C_SINT16(Registers(2))
                Case 56 'C / B * A
                    Quantity = Registers(2) / Registers(1) * Registers(0)
                Case 57 'C / B * A
                    Quantity = C_SINT16(Registers(2)) / C_SINT16(Registers(1)) * C_SINT16(Registers(0))
                Case 58 'UINT16 * Mult + UINT16
                    ' Multiplier is consumed here, so the final step for types 58 to 61 scales
                    ' without it. {3, 4} with Multiplier 65536 gives 196612.
                    Quantity = Registers(0) * Multiplier + Registers(1)
                Case 59 'SINT16 * Mult + SINT16
                    Quantity = C_SINT16(Registers(0)) * Multiplier + C_SINT16(Registers(1))
                Case 60 'UINT16 * Mult + UINT16 SWAP
                    Quantity = Registers(1) * Multiplier + Registers(0)
                Case 61 'SINT16 * Mult + SINT16 SWAP
                    Quantity = C_SINT16(Registers(1)) * Multiplier + C_SINT16(Registers(0))
                Case 62 '(SINT32) * 10 ^ C
                    ' Registers(0) is the low word of the signed 32-bit value and Registers(2) a
                    ' signed power of ten: {100, 0, 65535} gives 100 * 10^-1 = 10.
                    Quantity = C_SINT32(Registers(0), Registers(1)) * System.Math.Pow(10, C_SINT16(Registers(2)))
                Case 63 '(SINT32 SWAP) * 10 ^ A
                    ' Here Registers(2) supplies the low word, Registers(1) the high word, and
                    ' Registers(0) the exponent.
                    Quantity = C_SINT32(Registers(2), Registers(1)) * System.Math.Pow(10, C_SINT16(Registers(0)))
                Case 64 '(REAL32) * C * 10 ^ D
                    ' This reads four registers: a float from the first two, a signed factor from
                    ' the third and a signed exponent from the fourth.
                    Quantity = C_ToFloat(Registers(0), Registers(1)) * C_SINT16(Registers(2)) * System.Math.Pow(10, C_SINT16(Registers(3)))
                Case 65 '(REAL32 SWAP) * B * 10 ^ A
                    Quantity = C_ToFloat(Registers(3), Registers(2)) * C_SINT16(Registers(1)) * System.Math.Pow(10, C_SINT16(Registers(0)))
                Case 66 '(2 * SINT16) * C * 10 ^ D
                    Quantity = (C_SINT16(Registers(0)) * 10000 + C_SINT16(Registers(1))) * C_SINT16(Registers(2)) * System.Math.Pow(10, C_SINT16(Registers(3)))
                Case 67 '(2 * SINT16 SWAP) * B * 10 ^ A
                    Quantity = (C_SINT16(Registers(3)) * 10000 + C_SINT16(Registers(2))) * C_SINT16(Registers(1)) * System.Math.Pow(10, C_SINT16(Registers(0)))


                Case 68 '4 * UINT16 To Bit64
                    ' The 64-bit integer is returned as a Double, so values beyond 2^53 lose their
                    ' lowest digits.
                    Quantity = C_UINT64(Registers(0), Registers(1), Registers(2), Registers(3))
                Case 69 '4 * UINT16 To Bit64 SWAP
                    Quantity = C_UINT64(Registers(3), Registers(2), Registers(1), Registers(0))
                Case 70 '4 * UINT16 To BitS64
                    Quantity = C_SINT64(Registers(0), Registers(1), Registers(2), Registers(3))
                Case 71 '4 * UINT16 To BitS64 SWAP
                    Quantity = C_SINT64(Registers(3), Registers(2), Registers(1), Registers(0))

                Case 72 ' 1  * BCD Byte HIGH a LOW
                    ' Only the low nibble of each byte is read: 0x0305 gives 3 * 10 + 5 = 35.
                    Quantity = ((Registers(0) >> 8) And &HF) * 10 + (Registers(0) And &HF)
                Case 73 ' 2  * BCD Byte HIGH a LOW
                    ' Two registers give four digits, with the first register first: {0x0102,
                    ' 0x0304} gives 1234.
                    Quantity = ((Registers(0) >> 8) And &HF) * 1000 + (Registers(0) And &HF) * 100 + ((Registers(1) >> 8) And &HF) * 10 + (Registers(1) And &HF)
                Case 74 ' 2  * BCD Byte HIGH a LOW ( SWAP )
                    Quantity = ((Registers(1) >> 8) And &HF) * 1000 + (Registers(1) And &HF) * 100 + ((Registers(0) >> 8) And &HF) * 10 + (Registers(0) And &HF)
                Case 75 ' 4  * BCD Byte HIGH a LOW
                    ' All four nibbles of one register are used as digits, so 0x1234 gives 1234.
                    Quantity = ((Registers(0) >> 12) And &HF) * 1000 + ((Registers(0) >> 8) And &HF) * 100 + ((Registers(0) >> 4) And &HF) * 10 + (Registers(0) And &HF)
                Case 76 ' 8  * BCD Byte HIGH a LOW
                    ' Registers(0) supplies the four high digits and Registers(1) the four low
                    ' ones: {0x1234, 0x5678} gives 12345678.
                    Quantity = ((Registers(0) >> 12) And &HF) * 10000000 + ((Registers(0) >> 8) And &HF) * 1000000 + ((Registers(0) >> 4) And &HF) * 100000 + (Registers(0) And &HF) * 10000 + ((Registers(1) >> 12) And &HF) * 1000 + ((Registers(1) >> 8) And &HF) * 100 + ((Registers(1) >> 4) And &HF) * 10 + (Registers(1) And &HF)
                Case 77 ' 8  * BCD Byte HIGH a LOW ( SWAP )
                    Quantity = ((Registers(1) >> 12) And &HF) * 10000000 + ((Registers(1) >> 8) And &HF) * 1000000 + ((Registers(1) >> 4) And &HF) * 100000 + (Registers(1) And &HF) * 10000 + ((Registers(0) >> 12) And &HF) * 1000 + ((Registers(0) >> 8) And &HF) * 100 + ((Registers(0) >> 4) And &HF) * 10 + (Registers(0) And &HF)

                    'Divisione Modbus
                Case 78 ' UINT16 / UINT16 
                    ' A zero divisor gives Infinity or NaN, which is flagged as a measure error
                    ' after scaling.
                    Quantity = Registers(0) / Registers(1)
                Case 79 ' UINT16 / UINT16 SWAP
                    Quantity = Registers(1) / Registers(0)
                Case 80 ' SINT16 / SINT16
                    Quantity = C_SINT16(Registers(0)) / C_SINT16(Registers(1))
                Case 81 ' SINT16 / SINT16 SWAP
                    Quantity = C_SINT16(Registers(1)) / C_SINT16(Registers(0))
                Case 82 ' 4 * UINT16 > Double 
                    ' The four words are laid out as the bytes of an IEEE double, with
                    ' Registers(0) least significant on little-endian hardware.
                    Quantity = C_ToFloat64(Registers(0), Registers(1), Registers(2), Registers(3))
                Case 83 ' 4 * UINT16 > Double SWAP
                    Quantity = C_ToFloat64(Registers(3), Registers(2), Registers(1), Registers(0))

                Case 84 ' REAL32 Normalizzato -1   +1
                    ' The float is folded toward -1 to 1. -0.3 becomes 0.3, -1.2 becomes -0.8 and
                    ' 1.3 becomes 0.7. Values from 0 to 1, and exactly -1, pass unchanged.
                    Quantity = C_ToFloat(Registers(0), Registers(1))
                    If ((Quantity > -1) And (Quantity < 0)) Then
                        Quantity = Math.Abs(Quantity)
                    ElseIf ((Quantity < -1))
                        Quantity = -2 - Quantity
                    ElseIf ((Quantity > 1))
                        Quantity = 2 - Quantity
                    End If

                Case 85 ' REAL32 Normalizzato -1   +1 Swap
                    ' This applies the same folding, with Registers(1) supplying the low word.
                    Quantity = C_ToFloat(Registers(1), Registers(0))
                    If ((Quantity > -1) And (Quantity < 0)) Then
                        Quantity = Math.Abs(Quantity)
                    ElseIf ((Quantity < -1))
                        Quantity = -2 - Quantity
                    ElseIf ((Quantity > 1))
                        Quantity = 2 - Quantity
                    End If


            End Select

            'Scale Data Type
            Select Case ScaleDataType
                Case 0
                    ' Scale codes are shifted by one against the data type codes: UINT16 is 1 here
                    ' but 0 above, and 0 means no scaling.
                    ScaleValue = 1
                Case 1 'UINT16
                    ScaleValue = ScaleRegisters(0)
                Case 2 'SINT16
                    ScaleValue = C_SINT16(ScaleRegisters(0))
                Case 3 'UINT32
                    ScaleValue = C_UINT32(ScaleRegisters(0), ScaleRegisters(1))
                Case 4 'UINT32 SWAP
                    ScaleValue = C_UINT32(ScaleRegisters(1), ScaleRegisters(0))
                Case 5 'SINT32
                    ScaleValue = C_SINT32(ScaleRegisters(0), ScaleRegisters(1))
                Case 6 'SINT32 SWAP
                    ScaleValue = C_SINT32(ScaleRegisters(1), ScaleRegisters(0))
                Case 7 'REAL32
                    ScaleValue = C_ToFloat(ScaleRegisters(0), ScaleRegisters(1))
                Case 8 'REAL32 SWAP
                    ScaleValue = C_ToFloat(ScaleRegisters(1), ScaleRegisters(0))
                Case 9
                    ScaleValue = ((ScaleRegisters(0) And &HFF00) >> 8)
                Case 10
                    ScaleValue = (ScaleRegisters(0) And &HFF)
                Case 11
                    ' Scale 11 is ten raised to a signed register, e.g. 65533 (-3) gives 0.001.
                    ScaleValue = System.Math.Pow(10, C_SINT16(ScaleRegisters(0)))
            End Select


            'Check Measure Error
            If MeasureErrorEnabled And Quantity = MeasureErrorValue Then
                ' The test is exact Double equality against the raw decoded value, before scaling.
                ' With substitution enabled, the replacement goes through Mask, scale, Multiplier
                ' and Offset like any reading, and no flag is raised.
                If MeasureErrorChangeEnabled Then
                    Quantity = MeasureErrorChangeValue
                Else
                    ' Without substitution the flag is set, but the raw value still flows through
                    ' scaling and is returned in Result(3).
                    Result(1) = -1
                End If
            Else
                Result(1) = 0
            End If

            'Measure Calc With Offset , Mult and Mask or Scale
            If (ModbusDataType >= 58 And ModbusDataType <= 61 And Mask > 0) Then
                ' Mask applies to the value rounded by CLng, which rounds halves to even and
                ' throws beyond the Long range, giving status -2. Mask &HFF on 4660 (0x1234) keeps
                ' 52.
                Quantity = (CLng(Quantity) And Mask) * ScaleValue - Offset
            ElseIf (ModbusDataType >= 58 And ModbusDataType <= 61 And Mask <= 0) Then
                ' Multiplier is left out for types 58 to 61 because decoding already applied it.
                Quantity = Quantity * ScaleValue - Offset
            ElseIf ((ModbusDataType = 13) Or (ModbusDataType = 14)) Then 'Calc Multi Bit Type
                ' For types 13 and 14 the Mask already decided the 0 or 1, so it is not applied
                ' again. Multiplier turns the bit into a chosen value, e.g. 1 * 1 * 5 - 0 = 5.
                Quantity = Quantity * ScaleValue * Multiplier - Offset
            ElseIf Mask > 0 Then
                Quantity = (CLng(Quantity) And Mask) * ScaleValue * Multiplier - Offset
            Else
                ' Offset is subtracted after scaling: a raw 100 with scale 1, Multiplier 0.1 and
                ' Offset 5 gives 5.
                Quantity = Quantity * ScaleValue * Multiplier - Offset
            End If


            'Threshold Min-Max Error
            If (ThresholdEnabled) And (Quantity < ThresholdMin Or Quantity > ThresholdMax) Then
                ' The bounds are tested on the final value. NaN fails both comparisons and never
                ' raises this flag, but it is caught by the check below.
                Result(2) = -1
            Else
                Result(2) = 0
            End If

            ' Result(3) is stored before the Infinity/NaN test, so a non-finite value is still
            ' returned alongside the error flag.
            Result(3) = Quantity

            'Check Infinity and NaN
            If Double.IsInfinity(Quantity) Or Double.IsNaN(Quantity) Then
                ' Non-finite results set the measure error flag even when the measure error check
                ' left it at 0, e.g. after a zero divisor in types 54 to 57 or 78 to 81.
                Result(1) = -1
            End If

            Return Result

        Catch ex As Exception

            ' Result(1) and Result(2) keep whatever they held when the exception occurred, and
            ' Result(3) stays 0.
            Result(0) = -2
            Return Result

        End Try

    End Function

    ''' <summary>
    ''' Calculate Registers For Modbus Write from Quantity
    ''' </summary>
    ''' <param name="QuantityValue">Quantity to Convert</param>
    ''' <param name="ModbusDataType">Modbus Data Type</param>
    ''' <param name="Multiplier">Multiplier for Modbus Data Type</param>
    ''' <param name="Mask">Bit Mask for Modbus Data Type</param>
    ''' <param name="Offset">Offset for Modbus Data Type</param>
    ''' <returns>Registers Array Result( 0 = Calculte Register 1=Value1 , 2=Value2 )</returns>
    Public Function GetQuantityRegistersforWrite(ByVal QuantityValue As Double, ByVal ModbusDataType As Byte, ByVal Multiplier As Double, ByVal Mask As Integer, ByVal Offset As Double) As Integer()
        ' There are three slots: the register count, then the first and second register values.
        ' The count stays 0 when the data type matches none of the cases below, and becomes -1 on
        ' error.
        Dim Result(2) As Integer
        Dim TempVal As Double
        Dim TempArr() As Integer

        Try
            If Mask > 0 Then
                ' This inverts the read path with a scale of 1. Reading computes raw * Multiplier
                ' - Offset, so (Q + Offset) / Multiplier recovers the raw value: Q 5, Offset 5 and
                ' Multiplier 0.1 give 100. And first rounds the Double to a Long.
                TempVal = ((QuantityValue + Offset) / Multiplier) And Mask
            Else
                ' A Multiplier of 0 gives Infinity or NaN. In either branch this fails on
                ' conversion to an integer and returns count -1.
                TempVal = (QuantityValue + Offset) / Multiplier
            End If

            Select Case ModbusDataType
                Case 0 'UINT16
                    Result(0) = 1 'Num of Registers
                    ' Assigning the Double to an Integer rounds to the nearest value, with halves
                    ' going to even.
                    Result(1) = TempVal
                Case 1 'SINT16
                    Result(0) = 1 'Num of Registers
                    ' Negative values are stored as their two's complement word, so -2 becomes
                    ' 65534.
                    Result(1) = SINT16toUINT16(TempVal)
                Case 2 'UINT32
                    Result(0) = 2 'Num of Registers
                    ' The first returned word holds the low 16 bits, matching the read side where
                    ' Registers(0) is the low word, so 131073 gives words 1 and 2. CInt inside
                    ' throws for anything outside the Int32 range, which yields count -1.
                    TempArr = Bit32toUNIT16(TempVal)
                    Result(1) = TempArr(0)
                    Result(2) = TempArr(1)
                Case 3 'UINT32 SWAP
                    Result(0) = 2 'Num of Registers
                    TempArr = Bit32toUNIT16(TempVal)
                    Result(1) = TempArr(1)
                    Result(2) = TempArr(0)
                Case 4 'SINT32
                    Result(0) = 2 'Num of Registers
                    ' Signed and unsigned 32-bit share the same word split, so -1 becomes 65535
                    ' and 65535.
                    TempArr = Bit32toUNIT16(TempVal)
                    Result(1) = TempArr(0)
                    Result(2) = TempArr(1)
                Case 5 'SINT32 SWAP
                    Result(0) = 2 'Num of Registers
                    TempArr = Bit32toUNIT16(TempVal)
                    Result(1) = TempArr(1)
                    Result(2) = TempArr(0)
                Case 6 'REAL32
                    Result(0) = 2 'Num of Registers
                    ' The value is narrowed to Single and its IEEE bits are split into words: 1.0
                    ' gives 0, then 16256 (0x3F80).
                    TempArr = RealBit32toUNIT16(TempVal)
                    Result(1) = TempArr(0)
                    Result(2) = TempArr(1)
                Case 7 'REAL32 SWAP
                    Result(0) = 2 'Num of Registers
                    TempArr = RealBit32toUNIT16(TempVal)
                    Result(1) = TempArr(1)
                    Result(2) = TempArr(0)
                Case 11
                    Result(0) = 1 'Num of Registers
                    ' Only a computed value of exactly 1 writes 1, and anything else writes 0.
                    ' Type 12 inverts this.
                    If TempVal = 1 Then
                        Result(1) = 1
                    Else
                        Result(1) = 0
                    End If
                Case 12
                    Result(0) = 1 'Num of Registers
                    If TempVal = 1 Then
                        Result(1) = 0
                    Else
                        Result(1) = 1
                    End If

            End Select


        Catch ex As Exception
            ' The write path reports an exception as -1, whereas RegisterConvert uses -2 for the
            ' same situation.
            Result(0) = -1
        End Try

        Return Result

    End Function


#End Region


#Region "    Private Fucntion"

    ''' <summary>
    ''' Bits above the lowest 16 are discarded. BitConverter reads the two bytes in machine order,
    ''' which is low byte first on little-endian hardware.
    ''' </summary>
    Private Function C_SINT16(ByVal Word As Integer) As Double
        Dim TempArr(1) As Byte

        TempArr(0) = Word And &HFF
        TempArr(1) = (Word And &HFF00) >> 8

        Return System.BitConverter.ToInt16(TempArr, 0)
    End Function

    ''' <summary>
    ''' upperWord fills the first two bytes, which on little-endian hardware become the least
    ''' significant 16 bits of the result.
    ''' </summary>
    Private Function C_UINT32(ByVal upperWord As Integer, ByVal lowerWord As Integer) As Double
        Dim TempArr(3) As Byte

        TempArr(0) = upperWord And &HFF
        TempArr(1) = (upperWord And &HFF00) >> 8
        TempArr(2) = lowerWord And &HFF
        TempArr(3) = (lowerWord And &HFF00) >> 8

        Return System.BitConverter.ToUInt32(TempArr, 0)

    End Function

    ''' <summary>
    ''' This uses the same byte layout as C_UINT32 but reads it as two's complement, so {65535,
    ''' 65535} gives -1.
    ''' </summary>
    Private Function C_SINT32(ByVal upperWord As Integer, ByVal lowerWord As Integer) As Double
        Dim TempArr(3) As Byte

        TempArr(0) = upperWord And &HFF
        TempArr(1) = (upperWord And &HFF00) >> 8
        TempArr(2) = lowerWord And &HFF
        TempArr(3) = (lowerWord And &HFF00) >> 8

        Return System.BitConverter.ToInt32(TempArr, 0)

    End Function

    ''' <summary>
    ''' Word0 fills the lowest bytes and Word3 the highest, and the 64-bit result is widened to
    ''' Double.
    ''' </summary>
    Private Function C_UINT64(ByVal Word0 As Integer, ByVal Word1 As Integer, ByVal Word2 As Integer, ByVal Word3 As Integer) As Double
        Dim TempArr(7) As Byte

        TempArr(0) = Word0 And &HFF
        TempArr(1) = (Word0 And &HFF00) >> 8
        TempArr(2) = Word1 And &HFF
        TempArr(3) = (Word1 And &HFF00) >> 8
        TempArr(4) = Word2 And &HFF
        TempArr(5) = (Word2 And &HFF00) >> 8
        TempArr(6) = Word3 And &HFF
        TempArr(7) = (Word3 And &HFF00) >> 8

        Return System.BitConverter.ToUInt64(TempArr, 0)

    End Function

    ''' <summary>
    ''' This is the signed counterpart of C_UINT64, so four words of 65535 give -1.
    ''' </summary>
    Private Function C_SINT64(ByVal Word0 As Integer, ByVal Word1 As Integer, ByVal Word2 As Integer, ByVal Word3 As Integer) As Double
        Dim TempArr(7) As Byte

        TempArr(0) = Word0 And &HFF
        TempArr(1) = (Word0 And &HFF00) >> 8
        TempArr(2) = Word1 And &HFF
        TempArr(3) = (Word1 And &HFF00) >> 8
        TempArr(4) = Word2 And &HFF
        TempArr(5) = (Word2 And &HFF00) >> 8
        TempArr(6) = Word3 And &HFF
        TempArr(7) = (Word3 And &HFF00) >> 8

        Return System.BitConverter.ToInt64(TempArr, 0)

    End Function

    ''' <summary>
    ''' The raw bits are reinterpreted, not converted, so a NaN or Infinity bit pattern comes back
    ''' as such and RegisterConvert flags it.
    ''' </summary>
    Private Function C_ToFloat(ByVal upperWord As Integer, ByVal lowerWord As Integer) As Double
        Dim TempArr(3) As Byte

        TempArr(0) = upperWord And &HFF
        TempArr(1) = (upperWord And &HFF00) >> 8
        TempArr(2) = lowerWord And &HFF
        TempArr(3) = (lowerWord And &HFF00) >> 8

        Return System.BitConverter.ToSingle(TempArr, 0)

    End Function

    ''' <summary>
    ''' Eight bytes are reinterpreted as an IEEE double, with Word0 in the lowest position on
    ''' little-endian hardware.
    ''' </summary>
    Private Function C_ToFloat64(ByVal Word0 As Integer, ByVal Word1 As Integer, ByVal Word2 As Integer, ByVal Word3 As Integer) As Double
        Dim TempArr(7) As Byte

        TempArr(0) = Word0 And &HFF
        TempArr(1) = (Word0 And &HFF00) >> 8
        TempArr(2) = Word1 And &HFF
        TempArr(3) = (Word1 And &HFF00) >> 8
        TempArr(4) = Word2 And &HFF
        TempArr(5) = (Word2 And &HFF00) >> 8
        TempArr(6) = Word3 And &HFF
        TempArr(7) = (Word3 And &HFF00) >> 8

        Return System.BitConverter.ToDouble(TempArr, 0)

    End Function

    Private Function SINT16toUINT16(ByVal Quantity As Double) As Integer

        Dim TempArr(1) As Byte
        Dim TempInt As Integer
        ' CInt rounds and throws outside the Int32 range. Only the low 16 bits survive, so 70000
        ' becomes 4464.
        TempInt = CInt(Quantity)

        TempArr(0) = TempInt And &HFF
        TempArr(1) = (TempInt And &HFF00) >> 8

        Return System.BitConverter.ToUInt16(TempArr, 0)

    End Function
    Private Function Bit32toUNIT16(ByVal Quantity As Double) As Integer()
        Dim result(1) As Integer
        Dim TempInt As Integer
        Dim TempArr1() As Byte
        Dim TempArr2(1), TempArr3(1) As Byte

        TempInt = CInt(Quantity)
        ' GetBytes yields machine order, so on little-endian hardware TempArr2 gets the low word
        ' and TempArr3 the high word.
        TempArr1 = System.BitConverter.GetBytes(TempInt)

        TempArr2(0) = TempArr1(0)
        TempArr2(1) = TempArr1(1)

        TempArr3(0) = TempArr1(2)
        TempArr3(1) = TempArr1(3)

        result(0) = System.BitConverter.ToUInt16(TempArr2, 0) 'Word 1
        result(1) = System.BitConverter.ToUInt16(TempArr3, 0) 'Word 2

        Return result

    End Function

    Private Function RealBit32toUNIT16(ByVal Quantity As Double) As Integer()
        Dim result(1) As Integer
        Dim TempArr1() As Byte
        Dim TempArr2(1) As Byte
        Dim TempArr3(1) As Byte

        ' Narrowing to Single keeps about seven significant digits, and values beyond the Single
        ' range become Infinity rather than throwing.
        Dim temp As Single = Quantity
        TempArr1 = System.BitConverter.GetBytes(temp)

        TempArr2(0) = TempArr1(0)
        TempArr2(1) = TempArr1(1)

        TempArr3(0) = TempArr1(2)
        TempArr3(1) = TempArr1(3)

        result(0) = System.BitConverter.ToUInt16(TempArr2, 0) 'Word 1
        result(1) = System.BitConverter.ToUInt16(TempArr3, 0) 'Word 2

        Return result

    End Function

#End Region


End Class
