' Example host of the dialog library: it does the add-in's part. It opens the Kits error dialog and
' the test setup workbook form, acts on them as a user would and prints what they return.
Imports Microsoft.Vbe.Interop.Forms
Imports Excel = Microsoft.Office.Interop.Excel

Module Program
    Sub Main()
        KIDRV.StandIn.Driver.Register()
        Dim app As New Excel.Application

        Dim kitsError As New frmKitsError(app) With {.ProgName = "LorraTra: ", .EnableExit = True, .Message = "No answer from the meter on COM1"}
        AddHandler kitsError.Shown, Sub() kitsError.AcceptButton.PerformClick() ' the user presses Enter: Retry
        kitsError.Show()
        Console.WriteLine("Kits error dialog """ & kitsError.Text & """: UserSel " & kitsError.UserSel)

        Dim setup As New frmTestSetup(app) With {.ConnectedMeter = 2, .Canceled = True}
        setup.Show()
        CType(app.Run("FormCheckbox", 12, "chkLossTestAtoB"), CheckBox).PerformClick()
        CType(app.Run("FormCheckbox", 12, "chkLossTestBtoA"), CheckBox).PerformClick()
        CType(app.Run("FormOptionButton", 12, "optRefLocal"), OptionButton).PerformClick()
        CType(app.Run("FormOptionButton", 12, "optDualWavelength"), OptionButton).PerformClick()
        CType(app.Run("FormCombo", 12, "cboWavelength1"), ComboBox).Text = "1310"
        CType(app.Run("FormCombo", 12, "cboWavelength2"), ComboBox).Text = "1550"
        CType(app.Run("FormButton", 12, "cmdOK"), CommandButton).PerformClick()
        Console.WriteLine("Test setup: TestDirection " & setup.TestDirection & ", MeterRefLocation " & setup.MeterRefLocation &
                          ", wavelengths " & setup.Lambda1 & "/" & setup.Lambda2 & ", Canceled " & setup.Canceled)
    End Sub
End Module
