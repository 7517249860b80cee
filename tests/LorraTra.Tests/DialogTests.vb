Public Class DialogTests
    Public Sub New()
        KIDRV.StandIn.Driver.Register()
    End Sub

    ''' <summary>Shows the dialog modally and, once it is up, acts on it as a user would.</summary>
    Private Shared Sub Drive(ByVal dialog As Form, ByVal user As Action)
        AddHandler dialog.Shown, Sub() user()
        dialog.ShowDialog()
    End Sub

    <Fact>
    Public Sub KitsErrorRetryGivesFourAndManualRetry()
        Dim dlg As New frmKitsError(Nothing) With {.ProgName = "Kits ", .EnableExit = True}
        Drive(dlg, Sub()
                       dlg.chkManualRetry.Checked = True
                       dlg.cmdRetry.PerformClick()
                   End Sub)
        Assert.Equal(4, dlg.UserSel)
        Assert.True(dlg.ManualRetry)
        Assert.Equal("Kits Kits error", dlg.Text)
    End Sub
End Class
