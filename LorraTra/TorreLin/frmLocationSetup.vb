Option Strict Off
Option Explicit On
Namespace TorreLin
Partial Public Class frmLocationSetup
	Implements System.IDisposable
	''' <summary>
	''' Identifies this form to the workbook macros NewForm, ShowForm, FormButton, FormTextbox,
	''' FormCombo and DestroyForm.
	''' </summary>
	Const ModNum As Integer = 11

	Public Canceled As Boolean
    Public Section As String
	Public MemoryCount As Long
    Public Wavelength1, Wavelength2 As Integer
    Public MemoryStartIndex As Long
    Public MemOrgType As Integer
    Public FibreCount As Integer
    Public FibreStartIndex As Integer
    Public DownloadNow As Boolean
    Public DownloadDirection As Integer
    Public TerminalAName As String
    Public TerminalBName As String
    Public TestDirection As Integer

    Public MeterRefLocation As Integer
    Public ConnectedMeter As Integer

    Public UseLossReading As Boolean
    Public UseReference As Boolean
    Public UseORLReading As Boolean

    Private mpgSections As Microsoft.Vbe.Interop.Forms.MultiPage
	Private Frame1 As Microsoft.Vbe.Interop.Forms.Frame
	Private Label33 As Microsoft.Vbe.Interop.Forms.Label
	Private Label32 As Microsoft.Vbe.Interop.Forms.Label
	Private Label24 As Microsoft.Vbe.Interop.Forms.Label
	Private Label25 As Microsoft.Vbe.Interop.Forms.Label

    Private WithEvents frmThis As Microsoft.Vbe.Interop.Forms.UserForm

    Private WithEvents cmdOK As Microsoft.Vbe.Interop.Forms.CommandButton
    Private WithEvents cmdApply As Microsoft.Vbe.Interop.Forms.CommandButton
    Private WithEvents cmdCancel As Microsoft.Vbe.Interop.Forms.CommandButton

    Private WithEvents txtLocationAName As Microsoft.Vbe.Interop.Forms.TextBox
    Private WithEvents txtLocationBName As Microsoft.Vbe.Interop.Forms.TextBox
    Private WithEvents txtNoFibres As Microsoft.Vbe.Interop.Forms.TextBox

    Private WithEvents cboMeterLocation As Microsoft.Vbe.Interop.Forms.ComboBox
    Private Function ValidateRefLogic() As Boolean
        Dim Combination As Integer
        ' Both flags are reset first so values from an earlier call never survive a failed or
        ' unmatched check.
        ValidateRefLogic = False
        UseReference = False
        UseLossReading = False
        If cboMeterLocation.ListIndex >= 0 Then
            ' Tens digit is the meter, units digit is the reference location. For example meter 2
            ' with reference location 1 gives 21. Any value outside 10 to 22 matches no case and
            ' leaves both flags False.
            Combination = 10 * ConnectedMeter + MeterRefLocation
            If TestDirection = 1 Then
                ' In the A to B direction only meter B (20 to 22) yields a loss reading. Meter A
                ' yields only the reference, and only at 12.
                Select Case Combination
                    Case 10 'A to B look at meter A reading B-A with B ref
                        UseReference = False
                        UseLossReading = False
                    Case 11 ' A to B look at meter A reading A-A with B ref
                        UseReference = False
                        UseLossReading = False
                    Case 12 ' A to B look at meter A reading ref-A with B ref
                        UseReference = True
                        UseLossReading = False
                    Case 20 ' A to B look at meter B reading with B ref
                        UseReference = False
                        UseLossReading = True
                    Case 21 ' A to B look at meter B reading A-B? with B ref
                        UseReference = True
                        UseLossReading = True
                    Case 22 ' A to B look at meter B reading ref-b with B ref
                        UseReference = False
                        UseLossReading = True
                End Select
            ElseIf TestDirection = 2 Then
                ' In the B to A direction only meter A (10 to 12) yields a loss reading. Meter B
                ' yields only the reference, and only at 22.
                Select Case Combination
                    Case 10 ' B to A look at meter A reading A-B with A ref
                        UseReference = False
                        UseLossReading = True
                    Case 11 ' B to A look at meter A reading B-B with A ref
                        UseReference = True
                        UseLossReading = True
                    Case 12 ' B to A look at meter A reading ref-B with A ref
                        UseReference = False
                        UseLossReading = True
                    Case 20 ' B to A look at meter B reading with A ref
                        UseReference = False
                        UseLossReading = False
                    Case 21 ' B to A look at meter B reading B-A? with A ref
                        UseReference = False
                        UseLossReading = False
                    Case 22 ' B to A look at meter B reading ref-A with A ref
                        UseReference = True
                        UseLossReading = False
                End Select
            Else
                ' For any other direction the loss reading is always used, and the reference is
                ' used whenever a reference location is set.
                UseLossReading = True
                If MeterRefLocation <> 0 Then UseReference = True
            End If

            ' The meter counts as usable if either the loss reading or the reference is usable.
            If UseLossReading Or UseReference Then ValidateRefLogic = True
        End If
    End Function
    Private Sub cmdApply_Click() Handles cmdApply.Click
        TerminalAName = txtLocationAName.Value
        TerminalBName = txtLocationBName.Value
        ' Val reads leading digits only, so "12abc" gives 12 and empty or non-numeric text gives
        ' 0.
        FibreCount = Val(txtNoFibres.Value)
        ' With no selection ListIndex is -1, so ConnectedMeter becomes 0 and ValidateRefLogic
        ' returns False.
        ConnectedMeter = cboMeterLocation.ListIndex + 1
        ' The names, fibre count and meter are stored before this check and are kept even when it
        ' fails.
        If Not ValidateRefLogic() Then
            MsgBox("There is no useful data from this meter")
            Canceled = True
            Exit Sub
        End If
        Canceled = False
    End Sub
    Private Sub cmdCancel_Click() Handles cmdCancel.Click
        ' The form reference is dropped before the workbook destroys the form for ModNum.
        frmThis = Nothing
        General.Application.Run("DestroyForm", ModNum)
    End Sub
    Private Sub cmdOK_Click() Handles cmdOK.Click
        ' OK applies first and closes only if Canceled is False afterwards.
        cmdApply_Click()
        If Canceled Then Exit Sub
        frmThis = Nothing
        General.Application.Run("DestroyForm", ModNum)
    End Sub
	Private Sub txtNoFibres_Change() Handles txtNoFibres.Change
		FibreCount = Val(txtNoFibres.Value)
	End Sub
	Private Sub txtLocationAName_Change() Handles txtLocationAName.Change
		' Errors while updating the combo are ignored so typing in the box never raises.
		Try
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
		cboMeterLocation.ListIndex = Chosen
	End Sub
	
	Private Sub ConnectHandler()
		Dim i As Integer
		Dim Name As String
		Try
            ' Controls is zero-based, hence i - 1.
            For i = 1 To frmThis.Controls.Count
                Name = frmThis.Controls.Item(i - 1).Name
                Select Case Name
                    Case "cmdOK" : cmdOK = General.Application.Run("FormButton", ModNum, Name)
                    Case "cmdApply" : cmdApply = General.Application.Run("FormButton", ModNum, Name)
                    Case "cmdCancel" : cmdCancel = General.Application.Run("FormButton", ModNum, Name)
                    Case "txtLocationAName" : txtLocationAName = General.Application.Run("FormTextbox", ModNum, Name)
                    Case "txtLocationBName" : txtLocationBName = General.Application.Run("FormTextbox", ModNum, Name)
                    Case "txtNoFibres" : txtNoFibres = General.Application.Run("FormTextbox", ModNum, Name)
                    Case "cboMeterLocation" : cboMeterLocation = General.Application.Run("FormCombo", ModNum, Name)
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
		' Controls must be fetched before ShowForm so the event handlers are attached before the
		' user can act.
		ConnectHandler()
		General.Application.Run("ShowForm", ModNum)
	End Sub
    Public Sub New(ByVal app As Microsoft.Office.Interop.Excel.Application)
        MyBase.New()
        ' Every later Run call goes through this shared Application, so it must be set before
        ' NewForm.
        General.Application = app
        frmThis = General.Application.Run("NewForm", ModNum)
    End Sub
	
#Region "IDisposable Support"
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ' IDisposable
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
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
                General.Application.Run("DestroyForm", ModNum)
            Catch ex As Exception

            End Try
        End If
    End Sub
#End Region
End Class
End Namespace
