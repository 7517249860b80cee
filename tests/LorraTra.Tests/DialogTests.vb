''' <summary>
''' Tests the dialog forms by showing each one modally and, from its Shown event, setting controls
''' and clicking buttons as a user would. The asserts then read the properties each form leaves
''' behind once it has closed. Some tests preset a property to a value other than the expected one,
''' so that the assert shows the form wrote it.
''' </summary>
Public Class DialogTests
    Public Sub New()
        ' xUnit builds a new instance for every test, so the driver is registered before each one.
        KIDRV.StandIn.Driver.Register()
    End Sub

    ''' <summary>Shows the dialog modally and, once it is up, acts on it as a user would.</summary>
    Private Shared Sub Drive(ByVal dialog As Form, ByVal user As Action)
        ' Shown fires once the modal loop runs, so user acts while ShowDialog blocks. User must
        ' close the dialog, by a button that sets DialogResult or by Close, or ShowDialog never
        ' returns.
        AddHandler dialog.Shown, Sub() user()
        dialog.ShowDialog()
    End Sub

    <Fact>
    Public Sub KitsErrorShowsTheMessageAndRetryGivesFourAndManualRetry()
        Dim shown As String = Nothing
        Dim dlg As New frmKitsError(Nothing) With {.ProgName = "Kits ", .EnableExit = True, .Message = "No meter on COM1"}
        Drive(dlg, Sub()
                       shown = dlg.Label1.Text
                       dlg.chkManualRetry.Checked = True
                       dlg.cmdRetry.PerformClick()
                   End Sub)
        Assert.Equal(4, dlg.UserSel)
        Assert.True(dlg.ManualRetry)
        Assert.Equal("No meter on COM1", shown)
        ' The caption is expected to be ProgName put before "Kits error", so "Kits " gives "Kits
        ' Kits error".
        Assert.Equal("Kits Kits error", dlg.Text)
        Assert.Equal("Retry", dlg.cmdRetry.Text)
    End Sub

    <Fact>
    Public Sub KitsErrorCancelAndExit()
        ' Starts True, so the assert proves that the handler really read a disabled Exit button.
        Dim exitEnabled As Boolean = True
        Dim dlg As New frmKitsError(Nothing) With {.EnableExit = False}
        Drive(dlg, Sub()
                       exitEnabled = dlg.cmdExit.Enabled
                       dlg.cmdCancel.PerformClick()
                   End Sub)
        Assert.False(exitEnabled)
        Assert.Equal(1, dlg.UserSel)
        Assert.False(dlg.ManualRetry)

        Dim exitCloses As Boolean
        dlg = New frmKitsError(Nothing) With {.EnableExit = True}
        Drive(dlg, Sub()
                       dlg.cmdExit.PerformClick()
                       ' If Exit sets no DialogResult, the test closes the form itself so
                       ' ShowDialog returns and the assert fails instead of hanging.
                       exitCloses = dlg.DialogResult <> DialogResult.None
                       If Not exitCloses Then dlg.Close()
                   End Sub)
        Assert.Equal(2, dlg.UserSel)
        Assert.True(exitCloses)
    End Sub

    <Fact>
    Public Sub OnHoldClearHoldAndCancel()
        Dim dlg As New frmOnHold()
        Drive(dlg, Sub()
                       dlg.chkEnableRemoteHold.Checked = True
                       dlg.cmdClearHold.PerformClick()
                   End Sub)
        Assert.True(dlg.EnableRemoteHold)
        Assert.False(dlg.Canceled)
        Assert.Equal("Clear hold", dlg.cmdClearHold.Text)

        dlg = New frmOnHold()
        Drive(dlg, Sub()
                       dlg.chkEnableRemoteHold.Checked = True
                       dlg.cmdCancel.PerformClick()
                   End Sub)
        Assert.True(dlg.Canceled)
        ' The box was checked before Cancel, yet EnableRemoteHold is expected to stay False.
        Assert.False(dlg.EnableRemoteHold)
    End Sub

    <Fact>
    Public Sub PrintOneLabelPrintsTheChosenLabelAndCloseKeepsIt()
        Dim shown As Decimal
        Dim dlg As New frmPrintOneLabel() With {.ActiveLabel = 5}
        Drive(dlg, Sub()
                       shown = dlg.numLabel.Value
                       dlg.numLabel.Value = 12
                       dlg.cmdPrintIt.PerformClick()
                   End Sub)
        Assert.Equal(5D, shown)
        Assert.True(dlg.PrintOneLabel)
        Assert.Equal(12, dlg.ActiveLabel)

        ' PrintOneLabel is preset to True, so the asserts show that Close clears it and discards
        ' the 12 typed in, leaving ActiveLabel at 5.
        dlg = New frmPrintOneLabel() With {.ActiveLabel = 5, .PrintOneLabel = True}
        Drive(dlg, Sub()
                       dlg.numLabel.Value = 12
                       dlg.cmdClose.PerformClick()
                   End Sub)
        Assert.False(dlg.PrintOneLabel)
        Assert.Equal(5, dlg.ActiveLabel)
    End Sub

    Private Shared Function NewReference() As frmReference
        ' The wavelengths are set in descending order, 1550 then 1310, so the tests show that the
        ' lower one is chosen rather than the first.
        Return New frmReference() With {.Lambda1 = 1550, .Reading1 = -20.5, .Lambda2 = 1310, .Reading2 = -18.25}
    End Function

    <Fact>
    Public Sub ReferenceSetRefTakesTheLowestWavelengthAndItsReading()
        Dim listed As String = Nothing
        Dim dlg As frmReference = NewReference()
        Drive(dlg, Sub()
                       listed = dlg.domLambda.Text & "|" & dlg.domLambda.Items.Count & "|" & dlg.txtReading.Text
                       dlg.cmdSetRef.PerformClick()
                   End Sub)
        ' CStr follows the current culture, so the expected reading text matches the form on
        ' comma-decimal machines too.
        Assert.Equal("1310 nm|2|" & CStr(-18.25), listed)
        Assert.Equal(2, dlg.Button)
        Assert.Equal(1310, dlg.Lambda)
        Assert.Equal(-18.25, dlg.Reference)

        ' Only the second slot is filled, so the single wavelength 1550 and its reading are taken.
        dlg = New frmReference() With {.Lambda2 = 1550, .Reading2 = -20.5}
        Drive(dlg, Sub() dlg.cmdSetRef.PerformClick())
        Assert.Equal(1550, dlg.Lambda)
        Assert.Equal(-20.5, dlg.Reference)
    End Sub

    <Fact>
    Public Sub ReferenceDefineRefTakesTheTypedValueAndCancelGivesZero()
        Dim dlg As frmReference = NewReference()
        Drive(dlg, Sub()
                       dlg.txtRef.Text = "-12.5"
                       dlg.cmdDefineRef.PerformClick()
                   End Sub)
        Assert.Equal(1, dlg.Button)
        Assert.Equal(1310, dlg.Lambda)
        Assert.Equal(-12.5, dlg.Reference)

        dlg = NewReference()
        ' Preset to 2, so the assert shows that Cancel resets Button to 0.
        dlg.Button = 2
        Drive(dlg, Sub() dlg.cmdCancel.PerformClick())
        Assert.Equal(0, dlg.Button)
    End Sub

    <Fact>
    Public Sub AboutClosesOnAClickOnThePicture()
        Dim dlg As New frmAbout()
        ' PictureBox has no PerformClick, so the protected Control.OnClick is invoked through
        ' reflection to raise Click as a user's click would.
        Drive(dlg, Sub() GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(dlg.PictureBox1, New Object() {EventArgs.Empty}))
        Assert.False(dlg.Visible)
    End Sub

    <Fact>
    Public Sub AboutClosesByItsTimer()
        Dim dlg As New frmAbout()
        ' Closes the form after 10 s, so a timer that never fires fails the test instead of
        ' hanging it.
        Dim watchdog As New Timer With {.Interval = 10000}
        Dim closedByWatchdog As Boolean = False
        AddHandler watchdog.Tick, Sub()
                                      closedByWatchdog = True
                                      dlg.Close()
                                  End Sub
        Dim started As DateTime = DateTime.Now
        Drive(dlg, Sub()
                       watchdog.Start()
                       dlg.Activate()
                   End Sub)
        watchdog.Stop()
        Assert.False(closedByWatchdog)
        ' The form must close itself between 2.5 and 9 seconds after the start. The upper bound
        ' stays under the watchdog's 10 s.
        Assert.InRange((DateTime.Now - started).TotalSeconds, 2.5, 9)
    End Sub
End Class
