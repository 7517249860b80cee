' Wraps a preferences UserForm that lives in the Excel workbook and is reached only through
' workbook macros, each called with ModNum, and moves the form's values into a PreferenceSettings
' object. The constructor stores the Excel application in General.Application and gets the form
' from the NewForm macro. Show must then bind the controls through ConnectHandler before running
' ShowForm, so the Handles methods are attached before the user can act. OK copies the control
' values into oSettings, clears Canceled and destroys the form, while Cancel only destroys it.
' Interacting with the manual-entry box opens a frmSecurity prompt that reports back through
' SetSecurity.
Imports MIVETORCommon2003.General
Imports MIVETORCommon2003.modBase

Imports MIVETORCommon2003.Forms

Namespace LorraTra
Public Class frmKitsPrefs
    Implements IDisposable

#Region "Private Controls declaration"

    Private txtAutotestWait As Microsoft.Vbe.Interop.Forms.TextBox
    Private MultiPage1 As Microsoft.Vbe.Interop.Forms.MultiPage
    Private Frame1 As Microsoft.Vbe.Interop.Forms.Frame
    Private Frame2 As Microsoft.Vbe.Interop.Forms.Frame
    Private Frame3 As Microsoft.Vbe.Interop.Forms.Frame
    Private Label1 As Microsoft.Vbe.Interop.Forms.Label
    Private Label3 As Microsoft.Vbe.Interop.Forms.Label
    Private Label4 As Microsoft.Vbe.Interop.Forms.Label

    ''' <summary>
    ''' The UserForm returned by NewForm; ConnectHandler reads every control binding from its
    ''' Controls collection.
    ''' </summary>
    Private WithEvents frmThis As Microsoft.Vbe.Interop.Forms.UserForm

    ''' <summary>
    ''' These fields are filled by ConnectHandler through workbook macros, and assigning a
    ''' WithEvents field is what routes the control's events to the Handles methods below.
    ''' </summary>
    Private WithEvents cboPort As Microsoft.Vbe.Interop.Forms.ComboBox
    Private WithEvents chkHideExcelBars As Microsoft.Vbe.Interop.Forms.CheckBox
    Private WithEvents chkHideFormularBar As Microsoft.Vbe.Interop.Forms.CheckBox
    Private WithEvents chkDisplaySheetTabs As Microsoft.Vbe.Interop.Forms.CheckBox
    Private WithEvents chkPrintFormulaSection As Microsoft.Vbe.Interop.Forms.CheckBox
    Private WithEvents chkShowFormulaSection As Microsoft.Vbe.Interop.Forms.CheckBox
    Private WithEvents chkPrintExtendedProject As Microsoft.Vbe.Interop.Forms.CheckBox
    Private WithEvents chkShowExtendedProject As Microsoft.Vbe.Interop.Forms.CheckBox
    Private WithEvents chkAllowManualEntry As Microsoft.Vbe.Interop.Forms.CheckBox
    Private WithEvents CheckShowBottomLogArea As Microsoft.Vbe.Interop.Forms.CheckBox

    Private WithEvents cmdOK As Microsoft.Vbe.Interop.Forms.CommandButton
    Private WithEvents cmdCancel As Microsoft.Vbe.Interop.Forms.CommandButton
    Private WithEvents cmdFindPort As Microsoft.Vbe.Interop.Forms.CommandButton

#End Region

#Region "Private methods"

    ''' <summary>
    ''' Cancel writes nothing to oSettings and leaves Canceled at whatever value it already held.
    ''' </summary>
    Private Sub cmdCancel_Click() Handles cmdCancel.Click
        frmThis = Nothing
        General.Application.Run("DestroyForm", ModNum)
    End Sub

    Private Sub cmdOK_Click() Handles cmdOK.Click
        Dim ex As Exception

        Try
            With oSettings

                ' ListIndex is zero-based, so the third entry (ListIndex 2) gives SerialPort 3;
                ' with nothing selected ListIndex is -1 and SerialPort becomes 0.
                .SerialPort = cboPort.ListIndex + 1

                .HideExcelBars = chkHideExcelBars.Value
                .HideFormularBar = chkHideFormularBar.Value
                .DisplaySheetTabs = chkDisplaySheetTabs.Value

                ' These settings are stored as the strings "TRUE" or "FALSE", unlike the three
                ' Excel-bar settings above, which take the raw checkbox Value.
                .ShowFormulaSection = IIf(chkShowFormulaSection.Value, "TRUE", "FALSE")
                .PrintFormulaSection = IIf(chkPrintFormulaSection.Value, "TRUE", "FALSE")


                .ShowFormulaSection = IIf(chkShowFormulaSection.Value, "TRUE", "FALSE")
                .PrintFormulaSection = IIf(chkPrintFormulaSection.Value, "TRUE", "FALSE")

                .ShowExtendedProject = IIf(chkShowExtendedProject.Value, "TRUE", "FALSE")
                .PrintExtendedProject = IIf(chkPrintExtendedProject.Value, "TRUE", "FALSE")

                .AutotestWait = txtAutotestWait.Value
                .AllowManualEntry = IIf(chkAllowManualEntry.Value, "TRUE", "FALSE")
                .CheckShowBottomLogArea = IIf(CheckShowBottomLogArea.Value, "TRUE", "FALSE")

            End With

            ' Canceled is set to False only here, after all settings have been copied.
            Canceled = False

            frmThis = Nothing
            General.Application.Run("DestroyForm", ModNum)

        Catch ex
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Each mouse release creates a fresh frmSecurity that replaces the one held in frmAskPass; the
    ''' prompt's answer comes back through SetSecurity and may overwrite the tick.
    ''' </summary>
    Private Sub chkAllowManualEntry_MouseUp(ByVal Button As Short, _
                    ByVal Shift As Short, _
                    ByVal X As Single, _
                    ByVal Y As Single) Handles chkAllowManualEntry.MouseUp

        ' The dialog receives the new check state, the stored password and a reference back to
        ' this form.
        frmAskPass = New frmSecurity(General.Application)
        frmAskPass.bEnabled = chkAllowManualEntry.Value
        frmAskPass.strPass = oSettings.ManualEntryPassword

        frmAskPass.frmPrefs = Me
        frmAskPass.Show()

    End Sub

    ''' <summary>
    ''' Keyboard counterpart of the MouseUp handler: any key released while the box has focus opens
    ''' the same prompt, not only keys that toggle it.
    ''' </summary>
    Private Sub chkAllowManualEntry_KeyUp(ByVal KeyCode As Microsoft.Vbe.Interop.Forms.ReturnInteger, _
                            ByVal Shift As Short) Handles chkAllowManualEntry.KeyUp

        frmAskPass = New frmSecurity(General.Application)
        frmAskPass.bEnabled = chkAllowManualEntry.Value
        frmAskPass.strPass = oSettings.ManualEntryPassword

        frmAskPass.frmPrefs = Me
        frmAskPass.Show()
    End Sub

    ''' <summary>
    ''' Called by the password form when it closes. bEnabled is True when manual entry was unlocked
    ''' with the right password, so the box is unticked then and ticked in every other case.
    ''' </summary>
    Public Sub SetSecurity(ByVal bEnabled As Boolean, ByVal strPass As String)
        ' The password is written straight into oSettings, and Cancel does not undo it, so it
        ' stays in oSettings even if the dialog is later cancelled.
        oSettings.ManualEntryPassword = strPass
        chkAllowManualEntry.Value = Not bEnabled
    End Sub

#End Region

#Region "ConnectHandler"
    ''' <summary>
    ''' Walks the form's controls by name and binds the matching fields; names not listed are
    ''' ignored.
    ''' </summary>
    Private Sub ConnectHandler()
        Dim i As Integer
        Dim Name As String
        Dim ex As Exception

        Try

            ' The loop counts from 1 but the Controls collection is zero-based, hence Item(i - 1).
            For i = 1 To frmThis.Controls.Count
                Name = frmThis.Controls.Item(i - 1).Name
                Select Case Name
                    Case "cboPort"
                        ' Controls whose events are handled are fetched as typed objects through
                        ' the FormCombo, FormCheckbox and FormButton macros, keyed by ModNum and
                        ' the control name.
                        Me.cboPort = General.Application.Run("FormCombo", ModNum, Name)
                    Case "CheckShowBottomLogArea"
                        Me.CheckShowBottomLogArea = General.Application.Run("FormCheckbox", ModNum, Name)
                    Case "chkAllowManualEntry"
                        Me.chkAllowManualEntry = General.Application.Run("FormCheckbox", ModNum, Name)
                    Case "chkDisplaySheetTabs"
                        Me.chkDisplaySheetTabs = General.Application.Run("FormCheckbox", ModNum, Name)
                    Case "chkHideExcelBars"
                        Me.chkHideExcelBars = General.Application.Run("FormCheckbox", ModNum, Name)
                    Case "chkHideFormularBar"
                        Me.chkHideFormularBar = General.Application.Run("FormCheckbox", ModNum, Name)
                    Case "chkPrintExtendedProject"
                        Me.chkPrintExtendedProject = General.Application.Run("FormCheckbox", ModNum, Name)
                    Case "chkPrintFormulaSection"
                        Me.chkPrintFormulaSection = General.Application.Run("FormCheckbox", ModNum, Name)
                    Case "chkShowExtendedProject"
                        Me.chkShowExtendedProject = General.Application.Run("FormCheckbox", ModNum, Name)
                    Case "chkShowFormulaSection"
                        Me.chkShowFormulaSection = General.Application.Run("FormCheckbox", ModNum, Name)
                    Case "cmdCancel"
                        Me.cmdCancel = General.Application.Run("FormButton", ModNum, Name)
                    Case "cmdFindPort"
                        Me.cmdFindPort = General.Application.Run("FormButton", ModNum, Name)
                    Case "cmdOK"
                        Me.cmdOK = General.Application.Run("FormButton", ModNum, Name)
                    Case "txtAutotestWait"
                        ' Controls with no handlers are taken directly from the Controls
                        ' collection.
                        Me.txtAutotestWait = frmThis.Controls.Item(i - 1)
                    Case "MultiPage1"
                        Me.MultiPage1 = frmThis.Controls.Item(i - 1)
                    Case "Frame1"
                        Me.Frame1 = frmThis.Controls.Item(i - 1)
                    Case "Frame2"
                        Me.Frame2 = frmThis.Controls.Item(i - 1)
                    Case "Frame3"
                        Me.Frame3 = frmThis.Controls.Item(i - 1)
                    Case "Label1"
                        Me.Label1 = frmThis.Controls.Item(i - 1)
                    Case "Label3"
                        Me.Label3 = frmThis.Controls.Item(i - 1)
                    Case "Label4"
                        Me.Label4 = frmThis.Controls.Item(i - 1)
                End Select
            Next

        Catch ex
            ' A failure stops binding, so controls after the failing one stay unbound; Show still
            ' goes on to display the form.
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region

#Region "Form Show/Dispose methods"
    ''' <summary>
    ''' ConnectHandler must run first so the WithEvents fields are attached before ShowForm puts the
    ''' form in front of the user.
    ''' </summary>
    Public Sub Show()
        ConnectHandler()
        General.Application.Run("ShowForm", ModNum)
    End Sub

    Public Sub New(ByVal app As Microsoft.Office.Interop.Excel.Application)
        ' General.Application is shared state used by every Run call here, so it must be set
        ' before NewForm is invoked.
        General.Application = app

        frmThis = General.Application.Run("NewForm", ModNum)
    End Sub


    ''' <summary>
    ''' Public entry point: clears the bindings and destroys the form, then skips finalization.
    ''' </summary>
    Public Overloads Sub Dispose() Implements IDisposable.Dispose

        ' Manual call
        Dispose(True)
        ' Tell the garbage collector that we already disposed our resources and it shouldn't call destructor
        GC.SuppressFinalize(Me)

    End Sub

    ''' <summary>
    ''' With disposing False nothing happens; with True, exceptions are swallowed, so disposing
    ''' after OK or Cancel has already run DestroyForm raises no error.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As [Boolean])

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
                General.Application.Run("DestroyForm", ModNum)

            Catch ex As Exception
            End Try
        End If

    End Sub
#End Region

    Private m_MeterSpeed As Long

    ''' <summary>
    ''' Passed with every macro call so the workbook knows which of its forms to create, show, query
    ''' or destroy.
    ''' </summary>
    Private Const ModNum As Integer = 4
    Public Canceled As Boolean
    ''' <summary>
    ''' Must be assigned by the caller before OK is pressed; the manual-entry handlers also read its
    ''' password.
    ''' </summary>
    Public oSettings As PreferenceSettings
    ''' <summary>
    ''' Holds the most recent password prompt; each new prompt replaces the previous reference.
    ''' </summary>
    Private frmAskPass As frmSecurity
End Class
End Namespace
