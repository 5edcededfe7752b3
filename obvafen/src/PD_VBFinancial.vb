Public Class PD_VBFinancial

    ' This procedure calls the FV procedure of the Financial class using the given double values,
    '   and returns the result as a single
    Public Function computeFV(ByVal rate As Double, ByVal numPeriods As Double, ByVal pv As Double) As Single
        ' FV and PV return 0 when rate is not positive or there is less than one period, and also
        ' when the library call throws, so 0 cannot tell a real result from a rejected one.
        If rate <= 0 Or numPeriods < 1 Then Return 0
        Dim result As Double
        Try
            ' With no periodic payment this is -pv * (1 + rate) ^ numPeriods, e.g. rate 0.1, 2
            ' periods, pv 100 gives -121; the library returns the sign opposite to pv.
            result = FV(rate, numPeriods, 0, pv, DueDate.EndOfPeriod)
        Catch ex As Exception
            Return 0
        End Try
        Return CSng(result)
    End Function

    ' This procedure calls the PV procedure of the Financial class using the given double values,
    '   and returns the result as a single
    Public Function computePV(ByVal rate As Double, ByVal numPeriods As Double, ByVal fv As Double) As Single
        If rate <= 0 Or numPeriods < 1 Then Return 0
        Dim result As Double
        Try
            ' The inverse of computeFV: rate 0.1, 2 periods, fv 121 gives -100.
            result = PV(rate, numPeriods, 0, fv, DueDate.EndOfPeriod)
        Catch ex As Exception
            Return 0
        End Try
        Return CSng(result)
    End Function

    ' This procedure calls the NPV procedure of the Financial class using the given double values,
    '   and returns the result as a single
    Public Function computeNPV(ByVal rate As Double, ByVal cashFlows() As Double) As Single
        If rate <= 0 Then Return 0
        Dim result As Double
        Try
            ' The first cash flow is discounted one full period, e.g. rate 0.1 and {110} gives
            ' 100; a null or empty array throws and returns 0.
            result = NPV(rate, cashFlows)
        Catch ex As Exception
            Return 0
        End Try
        Return CSng(result)
    End Function

    ' This procedure calls the IRR procedure of the Financial class using the given double values,
    '   and returns the result as a single
    Public Function computeIRR(ByVal cashFlows() As Double) As Single
        Dim result As Double
        Try
            ' The starting guess is 0.1; {-100, 110} gives 0.1, and flows without both signs throw
            ' and return 0.
            result = IRR(cashFlows, 0.1)
        Catch ex As Exception
            Return 0
        End Try
        Return CSng(result)
    End Function

    ' This procedure calls the SLN procedure of the Financial class using the given double values,
    '   and returns the result as a single
    Public Function computeSLN(ByVal cost As Double, ByVal salvage As Double, ByVal life As Double) As Single
        If life < 1 Then Return 0
        Dim result As Double
        Try
            ' (cost - salvage) / life, e.g. 1000, 100, 9 gives 100 per period.
            result = SLN(cost, salvage, life)
        Catch ex As Exception
            Return 0
        End Try
        Return CSng(result)
    End Function

    ' This procedure calls the DDB procedure of the Financial class using the given double values,
    '   and returns the result as a single
    Public Function computeDDB(ByVal cost As Double, ByVal salvage As Double, ByVal life As Double, ByVal period As Double) As Single
        If life < 1 Or period < 1 Then Return 0
        If period > life Then Return 0
        Dim result As Double
        Try
            ' Factor 2 is double-declining balance, e.g. cost 1000, salvage 0, life 5, period 1
            ' gives 400.
            result = DDB(cost, salvage, life, period, 2)
        Catch ex As Exception
            Return 0
        End Try
        Return CSng(result)
    End Function

    ' This procedure calls the IPmt procedure of the Financial class using the given double values,
    '   and returns the result as a single
    Public Function computeIPmt(ByVal rate As Double, ByVal numPeriods As Double, ByVal pv As Double, ByVal fv As Double) As Single
        If rate <= 0 Or numPeriods < 1 Then Return 0
        Dim result As Double = 0
        Dim period As Integer, p As Double
        ' The loop count is CInt(numPeriods), which rounds halves to even, while IPmt still
        ' receives the unrounded numPeriods; one failing period makes the whole sum 0.
        For period = 1 To CInt(numPeriods)
            Try
                p = IPmt(rate, period, numPeriods, pv, fv, DueDate.EndOfPeriod)
                result = result + p
            Catch ex As Exception
                Return 0
            End Try
        Next period
        Return CSng(result)
    End Function
End Class
