' Wraps a VBA UserForm hosted in Excel that collects two terminal names, a fibre count and the
' terminal the meter is connected to, then decides whether that meter gives useful loss or
' reference readings. The constructor gets the form from the workbook macro "NewForm", and Show
' binds the control fields before "ShowForm" displays it. Apply copies the inputs into public
' fields and runs ValidateRefLogic; OK reuses Apply and closes only when it succeeded. OK, Cancel
' and Dispose each clear frmThis and call "DestroyForm" with ModNum.
Imports Microsoft.Vbe.Interop.Forms
Namespace WelsaNix
Partial Public Class frmLocationSetup
    Implements IDisposable
    Private WithEvents frmThis As Microsoft.Vbe.Interop.Forms.UserForm
    Private WithEvents cboMeterLocation As Microsoft.Vbe.Interop.Forms.ComboBox
    Private WithEvents txtLocationAName As Microsoft.Vbe.Interop.Forms.TextBox
    Private WithEvents cmdCancel As Microsoft.Vbe.Interop.Forms.CommandButton
    Private WithEvents cmdApply As Microsoft.Vbe.Interop.Forms.CommandButton
    Private WithEvents cmdOK As Microsoft.Vbe.Interop.Forms.CommandButton
    Private WithEvents txtNoFibres As Microsoft.Vbe.Interop.Forms.TextBox
    Private WithEvents txtLocationBName As Microsoft.Vbe.Interop.Forms.TextBox

    ''' <summary>
    ''' Passed with every workbook macro call in this class, so it selects which form those macros
    ''' create, show, bind or destroy.
    ''' </summary>
    Private Const ModNum As Integer = 11

    ''' <summary>
    ''' Set to True by Apply when validation fails and to False when it passes; OK reads it to
    ''' decide whether to close, and Cancel never changes it.
    ''' </summary>
    Public Canceled As Boolean
    Public Section As String
    Public MemoryCount As Long
    Public Wavelength1 As Integer, Wavelength2 As Integer
    Public MemoryStartIndex As Long
    Public MemOrgType As Integer
    Public FibreCount As Integer
    Public FibreStartIndex As Integer
    Public DownloadNow As Boolean
    Public DownloadDirection As Integer
    Public TerminalAName As String
    Public TerminalBName As String
    ''' <summary>
    ''' TestDirection and MeterRefLocation are not assigned in this class, yet ValidateRefLogic
    ''' reads them, so they must hold values before Apply or OK is clicked.
    ''' </summary>
    Public TestDirection As Integer
    Public MeterRefLocation As Integer
    Public ConnectedMeter As Integer
    ''' <summary>
    ''' UseLossReading and UseReference are outputs of ValidateRefLogic.
    ''' </summary>
    Public UseLossReading As Boolean
    Public UseReference As Boolean
    Public UseORLReading As Boolean

    Private mpgSections As Microsoft.Vbe.Interop.Forms.MultiPage
    Private Frame1 As Microsoft.Vbe.Interop.Forms.Frame
    Private Label33 As Microsoft.Vbe.Interop.Forms.Label
    Private Label32 As Microsoft.Vbe.Interop.Forms.Label
    Private Label24 As Microsoft.Vbe.Interop.Forms.Label
    Private Label25 As Microsoft.Vbe.Interop.Forms.Label

    ''' <summary>
    ''' Returns True when the chosen meter gives a loss reading, a reference, or both. Both flags
    ''' are reset first, so a failed run never keeps an earlier result, and with no combo entry
    ''' chosen the result is False.
    ''' </summary>
    Private Function ValidateRefLogic() As Boolean
        Dim Valid As Boolean
        Dim Combination As Integer

        Valid = False
        UseReference = False
        UseLossReading = False
        If cboMeterLocation.ListIndex >= 0 Then
            ' Tens digit is the meter (1 = A, 2 = B) and units digit the reference location.
            ' Example: meter at B with reference 1 gives 21, which uses both readings in direction
            ' 1 but neither in direction 2, so it fails there. A code missing from the table
            ' leaves both flags False.
            Combination = 10 * ConnectedMeter + MeterRefLocation
            If TestDirection = 1 Then
                Select Case Combination
                    Case 10
                        UseReference = False : UseLossReading = False
                    Case 11
                        UseReference = False : UseLossReading = False
                    Case 12
                        UseReference = True : UseLossReading = False
                    Case 20
                        UseReference = False : UseLossReading = True
                    Case 21
                        UseReference = True : UseLossReading = True
                    Case 22
                        UseReference = False : UseLossReading = True
                End Select
            ElseIf TestDirection = 2 Then
                Select Case Combination
                    Case 10
                        UseReference = False : UseLossReading = True
                    Case 11
                        UseReference = True : UseLossReading = True
                    Case 12
                        UseReference = False : UseLossReading = True
                    Case 20
                        UseReference = False : UseLossReading = False
                    Case 21
                        UseReference = False : UseLossReading = False
                    Case 22
                        UseReference = True : UseLossReading = False
                End Select
            Else
                ' Any direction other than 1 or 2 always uses the loss reading, so this branch
                ' always validates.
                UseLossReading = True
                If MeterRefLocation <> 0 Then UseReference = True
            End If
            If UseLossReading Or UseReference Then Valid = True
        End If
        Return Valid
    End Function

    Private Sub cmdApply_Click() Handles cmdApply.Click
        TerminalAName = txtLocationAName.Value
        TerminalBName = txtLocationBName.Value
        ' Val reads only the leading number, so empty or non-numeric text gives 0.
        FibreCount = Val(txtNoFibres.Value)
        ' With nothing chosen ListIndex is -1, giving 0 here, and ValidateRefLogic then fails on
        ' the same check.
        ConnectedMeter = cboMeterLocation.ListIndex + 1
        ' On failure Canceled is set, so OK keeps the dialog open; the values above are already
        ' stored.
        If Not ValidateRefLogic() Then
            MsgBox("There is no useful data from this meter")
            Canceled = True
            Return
        End If
        Canceled = False
    End Sub

    Private Sub cmdCancel_Click() Handles cmdCancel.Click
        ' Closes without copying any input, so the public fields keep their previous values.
        frmThis = Nothing
        Application.Run("DestroyForm", ModNum)
    End Sub

    Private Sub cmdOK_Click() Handles cmdOK.Click
        ' Apply runs first and sets Canceled, so an invalid setup leaves the dialog open after its
        ' message.
        cmdApply_Click()
        If Canceled Then Return
        frmThis = Nothing
        Application.Run("DestroyForm", ModNum)
    End Sub

    ''' <summary>
    ''' Keeps FibreCount current while typing, even if Apply never runs.
    ''' </summary>
    Private Sub txtNoFibres_Change() Handles txtNoFibres.Change
        FibreCount = Val(txtNoFibres.Value)
    End Sub

    Private Sub txtLocationAName_Change() Handles txtLocationAName.Change
        Try
            ' Any error while refilling the list is ignored, so typing never raises it to the
            ' user.
            UpdateLocationCombo()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub txtLocationBName_Change() Handles txtLocationBName.Change
        Try
            UpdateLocationCombo()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Refills the meter-location list with the two terminal names, A first, so that ListIndex + 1
    ''' is the connected meter (1 = A, 2 = B). The chosen entry stays chosen.
    ''' </summary>
    Private Sub UpdateLocationCombo()
        Dim Chosen As Integer = cboMeterLocation.ListIndex
        cboMeterLocation.Clear()
        cboMeterLocation.AddItem(txtLocationAName.Value)
        cboMeterLocation.AddItem(txtLocationBName.Value)
        ' Restores the earlier choice by position; -1 leaves the list unselected.
        cboMeterLocation.ListIndex = Chosen
    End Sub

    Private Sub ConnectHandler()
        Dim i As Integer
        Dim Ctrl As String

        Try
            ' The Controls collection is zero-based, hence i - 1. Buttons, text boxes and the
            ' combo are fetched through workbook macros into WithEvents fields so their handlers
            ' fire. An error ends the loop silently, leaving later controls unset.
            For i = 1 To (frmThis.Controls.Count)
                Ctrl = frmThis.Controls.Item(i - 1).Name
                Select Case Ctrl
                    Case "cmdOK" : cmdOK = Application.Run("FormButton", ModNum, Ctrl)
                    Case "cmdApply" : cmdApply = Application.Run("FormButton", ModNum, Ctrl)
                    Case "cmdCancel" : cmdCancel = Application.Run("FormButton", ModNum, Ctrl)
                    Case "txtLocationAName" : txtLocationAName = Application.Run("FormTextbox", ModNum, Ctrl)
                    Case "txtLocationBName" : txtLocationBName = Application.Run("FormTextbox", ModNum, Ctrl)
                    Case "txtNoFibres" : txtNoFibres = Application.Run("FormTextbox", ModNum, Ctrl)
                    Case "cboMeterLocation" : cboMeterLocation = Application.Run("FormCombo", ModNum, Ctrl)
                    Case "mpgSections" : mpgSections = frmThis.Controls.Item(i - 1)
                    Case "Frame1" : Frame1 = frmThis.Controls.Item(i - 1)
                    Case "Label33" : Label33 = frmThis.Controls.Item(i - 1)
                    Case "Label32" : Label32 = frmThis.Controls.Item(i - 1)
                    Case "Label24" : Label24 = frmThis.Controls.Item(i - 1)
                    Case "Label25" : Label25 = frmThis.Controls.Item(i - 1)
                End Select
            Next
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Show()
        ' Binding must precede ShowForm so the handlers are attached before the user can click or
        ' type.
        ConnectHandler()
        Application.Run("ShowForm", ModNum)
    End Sub

    Public Sub New(ByVal app As Microsoft.Office.Interop.Excel.Application)
        MyBase.New()
        Application = app
        ' The form exists from construction, but its controls are only bound once Show runs.
        frmThis = Application.Run("NewForm", ModNum)
    End Sub

#Region "IDisposable Support"
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Releases every control field and destroys the form, ignoring errors, so calling it after OK
    ''' or Cancel calls "DestroyForm" a second time.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            Try
                cmdOK = Nothing
                cmdApply = Nothing
                cmdCancel = Nothing
                txtLocationAName = Nothing
                txtLocationBName = Nothing
                txtNoFibres = Nothing
                cboMeterLocation = Nothing
                mpgSections = Nothing
                Frame1 = Nothing
                Label33 = Nothing
                Label32 = Nothing
                Label24 = Nothing
                Label25 = Nothing
                frmThis = Nothing
                Application.Run("DestroyForm", ModNum)
            Catch ex As Exception
            End Try
        End If
    End Sub
#End Region

End Class
End Namespace
