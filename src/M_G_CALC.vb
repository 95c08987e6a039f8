''' <summary>
''' Holds two numeric helpers: one grows a value by a percentage, the other picks a divisor from a
''' GPYD band and a _UNIT kind and returns how many divisor-sized parts cover a value, rounding up.
''' </summary>
Module M_G_CALC

#Region "CONST"

    Enum _UNIT
        KG = 1
        YD = 2
    End Enum
#End Region

#Region "FUNCTION"

    '****************************************************
    'LOSS율에 의한 계산
    '****************************************************
    Public Function CALC_LOSS(ByVal LOSS As Double, ByVal Value As Double) As Double
        If IsNothing(LOSS) Or IsNothing(Value) Then Return 0
        ' LOSS is a percent: LOSS 5 and Value 200 give 1.05 * 200 = 210, and a negative LOSS
        ' shrinks the value.
        Return (1 + LOSS / 100) * Value
    End Function

    '****************************************************
    'GPYD에 의한 줄당무게,심수 계산
    '****************************************************
    Public Function CALC_JUL(ByVal GPYD As Double, ByVal Value As Double, ByVal UNIT As _UNIT) As Integer
        Dim JULKG As Double = 0
        Dim SIMSU As Integer = 0

        If IsNothing(GPYD) Or IsNothing(Value) Then Return 0

        ' Select Case takes the first band that matches, so an exact boundary falls into the lower
        ' band: 150 uses the 0 To 150 divisors and 300 uses 250 To 300. A GPYD below 0 matches no
        ' band, leaving JULKG at 0.
        Select Case GPYD
            Case 0 To 150
                Select Case UNIT
                    Case _UNIT.KG
                        JULKG = 11
                    Case _UNIT.YD
                        JULKG = 73
                End Select

            Case 150 To 200
                Select Case UNIT
                    Case _UNIT.KG
                        JULKG = 15
                    Case _UNIT.YD
                        JULKG = 75
                End Select

            Case 200 To 250
                Select Case UNIT
                    Case _UNIT.KG
                        JULKG = 17
                    Case _UNIT.YD
                        JULKG = 68
                End Select

            Case 250 To 300
                Select Case UNIT
                    Case _UNIT.KG
                        JULKG = 18
                    Case _UNIT.YD
                        JULKG = 60
                End Select

            Case Is > 300
                Select Case UNIT
                    Case _UNIT.KG
                        JULKG = 20
                    Case _UNIT.YD
                End Select

        End Select
        ' When no band or unit set a divisor, JULKG is still 0, and the function returns 0 instead
        ' of dividing.
        If JULKG > 0 Then
            ' Ceiling division: Value 100 with JULKG 11 gives Fix(9.09) = 9, and 100 Mod 11 = 1
            ' leaves a remainder, so the result is 10.
            SIMSU = CInt(Fix(Value / JULKG))
            If Value Mod JULKG > 0 Then SIMSU = SIMSU + 1

            Return SIMSU
        End If

        Return 0
    End Function

#End Region

End Module
