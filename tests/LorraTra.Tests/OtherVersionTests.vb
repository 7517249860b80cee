Imports Excel = Microsoft.Office.Interop.Excel

''' <summary>The other versions' screens, driven through the Excel stand-in as the LorraTra ones are.</summary>
Public Class OtherVersionTests
    ''' <summary>
    ''' Each test gets its own application, because xUnit builds a new class instance per test;
    ''' UserForms holds the open forms by number (4 preferences, 5 password prompt, 11 location, 12
    ''' test setup, 13 pass/fail), and closing a form removes its entry.
    ''' </summary>
    Private ReadOnly app As New Excel.Application

    Public Sub New()
        KIDRV.StandIn.Driver.Register()
    End Sub

    <Fact>
    Public Sub TorreLinPreferencesSetThePasswordAndOkWritesAndCloses()
        ' Canceled and HideFormularBar start True, so the later False assertions show that OK
        ' clears the flag and writes the unticked box over the old setting.
        Dim prefs As New TorreLin.frmKitsPrefs(app) With {.oSettings = New PreferenceSettings With {.HideFormularBar = True}, .Canceled = True}
        prefs.Show()
        ' No password is stored yet, so ticking manual entry opens form 5 to set one, and OK there
        ' stores the typed text in ManualEntryPassword.
        Check(app, 4, "chkAllowManualEntry").PerformClick()
        Assert.Equal("Set Password", app.UserForms(5).Caption)
        Box(app, 5, "cmdPassword").Value = "secret"
        Click(app, 5, "cmdOK")
        Box(app, 4, "txtAutotestWait").Value = "9"
        ' OK on form 4 turns the text "9" into the integer AutotestWait and closes the form.
        Click(app, 4, "cmdOK")
        Assert.Equal("secret", prefs.oSettings.ManualEntryPassword)
        Assert.Equal(9, prefs.oSettings.AutotestWait)
        Assert.True(prefs.oSettings.AllowManualEntry)
        Assert.False(prefs.oSettings.HideFormularBar)
        Assert.False(prefs.Canceled)
        Assert.False(app.UserForms.ContainsKey(4))
    End Sub

    <Fact>
    Public Sub WelsaNixPreferencesUnlockWithTheStoredPassword()
        ' A stored password makes the same click ask for it instead of setting one; HideExcelBars
        ' starts True so its False result shows that OK overwrote it.
        Dim prefs As New WelsaNix.frmKitsPrefs(app) With {.oSettings = New PreferenceSettings With {.ManualEntryPassword = "secret", .HideExcelBars = True}}
        prefs.Show()
        Dim manualEntry As Microsoft.Vbe.Interop.Forms.CheckBox = Check(app, 4, "chkAllowManualEntry")
        ' The box is ticked first so the click is an untick, which the right password allows,
        ' leaving the box False.
        manualEntry.Value = True
        manualEntry.PerformClick()
        Assert.Equal("Enter Password", app.UserForms(5).Caption)
        Box(app, 5, "cmdPassword").Value = "secret"
        Click(app, 5, "cmdOK")
        Assert.False(manualEntry.Value)
        Assert.False(app.UserForms.ContainsKey(5))
        Box(app, 4, "txtAutotestWait").Value = "9"
        Click(app, 4, "cmdOK")
        Assert.False(prefs.oSettings.HideExcelBars)
        Assert.False(app.UserForms.ContainsKey(4))
    End Sub

    <Fact>
    Public Sub OtherSetupsStayOpenWhenApplyFails()
        Dim welsaSetup As New WelsaNix.frmTestSetup(app) With {.ConnectedMeter = 1}
        welsaSetup.Show()
        Assert.Equal({"At least one test direction must be enabled"}, Messages(Sub() Click(app, 12, "cmdOK")))
        ' A refused OK leaves Canceled True and the form open, so the caller receives no result.
        Assert.True(welsaSetup.Canceled)
        Assert.True(app.UserForms.ContainsKey(12))
        ' Cancel closes form 12 before the other version's setup opens under the same number.
        Click(app, 12, "cmdCancel")

        Dim torreSetup As New TorreLin.frmTestSetup(app) With {.ConnectedMeter = 1}
        torreSetup.Show()
        Assert.Equal({"At least one test direction must be enabled"}, Messages(Sub() Click(app, 12, "cmdOK")))
        Assert.True(app.UserForms.ContainsKey(12))
        Click(app, 12, "cmdCancel")

        ' Direction 1 and reference location 1 with the form's initial meter choice give the
        ' no-useful-data refusal in both versions.
        Dim welsaLocation As New WelsaNix.frmLocationSetup(app) With {.TestDirection = 1, .MeterRefLocation = 1}
        welsaLocation.Show()
        Assert.Equal({"There is no useful data from this meter"}, Messages(Sub() Click(app, 11, "cmdOK")))
        Assert.True(app.UserForms.ContainsKey(11))
        Click(app, 11, "cmdCancel")

        Dim torreLocation As New TorreLin.frmLocationSetup(app) With {.TestDirection = 1, .MeterRefLocation = 1}
        torreLocation.Show()
        Assert.Equal({"There is no useful data from this meter"}, Messages(Sub() Click(app, 11, "cmdOK")))
        Assert.True(app.UserForms.ContainsKey(11))
    End Sub

    <Fact>
    Public Sub WelsaNixPassFailShowsTheLimitForTheLength()
        ' Format also runs inside the de-DE region, so the expected text has the same decimal
        ' comma as the label.
        InRegion("de-DE", Sub()
                              Dim passFail As New WelsaNix.frmPassFailSetup(app) With {.Settings = New LossTestingSettings, .Lambda1 = 1310, .Lambda2 = 1550}
                              passFail.Show()
                              Box(app, 13, "txtLength").Value = "1000"
                              Choice(app, 13, "optStandard1").PerformClick()
                              ' 1 km x 0.35 + 0.5 = 0.85
                              Assert.Equal(Format(0.85, "0.00"), CType(app.UserForms(13).Controls("lblPassFail1"), Microsoft.Vbe.Interop.Forms.Label).Caption)
                          End Sub)
    End Sub
End Class
