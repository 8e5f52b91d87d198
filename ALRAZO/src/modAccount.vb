''' <summary>
''' Rounds x to Factor decimal places, with Factor 0 meaning whole units: each rule scales x by
''' 10^Factor, rounds the scaled value and divides back. Halves go away from zero in the first rule,
''' every fraction goes away from zero in the second, and every fraction is cut toward zero in the
''' third.
''' </summary>
Module modAccount

    Public Function RoundArith(ByVal x As Double, Optional ByVal Factor As Double = 0.0) As Double

        Dim modValue As Double
        Dim retVal As Double

        modValue = IIf(Factor = 0.0, 1.0, 10.0 ^ Factor)

        If x < 0.0 Then
            retVal = Fix((Val(x * modValue - 0.5))) / modValue
        Else
            retVal = Fix((Val(x * modValue + 0.5))) / modValue
        End If
        RoundArith = retVal
    End Function
    Public Function RoundRaiseArith(ByVal x As Double, Optional ByVal Factor As Double = 0.0) As Double
        Dim modValue As Double
        Dim retVal As Double

        modValue = IIf(Factor = 0.0, 1.0, 10.0 ^ Factor)

        ' Rounding to 9 places first keeps float noise from adding a step: 1.1 * 100 is
        ' 110.00000000000001, which would otherwise ceil to 111.
        If x < 0.0 Then
            retVal = Math.Floor(Math.Round(Val(x * modValue), 9)) / modValue
        Else
            retVal = Math.Ceiling(Math.Round(Val(x * modValue), 9)) / modValue
        End If
        RoundRaiseArith = retVal
    End Function
    Public Function RoundDownArith(ByVal x As Double, Optional ByVal Factor As Double = 0.0) As Double

        Dim modValue As Double
        Dim retVal As Double

        modValue = IIf(Factor = 0.0, 1.0, 10.0 ^ Factor)

        If x < 0.0 Then
            retVal = Fix((Val(x * modValue))) / modValue
        Else
            retVal = Fix((Val(x * modValue))) / modValue
        End If
        RoundDownArith = retVal
    End Function

End Module
