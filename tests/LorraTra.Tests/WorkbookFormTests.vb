Imports Excel = Microsoft.Office.Interop.Excel

Public Class WorkbookFormTests
    Private ReadOnly app As New Excel.Application

    Public Sub New()
        KIDRV.StandIn.Driver.Register()
    End Sub

    <Fact>
    Public Sub TestSetupOkStoresTheChoicesAndCloses()
        ' Canceled starts True so its False result shows that OK cleared it.
        Dim setup As New frmTestSetup(app) With {.ConnectedMeter = 2, .Canceled = True}
        setup.Show()
        ' The A-to-B loss tick and the ORL-at-B tick together give TestDirection 21 and switch on
        ' UseLossReading and UseORLReading.
        Check(app, 12, "chkLossTestAtoB").PerformClick()
        Check(app, 12, "chkORLTestAtB").PerformClick()
        ' A remote reference with meter 2 gives MeterRefLocation 2 and leaves UseReference False.
        Choice(app, 12, "optRefRemote").PerformClick()
        Choice(app, 12, "optDualWavelength").PerformClick()
        ' Single wavelength is clicked after dual and wins, so TestWavelengths is 1.
        Choice(app, 12, "optSingleWavelength1st").PerformClick()
        Combo(app, 12, "cboWavelength1").Text = "1310"
        ' Lambda1 comes from the typed combo text and Lambda2 from the fourth list entry, which is
        ' 1550.
        Combo(app, 12, "cboWavelength2").ListIndex = 3
        Check(app, 12, "chkEnableHoldForm").PerformClick()
        Click(app, 12, "cmdOK")

        Assert.Equal(21, setup.TestDirection)
        Assert.Equal(2, setup.MeterRefLocation)
        Assert.Equal(1, setup.TestWavelengths)
        Assert.Equal(1310, setup.Lambda1)
        Assert.Equal(1550, setup.Lambda2)
        Assert.True(setup.UseLossReading)
        Assert.False(setup.UseReference)
        Assert.True(setup.UseORLReading)
        Assert.True(setup.EnableRemoteHold)
        Assert.False(setup.KeepSourceOn)
        Assert.False(setup.Canceled)
        Assert.False(app.UserForms.ContainsKey(12))
    End Sub

    <Fact>
    Public Sub TestSetupRefusesNoDirectionAndNoUsefulDataAndCancelCloses()
        Dim setup As New frmTestSetup(app) With {.ConnectedMeter = 1}
        setup.Show()
        ' With nothing ticked, the first check refuses; ticking A to B with a local reference at
        ' meter 1 passes that check but meets the no-useful-data check.
        Assert.Equal({"At least one test direction must be enabled"}, Messages(Sub() Click(app, 12, "cmdOK")))
        Check(app, 12, "chkLossTestAtoB").PerformClick()
        Choice(app, 12, "optRefLocal").PerformClick()
        Assert.Equal({"There is no useful data from this meter"}, Messages(Sub() Click(app, 12, "cmdOK")))
        ' Canceled is True after both refusals although this test never set it, and it stays True
        ' after Cancel.
        Assert.True(setup.Canceled)
        Assert.True(app.UserForms.ContainsKey(12))

        Click(app, 12, "cmdCancel")
        Assert.False(app.UserForms.ContainsKey(12))
        Assert.True(setup.Canceled)
    End Sub

    <Fact>
    Public Sub AutotestReceiveFormsAreMadeShownAndDestroyed()
        ' Building the wrapper creates form 10 hidden, Show makes it visible, and Dispose removes
        ' it from UserForms.
        Dim receive As New frmAutotestReceive(app)
        Assert.False(app.UserForms(10).Visible)
        receive.Show()
        Assert.True(app.UserForms(10).Visible)
        receive.Dispose()
        Assert.False(app.UserForms.ContainsKey(10))

        Dim twoWay As New frmTwoWayAutotestReceive(app)
        ' frmThis is the same form object that is registered as number 9.
        Assert.Same(twoWay.frmThis, app.UserForms(9))
        twoWay.Show()
        Assert.True(app.UserForms(9).Visible)
    End Sub

    Private Function NewPrefs() As frmKitsPrefs
        ' AutotestWait 5 and DisplaySheetTabs True are preset so the results show what OK writes
        ' and what Cancel keeps.
        Dim prefs As New frmKitsPrefs(app) With {.oSettings = New PreferenceSettings With {.AutotestWait = 5, .DisplaySheetTabs = True}, .Canceled = True}
        prefs.Show()
        Return prefs
    End Function

    <Fact>
    Public Sub PreferencesOkWritesTheSettingsAndCancelLeavesThem()
        Dim prefs As frmKitsPrefs = NewPrefs()
        ' ListIndex 2 gives SerialPort 3, the zero-based index plus one.
        Combo(app, 4, "cboPort").ListIndex = 2
        Check(app, 4, "chkHideExcelBars").Value = True
        Check(app, 4, "chkShowFormulaSection").Value = True
        Box(app, 4, "txtAutotestWait").Value = "30"
        Click(app, 4, "cmdOK")
        With prefs.oSettings
            Assert.Equal(3, .SerialPort)
            Assert.True(.HideExcelBars)
            Assert.False(.HideFormularBar)
            ' Its box was never touched, yet OK leaves DisplaySheetTabs False instead of the
            ' preset True.
            Assert.False(.DisplaySheetTabs)
            Assert.True(.ShowFormulaSection)
            Assert.False(.PrintFormulaSection)
            Assert.Equal(30, .AutotestWait)
        End With
        Assert.False(prefs.Canceled)
        Assert.False(app.UserForms.ContainsKey(4))

        prefs = NewPrefs()
        Box(app, 4, "txtAutotestWait").Value = "30"
        ' Cancel does not write the typed 30, so AutotestWait stays 5.
        Click(app, 4, "cmdCancel")
        Assert.Equal(5, prefs.oSettings.AutotestWait)
        Assert.True(prefs.Canceled)
    End Sub

    ''' <summary>The user clicks the manual-entry box and answers the password form.</summary>
    Private Function ClickManualEntryAndType(ByVal password As String) As String
        Check(app, 4, "chkAllowManualEntry").PerformClick()
        ' The caption is read before answering, since OK closes form 5 whatever was typed.
        Dim caption As String = app.UserForms(5).Caption
        Box(app, 5, "cmdPassword").Value = password
        Click(app, 5, "cmdOK")
        Assert.False(app.UserForms.ContainsKey(5))
        Return caption
    End Function

    <Fact>
    Public Sub ManualEntryPasswordIsSetAskedForAndRefused()
        Dim prefs As frmKitsPrefs = NewPrefs()
        Dim box As Microsoft.Vbe.Interop.Forms.CheckBox = Check(app, 4, "chkAllowManualEntry")

        ' The first click sets a password and ticks the box; on a ticked box a wrong password
        ' leaves it ticked and the stored one unticks it, and the password stays unchanged
        ' throughout.
        Assert.Equal("Set Password", ClickManualEntryAndType("secret"))
        Assert.True(box.Value)
        Assert.Equal("secret", prefs.oSettings.ManualEntryPassword)

        Assert.Equal("Enter Password", ClickManualEntryAndType("guess"))
        Assert.True(box.Value)

        Assert.Equal("Enter Password", ClickManualEntryAndType("secret"))
        Assert.False(box.Value)
        Assert.Equal("secret", prefs.oSettings.ManualEntryPassword)
    End Sub

    Private Function NewLocation(ByVal meter As Integer) As frmLocationSetup
        ' Canceled is preset True so that OK's False result is visible; direction 1 and reference
        ' location 1 decide which meter gives useful data.
        Dim location As New frmLocationSetup(app) With {.TestDirection = 1, .MeterRefLocation = 1, .Canceled = True}
        location.Show()
        Box(app, 11, "txtLocationAName").Value = "North"
        Box(app, 11, "txtLocationBName").Value = "South"
        ' The combo is zero-based, so meter 1 is entry 0 and meter 2 is entry 1.
        Combo(app, 11, "cboMeterLocation").ListIndex = meter - 1
        Box(app, 11, "txtNoFibres").Value = "12"
        Return location
    End Function

    <Fact>
    Public Sub LocationSetupKeepsTheMeterWhenANameChangesAndOkCloses()
        Dim location As frmLocationSetup = NewLocation(2)
        ' Renaming location B changes the combo's text, which shows meter 2 stays selected under
        ' its new name.
        Box(app, 11, "txtLocationBName").Value = "Southgate"
        Assert.Equal("Southgate", Combo(app, 11, "cboMeterLocation").Text)
        Click(app, 11, "cmdOK")
        Assert.Equal("North", location.TerminalAName)
        Assert.Equal("Southgate", location.TerminalBName)
        Assert.Equal(12, location.FibreCount)
        Assert.Equal(2, location.ConnectedMeter)
        Assert.True(location.UseReference)
        Assert.True(location.UseLossReading)
        Assert.False(location.Canceled)
        Assert.False(app.UserForms.ContainsKey(11))
    End Sub

    <Fact>
    Public Sub LocationSetupRefusesAMeterWithNoUsefulData()
        Dim location As frmLocationSetup = NewLocation(1)
        ' Canceled is reset to False so the True afterwards shows that the refused OK set it.
        location.Canceled = False
        Assert.Equal({"There is no useful data from this meter"}, Messages(Sub() Click(app, 11, "cmdOK")))
        Assert.Equal(1, location.ConnectedMeter)
        Assert.True(location.Canceled)
        Assert.True(app.UserForms.ContainsKey(11))
        Click(app, 11, "cmdCancel")
        Assert.False(app.UserForms.ContainsKey(11))
    End Sub
End Class
