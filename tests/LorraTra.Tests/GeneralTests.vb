<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class GeneralTests
    Public Sub New()
        KIDRV.StandIn.Driver.Register()
    End Sub

    <Theory>
    <InlineData("-3,05", -3.05)>
    <InlineData("12.5", 12.5)>
    <InlineData("  ", 0.0)>
    <InlineData("7", 7.0)>
    Public Sub DValReadsCommaOrPoint(ByVal text As String, ByVal expected As Double)
        ' The comparison uses 10 decimal places, so binary rounding of -3.05 passes. Blank text is
        ' expected to give 0.
        Assert.Equal(expected, General.DVal(text), 10)
    End Sub

    <Fact>
    Public Sub LegacyErrorReturnsThePartAndNothingPastTheLast()
        Assert.Equal("Retry", General.LegacyError(1088051, 2))
        Assert.Equal("Exit", General.LegacyError(1088051, 4))
        ' Index 5 is past the last part, so Nothing is expected rather than an error.
        Assert.Null(General.LegacyError(1088051, 5))
    End Sub
End Class
