' Runs a preferences dialog whose form lives in the Excel host. The constructor asks a host macro
' for a new form, Show binds its controls by name and displays it, and OK copies the control
' values into the caller-supplied oSettings before asking the host to destroy the form. Every host
' call goes through General.Application.Run with ModNum right after the macro name. Toggling the
' manual-entry box opens a password form, which reports back through SetSecurity and writes the
' password into oSettings at once. The caller must construct the object, assign oSettings and then
' call Show; Dispose clears the references and destroys the host form again.
Imports Microsoft.Office.Interop.Excel
Imports Microsoft.Win32
Imports MSForms = Microsoft.Vbe.Interop.Forms
Namespace WelsaNix
Public Class frmKitsPrefs
  Implements IDisposable

  ''' <summary>
  ''' Sent as the first argument after the macro name in every host macro call in this class.
  ''' </summary>
  Const ModNum As Integer = 4
  Dim m_MeterSpeed As Long
  Dim frmAskPass As frmSecurity
  ''' <summary>
  ''' Only a completed OK sets this to False; Cancel and a failed OK leave it as it was.
  ''' </summary>
  Public Canceled As Boolean
  ''' <summary>
  ''' Must be assigned by the caller before OK or a manual-entry toggle, since both dereference it
  ''' without a null check.
  ''' </summary>
  Public oSettings As PreferenceSettings
  Dim txtAutotestWait As MSForms.TextBox
  Dim MultiPage1 As MSForms.MultiPage
  Dim Frame1 As MSForms.Frame
  Dim Frame2 As MSForms.Frame
  Dim Frame3 As MSForms.Frame
  Dim Label1 As MSForms.Label
  Dim Label3 As MSForms.Label
  Dim Label4 As MSForms.Label

#Region "VB6 Conversion Code"
  ''' <summary>
  ''' These WithEvents fields stay Nothing until ConnectHandler binds them, so none of their
  ''' handlers can fire before Show.
  ''' </summary>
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

  Private Sub cmdCancel_Click() Handles cmdCancel.Click
    ' Cancel copies nothing into oSettings, but a password already passed in through SetSecurity
    ' stays stored there.
    frmThis = Nothing
    General.Application.Run("DestroyForm", ModNum)
  End Sub

  Private Sub cmdOK_Click() Handles cmdOK.Click
    Try
      'populate prefrences instance with current values
      With oSettings
        ' ListIndex is zero-based and -1 with no selection, so the third entry gives port 3 and no
        ' selection gives 0.
        .SerialPort = CType((cboPort.ListIndex + 1), Integer)
        ' These three settings follow their boxes, so an unticked box clears the setting.
        .HideExcelBars = CType(chkHideExcelBars.Value, Boolean)
        .HideFormularBar = CType(chkHideFormularBar.Value, Boolean)
        .DisplaySheetTabs = CType(chkDisplaySheetTabs.Value, Boolean)

        ' Converting through the strings "TRUE" and "FALSE" yields the same Boolean as the box
        ' itself, so each of these settings mirrors its box.
        .ShowFormulaSection = CType(IIf(CType(chkShowFormulaSection.Value, Boolean), "TRUE", "FALSE"), Boolean)
        .PrintFormulaSection = CType(IIf(CType(chkPrintFormulaSection.Value, Boolean), "TRUE", "FALSE"), Boolean)
        .ShowFormulaSection = CType(IIf(CType(chkShowFormulaSection.Value, Boolean), "TRUE", "FALSE"), Boolean)
        .PrintFormulaSection = CType(IIf(CType(chkPrintFormulaSection.Value, Boolean), "TRUE", "FALSE"), Boolean)
        .ShowExtendedProject = CType(IIf(CType(chkShowExtendedProject.Value, Boolean), "TRUE", "FALSE"), Boolean)
        .PrintExtendedProject = CType(IIf(CType(chkPrintExtendedProject.Value, Boolean), "TRUE", "FALSE"), Boolean)

        ' Non-numeric text makes this cast throw; the Catch shows the message, but the settings
        ' assigned above stay written, and the form stays open with Canceled unchanged.
        .AutotestWait = CType(txtAutotestWait.Value, Integer)
        .AllowManualEntry = CType(IIf(CType(chkAllowManualEntry.Value, Boolean), "TRUE", "FALSE"), Boolean)
        .CheckShowBottomLogArea = CType(IIf(CType(CheckShowBottomLogArea.Value, Boolean), "TRUE", "FALSE"), Boolean)
      End With

      ' Reached only when every assignment above succeeded.
      Canceled = False
      frmThis = Nothing
      General.Application.Run("DestroyForm", ModNum)
    Catch ex As Exception
      MsgBox(ex.Message)
    End Try
  End Sub


  ''' <summary>
  ''' A mouse toggle and a keyboard toggle both ask for the password on a new password form.
  ''' bEnabled carries the box's new state, strPass the stored password, and frmPrefs lets the
  ''' password form reach back to this dialog.
  ''' </summary>
  Private Sub chkAllowManualEntry_MouseUp(ByVal Button As Short, ByVal Shift As Short, ByVal X As Single, ByVal Y As Single) Handles chkAllowManualEntry.MouseUp
    ' Each toggle creates a new password form and replaces the reference to the previous one.
    frmAskPass = New frmSecurity(General.Application)
    frmAskPass.bEnabled = CType(chkAllowManualEntry.Value, Boolean)
    frmAskPass.strPass = oSettings.ManualEntryPassword
    frmAskPass.frmPrefs = Me
    frmAskPass.Show()
  End Sub

  ''' <summary>
  ''' KeyCode is never checked, so releasing any key while the box has focus opens the password
  ''' form, not only a key that changes the box.
  ''' </summary>
  Private Sub chkAllowManualEntry_KeyUp(ByVal KeyCode As MSForms.ReturnInteger, ByVal Shift As Short) Handles chkAllowManualEntry.KeyUp
    frmAskPass = New frmSecurity(General.Application)
    frmAskPass.bEnabled = CType(chkAllowManualEntry.Value, Boolean)
    frmAskPass.strPass = oSettings.ManualEntryPassword
    frmAskPass.frmPrefs = Me
    frmAskPass.Show()
  End Sub

  ''' <summary>
  ''' Called by the password form: the stored password is kept, and the box is ticked unless
  ''' manual entry was unlocked.
  ''' </summary>
  Public Sub SetSecurity(ByVal bEnabled As Boolean, ByVal strPass As String)
    ' The password is stored immediately rather than on OK, so Cancel does not undo it.
    oSettings.ManualEntryPassword = strPass
    chkAllowManualEntry.Value = Not bEnabled
  End Sub

  ''' <summary>
  ''' Controls is zero-based, hence i - 1. Controls with event handlers are fetched through the
  ''' host's macros by name, while the rest are cast directly. Names not listed are ignored. An
  ''' error ends the loop, leaving later controls unbound.
  ''' </summary>
  Private Sub ConnectHandler()
    Try
      Dim i As Int32, strCtrl As String
      ' The loop bound comes from Controls.Count when the loop starts, and each index is shifted
      ' down by one for the zero-based collection.
      For i = 1 To frmThis.Controls.Count
        strCtrl = frmThis.Controls.Item(i - 1).Name
        Select Case strCtrl
          Case "cboPort"
            ' The control's name is passed back to the host, and the returned object is assigned
            ' to a WithEvents field, which hooks up its handler.
            cboPort = CType(General.Application.Run("FormCombo", ModNum, strCtrl), MSForms.ComboBox)
          Case "CheckShowBottomLogArea"
            CheckShowBottomLogArea = CType(General.Application.Run("FormCheckbox", ModNum, strCtrl), MSForms.CheckBox)
          Case "chkAllowManualEntry"
            chkAllowManualEntry = CType(General.Application.Run("FormCheckbox", ModNum, strCtrl), MSForms.CheckBox)
          Case "chkDisplaySheetTabs"
            chkDisplaySheetTabs = CType(General.Application.Run("FormCheckbox", ModNum, strCtrl), MSForms.CheckBox)
          Case "chkHideExcelBars"
            chkHideExcelBars = CType(General.Application.Run("FormCheckbox", ModNum, strCtrl), MSForms.CheckBox)
          Case "chkHideFormularBar"
            chkHideFormularBar = CType(General.Application.Run("FormCheckbox", ModNum, strCtrl), MSForms.CheckBox)
          Case "chkPrintExtendedProject"
            chkPrintExtendedProject = CType(General.Application.Run("FormCheckbox", ModNum, strCtrl), MSForms.CheckBox)
          Case "chkPrintFormulaSection"
            chkPrintFormulaSection = CType(General.Application.Run("FormCheckbox", ModNum, strCtrl), MSForms.CheckBox)
          Case "chkShowExtendedProject"
            chkShowExtendedProject = CType(General.Application.Run("FormCheckbox", ModNum, strCtrl), MSForms.CheckBox)
          Case "chkShowFormulaSection"
            chkShowFormulaSection = CType(General.Application.Run("FormCheckbox", ModNum, strCtrl), MSForms.CheckBox)
          Case "cmdCancel"
            cmdCancel = CType(General.Application.Run("FormButton", ModNum, strCtrl), MSForms.CommandButton)
          Case "cmdFindPort"
            cmdFindPort = CType(General.Application.Run("FormButton", ModNum, strCtrl), MSForms.CommandButton)
          Case "cmdOK"
            cmdOK = CType(General.Application.Run("FormButton", ModNum, strCtrl), MSForms.CommandButton)
          Case "txtAutotestWait"
            ' These controls have no handlers in this class and are kept only as references.
            txtAutotestWait = CType(frmThis.Controls.Item(i - 1), MSForms.TextBox)
          Case "MultiPage1"
            MultiPage1 = CType(frmThis.Controls.Item(i - 1), MSForms.MultiPage)
          Case "Frame1"
            Frame1 = CType(frmThis.Controls.Item(i - 1), MSForms.Frame)
          Case "Frame2"
            Frame2 = CType(frmThis.Controls.Item(i - 1), MSForms.Frame)
          Case "Frame3"
            Frame3 = CType(frmThis.Controls.Item(i - 1), MSForms.Frame)
          Case "Label1"
            Label1 = CType(frmThis.Controls.Item(i - 1), MSForms.Label)
          Case "Label3"
            Label3 = CType(frmThis.Controls.Item(i - 1), MSForms.Label)
          Case "Label4"
            Label4 = CType(frmThis.Controls.Item(i - 1), MSForms.Label)
        End Select
      Next
    Catch ex As Exception
      MsgBox(ex.Message)
    End Try
  End Sub

  ''' <summary>
  ''' ConnectHandler must run before ShowForm so the buttons and boxes are bound when the user can
  ''' first click them; a failed bind is reported, but the form is still shown.
  ''' </summary>
  Public Sub Show()
    ConnectHandler()
    General.Application.Run("ShowForm", ModNum)
  End Sub
#End Region

  Public Sub New(ByVal app As Microsoft.Office.Interop.Excel.Application)
    MyBase.New()
    ' Sets the host application held by General, replacing any earlier value, before the first Run
    ' call needs it.
    General.Application = app
    ' Assigning the WithEvents frmThis here must come before Show, since ConnectHandler walks its
    ' Controls.
    frmThis = CType(General.Application.Run("NewForm", ModNum), MSForms.UserForm)
  End Sub

  Public Overloads Sub Dispose() Implements IDisposable.Dispose
    Dispose(True)
    System.GC.SuppressFinalize(Me)
  End Sub

  ''' <summary>
  ''' With disposing False, nothing is released.
  ''' </summary>
  Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
    If disposing Then
      Try

#Region "VB6 Conversion Code"
        ' Dropping the WithEvents references unhooks their handlers before the host form is
        ' destroyed.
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
#End Region

        ' This runs even when OK or Cancel has already destroyed the form, which is the case the
        ' empty Catch covers.
        General.Application.Run("DestroyForm", ModNum)
      Catch ex As Exception
        'suppress error re: called oblect deleted
      End Try
    End If
  End Sub
End Class
End Namespace
