' The financial functions of obvafen's PD_VBFinancial, through the class's own wrappers.
Imports obvafen

<TestFixture>
Public Class FinancialTests
    ''' <summary>
    ''' One instance serves every test; the assertions only call its compute methods, and all but
    ''' the rejected-input cases expect values worked out by hand below.
    ''' </summary>
    Private ReadOnly f As New PD_VBFinancial

    <Test>
    Public Sub ComputesEachFunction()
        ' With no payments, 100 grows to 100 × 1.1² = 121 over two periods, and it comes back with
        ' the opposite sign, -121.
        Assert.That(f.computeFV(0.1, 2, 100), Iz.EqualTo(-121).Within(0.001))
        Assert.That(f.computePV(0.1, 2, 121), Iz.EqualTo(-100).Within(0.001))
        ' 110 one period away at 10 % is worth 110 / 1.1 = 100 now; the IRR line reverses this,
        ' since -100 then 110 gives 0.1.
        Assert.That(f.computeNPV(0.1, New Double() {110}), Iz.EqualTo(100).Within(0.001))
        Assert.That(f.computeIRR(New Double() {-100, 110}), Iz.EqualTo(0.1).Within(0.0001))
        ' Straight line: (1000 − 100) / 9 = 100 a period; double-declining over 5 periods takes
        ' 1000 × 2 / 5 = 400 in the first.
        Assert.That(f.computeSLN(1000, 100, 9), Iz.EqualTo(100).Within(0.001))
        Assert.That(f.computeDDB(1000, 0, 5, 1), Iz.EqualTo(400).Within(0.001))
        ' Interest of both periods of a 100 loan at 10 %: 10 + 5.238.
        Assert.That(f.computeIPmt(0.1, 2, 100, 0), Iz.EqualTo(-15.238).Within(0.001))
    End Sub

    <Test>
    Public Sub RejectsRateOrPeriodsOutOfRange()
        Assert.That(f.computeFV(0, 2, 100), Iz.EqualTo(0))
        Assert.That(f.computePV(0.1, 0.5, 121), Iz.EqualTo(0))
        Assert.That(f.computeNPV(-0.1, New Double() {110}), Iz.EqualTo(0))
        Assert.That(f.computeIPmt(0.1, 0, 100, 0), Iz.EqualTo(0))
    End Sub

    <Test>
    Public Sub RejectsLifeOrPeriodOutOfRange()
        Assert.That(f.computeSLN(1000, 100, 0), Iz.EqualTo(0))
        Assert.That(f.computeDDB(1000, 0, 5, 0), Iz.EqualTo(0))
        Assert.That(f.computeDDB(1000, 0, 5, 6), Iz.EqualTo(0))
    End Sub

    <Test>
    Public Sub FailedLibraryCallGivesZero()
        Assert.That(f.computeNPV(0.1, New Double() {}), Iz.EqualTo(0))
        ' With both flows positive, no rate brings their sum to zero, so no IRR exists and the
        ' call gives 0.
        Assert.That(f.computeIRR(New Double() {100, 110}), Iz.EqualTo(0))
        Assert.That(f.computeDDB(1000, -1, 5, 1), Iz.EqualTo(0))
    End Sub
End Class
