' Drives a preferences UserForm held by the Excel workbook, reaching it through workbook macros
' called with Application.Run and module number 4. The constructor asks the workbook for a new
' form, Show binds the controls by name and then displays it, and OK copies the control values
' into oSettings before destroying the form. Cancel destroys the form without touching oSettings.
' Toggling the manual-entry checkbox opens a frmSecurity dialog, which reports back through
' SetSecurity. Dispose clears every control reference and asks the workbook to destroy the form
' again.
Imports MSForms = Microsoft.Vbe.Interop.Forms

Namespace TorreLin
Public Class frmKitsPrefs
    Implements IDisposable

    Private WithEvents frmThis As MSForms.UserForm
    Private WithEvents cboPort As MSForms.ComboBox
    Private WithEvents chkHideExcelBars As MSForms.CheckBox
    Private WithEvents chkHideFormularBar As MSForms.CheckBox
    Private WithEvents chkDisplaySheetTabs As MSForms.CheckBox
    Private WithEvents chkPrintFormulaSection As MSForms.CheckBox
    Private WithEvents chkShowFormulaSection As MSForms.CheckBox
    Private WithEvents chkPrintExtendedProject As MSForms.CheckBox
    Private WithEvents chkShowExtendedProject As MSForms.CheckBox
    Private WithEvents chkAllowManualEntry As MSForms.CheckBox
    Private WithEvents CheckShowBottomLogArea As MSForms.CheckBox
    Private WithEvents cmdOK As MSForms.CommandButton
    Private WithEvents cmdCancel As MSForms.CommandButton
    Private WithEvents cmdFindPort As MSForms.CommandButton

    ''' <summary>
    ''' Passed to every workbook macro call, so that they all act on the same form.
    ''' </summary>
    Private Const ModNum As Int32 = 4

    Private m_MeterSpeed As Long
    Private frmAskPass As frmSecurity
    ''' <summary>
    ''' Written only by cmdOK_Click, which sets it False once the values have been copied.
    ''' </summary>
    Public Canceled As Boolean
    ''' <summary>
    ''' Must be assigned before OK is pressed or the manual-entry box is toggled, because those
    ''' handlers read and write it directly.
    ''' </summary>
    Public oSettings As PreferenceSettings
    Private txtAutotestWait As MSForms.TextBox
    Private MultiPage1 As MSForms.MultiPage
    Private Frame1 As MSForms.Frame
    Private Frame2 As MSForms.Frame
    Private Frame3 As MSForms.Frame
    Private Label1 As MSForms.Label
    Private Label3 As MSForms.Label
    Private Label4 As MSForms.Label

    ''' <summary>
    ''' Drops the form reference and asks the workbook to destroy the form, leaving oSettings and
    ''' Canceled as they were.
    ''' </summary>
    Private Sub cmdCancel_Click() Handles cmdCancel.Click
        frmThis = Nothing
        Application.Run("DestroyForm", ModNum)
    End Sub
    Private Sub cmdOK_Click() Handles cmdOK.Click
        Try
            With oSettings
                ' ListIndex is zero-based, so the third entry (ListIndex 2) gives port 3. With no
                ' selection, ListIndex is -1 and the port becomes 0.
                .SerialPort = cboPort.ListIndex + 1
                .HideExcelBars = chkHideExcelBars.Value
                .HideFormularBar = chkHideFormularBar.Value
                .DisplaySheetTabs = chkDisplaySheetTabs.Value
                ' These settings are stored as the strings "TRUE" or "FALSE", while the three
                ' settings above take the checkbox values as they are.
                .ShowFormulaSection = IIf(chkShowFormulaSection.Value, "TRUE", "FALSE")
                .PrintFormulaSection = IIf(chkPrintFormulaSection.Value, "TRUE", "FALSE")
                .ShowFormulaSection = IIf(chkShowFormulaSection.Value, "TRUE", "FALSE")
                .PrintFormulaSection = IIf(chkPrintFormulaSection.Value, "TRUE", "FALSE")
                .ShowExtendedProject = IIf(chkShowExtendedProject.Value, "TRUE", "FALSE")
                .PrintExtendedProject = IIf(chkPrintExtendedProject.Value, "TRUE", "FALSE")
                ' Copied from the text box without any conversion or range check.
                .AutotestWait = txtAutotestWait.Value
                .AllowManualEntry = IIf(chkAllowManualEntry.Value, "TRUE", "FALSE")
                .CheckShowBottomLogArea = IIf(CheckShowBottomLogArea.Value, "TRUE", "FALSE")
            End With

            Canceled = False

            ' Same order as cmdCancel_Click and Dispose: the reference is cleared first, then the
            ' workbook destroys the form.
            frmThis = Nothing
            Application.Run("DestroyForm", ModNum)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub chkAllowManualEntry_MouseUp( _
        ByVal Button As Short, _
        ByVal Shift As Short, _
        ByVal X As Single, _
        ByVal Y As Single) Handles chkAllowManualEntry.MouseUp

        ' Mouse and key release both hand the checkbox's current state, the stored password and
        ' this form to a new password dialog, so toggling by either means asks for the password.
        frmAskPass = New frmSecurity(General.Application)
        frmAskPass.bEnabled = chkAllowManualEntry.Value
        frmAskPass.strPass = oSettings.ManualEntryPassword
        ' Handing over this instance lets the dialog call SetSecurity once it finishes.
        frmAskPass.frmPrefs = Me
        frmAskPass.Show()

    End Sub
    Private Sub chkAllowManualEntry_KeyUp(ByVal KeyCode As MSForms.ReturnInteger, ByVal Shift As Short) Handles chkAllowManualEntry.KeyUp
        frmAskPass = New frmSecurity(General.Application)
        frmAskPass.bEnabled = chkAllowManualEntry.Value
        frmAskPass.strPass = oSettings.ManualEntryPassword
        frmAskPass.frmPrefs = Me
        frmAskPass.Show()
    End Sub
    ''' <summary>
    ''' Called by the password form: the stored password is kept, and the box is ticked unless
    ''' manual entry was unlocked.
    ''' </summary>
    Public Sub SetSecurity(ByVal bEnabled As Boolean, ByVal strPass As String)
        oSettings.ManualEntryPassword = strPass
        ' For example, if the dialog reports bEnabled as False, the box ends up ticked.
        chkAllowManualEntry.Value = Not bEnabled
    End Sub
    ''' <summary>
    ''' Binds fields to the live form controls by matching each control's name. Controls whose
    ''' events this class handles are fetched through the workbook macros FormCombo, FormCheckbox
    ''' and FormButton and stored in WithEvents fields, so their Handles clauses become active.
    ''' Names that do not match any case are ignored. A control that is not found leaves its field
    ''' as Nothing.
    ''' </summary>
    Private Sub ConnectHandler()

        Try
            Dim i As Int32 = 0
            Dim strCtrl As String = vbNullString
            ' The Controls collection is read from index zero, so a form with 21 controls reads
            ' indices 0 through 20.
            For i = 1 To frmThis.Controls.Count
                strCtrl = frmThis.Controls(i - 1).Name()
                Select Case strCtrl

                    Case "cboPort"
                        cboPort = Application.Run("FormCombo", ModNum, strCtrl)
                    Case "CheckShowBottomLogArea"
                        CheckShowBottomLogArea = Application.Run("FormCheckbox", ModNum, strCtrl)
                    Case "chkAllowManualEntry"
                        chkAllowManualEntry = Application.Run("FormCheckbox", ModNum, strCtrl)
                    Case "chkDisplaySheetTabs"
                        chkDisplaySheetTabs = Application.Run("FormCheckbox", ModNum, strCtrl)
                    Case "chkHideExcelBars"
                        chkHideExcelBars = Application.Run("FormCheckbox", ModNum, strCtrl)
                    Case "chkHideFormularBar"
                        chkHideFormularBar = Application.Run("FormCheckbox", ModNum, strCtrl)
                    Case "chkPrintExtendedProject"
                        chkPrintExtendedProject = Application.Run("FormCheckbox", ModNum, strCtrl)
                    Case "chkPrintFormulaSection"
                        chkPrintFormulaSection = Application.Run("FormCheckbox", ModNum, strCtrl)
                    Case "chkShowExtendedProject"
                        chkShowExtendedProject = Application.Run("FormCheckbox", ModNum, strCtrl)
                    Case "chkShowFormulaSection"
                        chkShowFormulaSection = Application.Run("FormCheckbox", ModNum, strCtrl)

                    Case "cmdCancel"
                        cmdCancel = Application.Run("FormButton", ModNum, strCtrl)
                    Case "cmdFindPort"
                        cmdFindPort = Application.Run("FormButton", ModNum, strCtrl)
                    Case "cmdOK"
                        cmdOK = Application.Run("FormButton", ModNum, strCtrl)

                    ' These controls raise no handled events, so they are taken straight from the
                    ' collection.
                    Case "txtAutotestWait"
                        txtAutotestWait = frmThis.Controls(i - 1)
                    Case "MultiPage1"
                        MultiPage1 = frmThis.Controls(i - 1)
                    Case "Frame1"
                        Frame1 = frmThis.Controls(i - 1)
                    Case "Frame2"
                        Frame2 = frmThis.Controls(i - 1)
                    Case "Frame3"
                        Frame3 = frmThis.Controls(i - 1)
                    Case "Label1"
                        Label1 = frmThis.Controls(i - 1)
                    Case "Label3"
                        Label3 = frmThis.Controls(i - 1)
                    Case "Label4"
                        Label4 = frmThis.Controls(i - 1)
                End Select
            Next
        Catch ex As Exception
            ' Fields bound before the error stay set, and the rest stay Nothing.
            MsgBox(ex.Message)
        End Try
    End Sub
    Public Sub Show()
        ' Binding has to happen before ShowForm, otherwise clicks on the displayed form would
        ' reach no handler.
        Call ConnectHandler()
        Application.Run("ShowForm", ModNum)
    End Sub
    Public Sub New(app As Microsoft.Office.Interop.Excel.Application)
        ' Application must be set before the first Run call. NewForm returns the form object that
        ' the later macros address by ModNum.
        Application = app
        frmThis = Application.Run("NewForm", ModNum)
    End Sub

#Region "IDisposable Support"

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    ''' <summary>
    ''' Only the disposing path does any work. Any error is swallowed, so disposing never throws.
    ''' Calling this after OK or Cancel runs DestroyForm a second time for the same module number.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            Try
                cboPort = Nothing
                CheckShowBottomLogArea = Nothing
                chkAllowManualEntry = Nothing
                chkDisplaySheetTabs = Nothing
                chkHideExcelBars = Nothing
                chkHideFormularBar = Nothing
                chkPrintExtendedProject = Nothing
                chkPrintFormulaSection = Nothing
                chkShowExtendedProject = Nothing
                chkShowFormulaSection = Nothing
                cmdCancel = Nothing
                cmdFindPort = Nothing
                cmdOK = Nothing
                txtAutotestWait = Nothing
                MultiPage1 = Nothing
                Frame1 = Nothing
                Frame2 = Nothing
                Frame3 = Nothing
                Label1 = Nothing
                Label3 = Nothing
                Label4 = Nothing

                frmThis = Nothing
                Application.Run("DestroyForm", ModNum)
            Catch ex As Exception
            End Try
        End If
    End Sub

#End Region

End Class

End Namespace
