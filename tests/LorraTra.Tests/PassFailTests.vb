Imports Excel = Microsoft.Office.Interop.Excel

Public Class PassFailTests
    Private ReadOnly app As New Excel.Application
    ''' <summary>
    ''' One settings object per test is handed to the form by NewPassFail, so a test can preload it
    ''' and then read what OK or Cancel left in it.
    ''' </summary>
    Private ReadOnly settings As New LossTestingSettings

    Public Sub New()
        KIDRV.StandIn.Driver.Register()
    End Sub

    Private Function NewPassFail() As frmPassFailSetup
        ' Lambda2 is 850, so wavelength 2 uses the 850 nm multimode figures while wavelength 1
        ' uses 1310.
        Dim passFail As New frmPassFailSetup(app) With {.Settings = settings, .Lambda1 = 1310, .Lambda2 = 850}
        passFail.Show()
        Return passFail
    End Function

    ''' <summary>
    ''' The en-US attenuations are the de-DE ones times 1.6 (0.35 to 0.56, 3 to 4.8), so the region
    ''' changes the figure itself, not only its format.
    ''' </summary>
    <Theory>
    <InlineData("de-DE", 1310, "0.35")>
    <InlineData("en-US", 1310, "0.56")>
    <InlineData("de-DE", 1550, "0.19")>
    <InlineData("de-DE", 850, "3")>
    <InlineData("en-US", 850, "4.8")>
    Public Sub StandardValuesFollowTheFibreModeAndTheRegion(ByVal region As String, ByVal lambda As Integer, ByVal attenuation As String)
        InRegion(region, Sub()
                             Dim passFail As frmPassFailSetup = NewPassFail()
                             ' Lambda1 is changed after Show, and the standard figures follow the
                             ' wavelength that is current at the click.
                             passFail.Lambda1 = lambda
                             Choice(app, 13, "optStandard1").PerformClick()
                             ' The expected string is parsed invariantly because it is written
                             ' with a dot; the box is compared through DVal because its text
                             ' follows the region.
                             Assert.Equal(Double.Parse(attenuation, Globalization.CultureInfo.InvariantCulture), passFail.FA1)
                             Assert.Equal(General.DVal(attenuation), General.DVal(Box(app, 13, "txtFibreAttenuation1").Value))
                             Assert.Equal(If(lambda = 850, 0.4, 0.3), passFail.CL1)
                         End Sub)
    End Sub

    <Fact>
    Public Sub LimitFollowsLengthAndCounts()
        InRegion("de-DE", Sub()
                              Dim passFail As frmPassFailSetup = NewPassFail()
                              ' No formula option is clicked here, so the standard figures are in
                              ' force from the start, and the labels follow each box as it
                              ' changes.
                              Box(app, 13, "txtLength").Value = "2000"
                              Box(app, 13, "txtSplices").Value = "2"
                              Box(app, 13, "txtConnectors").Value = "2"
                              ' 2 km x 0.35 + 2 x 0.1 + 2 x 0.3 + 0.5 = 2.00
                              Assert.Equal(Format(2.0, "0.00"), CType(app.UserForms(13).Controls("lblPassFail1"), Microsoft.Vbe.Interop.Forms.Label).Caption)
                              ' 850 nm multimode: 2 x 3 + 2 x 0.1 + 2 x 0.4 + 1 x 4 + 0.6 = 11.60
                              Box(app, 13, "txtDevices").Value = "1"
                              ' Devices is set only after label 1 was checked, so label 1's 2.00
                              ' has no device term; the 2000 is typed in metres and enters the sum
                              ' as 2 km, while FibreLength keeps 2000.
                              Assert.Equal(Format(11.6, "0.00"), CType(app.UserForms(13).Controls("lblPassFail2"), Microsoft.Vbe.Interop.Forms.Label).Caption)
                              Assert.Equal(2000.0, passFail.FibreLength)
                          End Sub)
    End Sub

    <Fact>
    Public Sub OkStoresACustomFormulaAndASimpleLimit()
        ' The stored values are strings; choosing Custom loads them into the form, so CL1 reads
        ' 0.75 before its box is changed.
        settings.Wavelength1.FA = "0.4" : settings.Wavelength1.SL = "0.2" : settings.Wavelength1.CL = "0.75"
        settings.Wavelength1.CR = "3" : settings.Wavelength1.UA = "0.3" : settings.Wavelength1.OL = "-30"
        settings.Wavelength2.SimpleLimit = "3.5" : settings.Wavelength2.SimpleLimitR = "-20"
        Dim passFail As frmPassFailSetup = NewPassFail()
        Choice(app, 13, "optCustom1").PerformClick()
        Assert.Equal(0.75, passFail.CL1)
        ' A decimal comma is accepted as input; the expected values are built with CStr so that
        ' they match whatever culture the test runs in.
        Box(app, 13, "txtConnectorLoss1").Value = "0,5"
        Choice(app, 13, "optSimpleLimit2").PerformClick()
        Assert.Equal("3.5", Box(app, 13, "txtLimitValue2").Value)
        Box(app, 13, "txtLimitValue2").Value = "4,25"
        Click(app, 13, "cmdOK")

        Assert.False(passFail.Canceled)
        Assert.False(app.UserForms.ContainsKey(13))
        ' Formula code 1 marks a custom formula and 2 a simple limit; the untouched FA and
        ' SimpleLimitR are written back in CStr form.
        Assert.Equal("1", settings.Wavelength1.PassFailFormula)
        Assert.Equal(CStr(0.5), settings.Wavelength1.CL)
        Assert.Equal(CStr(0.4), settings.Wavelength1.FA)
        Assert.Equal("2", settings.Wavelength2.PassFailFormula)
        Assert.Equal(CStr(4.25), settings.Wavelength2.SimpleLimit)
        Assert.Equal(CStr(-20.0), settings.Wavelength2.SimpleLimitR)
    End Sub

    <Fact>
    Public Sub CancelSetsCanceledAndLeavesTheSettings()
        Dim passFail As frmPassFailSetup = NewPassFail()
        Choice(app, 13, "optSimpleLimit1").PerformClick()
        Box(app, 13, "txtLimitValue1").Value = "9"
        Click(app, 13, "cmdCancel")
        Assert.True(passFail.Canceled)
        ' Nothing is what a fresh settings object holds, so Cancel wrote no formula even after
        ' Simple Limit was chosen and a value typed.
        Assert.Null(settings.Wavelength1.PassFailFormula)
        Assert.False(app.UserForms.ContainsKey(13))
    End Sub
End Class
