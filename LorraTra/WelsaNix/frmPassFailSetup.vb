' Runs a pass/fail setup dialog whose controls live in a form that Excel hosts, reached through
' macros called with Application.Run. New asks Excel to create the form. Show binds every control
' field by name and then displays the form. For each of two wavelengths an option chooses typical
' values, custom values kept in Settings, or a fixed simple limit. FillParameters loads the boxes
' for that choice, and LimitValRecalc shows the summed loss limit. Settings, Lambda1 and Lambda2
' are read but never set here, so they must be filled before the option handlers or OK run.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms
Imports Microsoft.Office.Interop
Namespace WelsaNix
Partial Public Class frmPassFailSetup
	Implements IDisposable
	
	' Settings
    Private Const ModNum As Integer = 13
	''' <summary>
	''' OK and Cancel both close the form through Dispose, so this flag is what tells the two exits
	''' apart: True after Cancel, False after OK.
	''' </summary>
	Public Canceled As Boolean

    ''' <summary>
    ''' FillParameters reads the stored per-wavelength values from this object, and OK writes the
    ''' chosen formula and values back into it.
    ''' </summary>
    Public Settings As LossTestingSettings
	Public StartPage As String
	Public LambdaSet As String
	Public TestWavelengths As Integer
	Public ConnectorCount As Integer
	Public SpliceCount As Integer
	Public DeviceCount As Integer
	''' <summary>
	''' Held in metres. LimitValRecalc divides it by 1000 so that the per-km attenuation can be
	''' applied.
	''' </summary>
	Public FibreLength As Double

	''' <summary>
	''' 0 means typical values, 1 means custom values from Settings, and 2 means simple limit. OK
	''' stores the number as text in PassFailFormula.
	''' </summary>
	Public ChosenFormula1 As Integer
	Public ChosenFormula2 As Integer
	''' <summary>
	''' Filled only by OK, and only when the simple-limit option is selected. The r variants are
	''' read from the same box that holds the return loss.
	''' </summary>
	Public SimpleLimit1 As Double
	Public SimpleLimit2 As Double
    Public SimpleLimit1r As Double
    Public SimpleLimit2r As Double


    ''' <summary>
    ''' Wavelengths in nm. FillParameters treats 850 and 1300 as multimode and every other value as
    ''' single-mode.
    ''' </summary>
    Public Lambda1 As Integer
	Public Lambda2 As Integer
	''' <summary>
	''' Working values for each wavelength: attenuation per km, splice loss, connector loss, coupler
	''' ratio (used as device loss), uncertainty and return loss. The Change handlers keep them in
	''' step with their boxes.
	''' </summary>
	Public FA1 As Double
    Public FA2 As Double
	Public SL1 As Double
	Public SL2 As Double
	Public CL1 As Double
	Public CL2 As Double
	Public CR1 As Double
	Public CR2 As Double
	Public UA1 As Double
	Public UA2 As Double
	''' <summary>
	''' Set by FillParameters to the mode derived from the wavelength.
	''' </summary>
	Dim FibreMode1 As String
	Dim FibreMode2 As String
    Public OL1 As Double
    Public OL2 As Double

	Dim RefRead As Boolean
	
	''' <summary>
	''' The first time mpgOptions.Value becomes 1, RefRead is set. Because it then stays True, later
	''' visits to that page do nothing here.
	''' </summary>
	Private Sub mpgOptions_Change() Handles mpgOptions.Change
		
		If mpgOptions.Value = 1 And RefRead = False Then
			
			
			RefRead = True
			
		End If
	End Sub
	
	
	''' <summary>
	''' Each option handler records the formula, loads that formula's values into the boxes, then
	''' recomputes the limit. The simple-limit handlers skip the recompute, since that mode shows a
	''' stored limit rather than a computed one.
	''' </summary>
	Private Sub optStandard1_Click() Handles optStandard1.Click
		'Recover the parameters from the spectral attenuation for the selected lambda
		
		ChosenFormula1 = 0
		FillParameters(1, ChosenFormula1)
		' The direct recompute updates the label even if no box handler ran during the fill.
		LimitValRecalc(1)
		
	End Sub
	
	Private Sub optCustom1_Click() Handles optCustom1.Click
		
		ChosenFormula1 = 1
		FillParameters(1, ChosenFormula1)
		LimitValRecalc(1)
		
	End Sub
	
	Private Sub optSimpleLimit1_Click() Handles optSimpleLimit1.Click
		
		ChosenFormula1 = 2
		FillParameters(1, ChosenFormula1)
		
	End Sub
	
	''' <summary>
	''' Same three-way choice for the second wavelength, kept in ChosenFormula2.
	''' </summary>
	Private Sub optStandard2_Click() Handles optStandard2.Click
		'Recover the parameters from the spectral attenuation for the selected lambda
		
		ChosenFormula2 = 0
		FillParameters(2, ChosenFormula2)
		LimitValRecalc(2)
		
	End Sub
	
	Private Sub optCustom2_Click() Handles optCustom2.Click
		
		ChosenFormula2 = 1
		FillParameters(2, ChosenFormula2)
		LimitValRecalc(2)
		
	End Sub
	
	Private Sub optSimpleLimit2_Click() Handles optSimpleLimit2.Click
		
		ChosenFormula2 = 2
		FillParameters(2, ChosenFormula2)
		
	End Sub
	
    ''' <summary>
    ''' Settings is left untouched; only Canceled changes before the form is destroyed.
    ''' </summary>
    Private Sub cmdCancel_Click() Handles cmdCancel.Click
        Canceled = True
        Me.Dispose()
    End Sub

	''' <summary>
	''' Reads the shared length and counts first. Then, for each wavelength, it stores the formula
	''' and either the simple limits or the loss values (through CopyParameters). The form closes
	''' only if every step succeeds.
	''' </summary>
	Private Sub cmdOK_Click() Handles cmdOK.Click
        Canceled = False
        With Me
            ' Any exception is shown. The dialog then stays open, Canceled stays False, and
            ' any settings written before the failure remain.
            Try
                'Length of the fibre - use metres
                FibreLength = DVal(txtLength.Value)
                ' Val reads the leading number of the text, so "3 joints" gives 3 and text with no
                ' number gives 0. The implicit conversion to Integer rounds to even, so "2.5"
                ' becomes 2.
                ConnectorCount = Val(txtConnectors.Value)
                SpliceCount = Val(txtSplices.Value)
                DeviceCount = Val(txtDevices.Value)
                Settings.Wavelength1.PassFailFormula = CStr(ChosenFormula1)
                If optSimpleLimit1.Value = True Then
                    SimpleLimit1 = DVal(txtLimitValue1.Value)
                    ' In simple-limit mode the return-loss box also serves as the return-loss
                    ' limit; FillParameters fills it from SimpleLimitR in that mode.
                    SimpleLimit1r = DVal(txtORLLoss1.Value)
                    Settings.Wavelength1.SimpleLimit = CStr(SimpleLimit1)
                    Settings.Wavelength1.SimpleLimitR = CStr(SimpleLimit1r)
                Else
                    ' In custom mode the loss values are written to Settings. In standard mode
                    ' only the fields are refreshed, and Settings keeps just the formula number.
                    CopyParameters(1)
                End If
                Settings.Wavelength2.PassFailFormula = CStr(ChosenFormula2)
                If optSimpleLimit2.Value = True Then
                    SimpleLimit2 = DVal(txtLimitValue2.Value)
                    SimpleLimit2r = DVal(txtORLLoss2.Value)
                    Settings.Wavelength2.SimpleLimit = CStr(SimpleLimit2)
                    Settings.Wavelength2.SimpleLimitR = CStr(SimpleLimit2r)
                Else
                    CopyParameters(2)
                End If
                ' Reached only when nothing above raised an exception; disposing destroys the
                ' Excel form.
                Me.Dispose()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

        End With
	End Sub
	
    ''' <summary>
    ''' Reads the six loss boxes of one wavelength into the fields, with 1 meaning the first
    ''' wavelength and any other value the second. Only for the custom formula are the values also
    ''' written to Settings as text. An exception stops the copy part-way without a message, so OK
    ''' still goes on to close the form.
    ''' </summary>
    Private Sub CopyParameters(ByVal intPos As Integer)

        Try
            If intPos = 1 Then
                FA1 = DVal(txtFibreAttenuation1.Value)
                SL1 = DVal(txtSpliceLoss1.Value)
                CL1 = DVal(txtConnectorLoss1.Value)
                CR1 = DVal(txtCouplerRatio1.Value)
                UA1 = DVal(txtUncertainty1.Value)
                OL1 = DVal(txtORLLoss1.Value)
                If ChosenFormula1 = 1 Then
                    Settings.Wavelength1.FA = CStr(FA1)
                    Settings.Wavelength1.SL = CStr(SL1)
                    Settings.Wavelength1.CL = CStr(CL1)
                    Settings.Wavelength1.CR = CStr(CR1)
                    Settings.Wavelength1.UA = CStr(UA1)
                    Settings.Wavelength1.OL = CStr(OL1)
                End If
            Else
                FA2 = DVal(txtFibreAttenuation2.Value)
                SL2 = DVal(txtSpliceLoss2.Value)
                CL2 = DVal(txtConnectorLoss2.Value)
                CR2 = DVal(txtCouplerRatio2.Value)
                UA2 = DVal(txtUncertainty2.Value)
                OL2 = DVal(txtORLLoss2.Value)
                If ChosenFormula2 = 1 Then
                    Settings.Wavelength2.FA = CStr(FA2)
                    Settings.Wavelength2.SL = CStr(SL2)
                    Settings.Wavelength2.CL = CStr(CL2)
                    Settings.Wavelength2.CR = CStr(CR2)
                    Settings.Wavelength2.UA = CStr(UA2)
                    Settings.Wavelength2.OL = CStr(OL2)
                End If
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Returns typical values for a fibre mode and wavelength through the ByRef arguments.
    ''' Multimode covers only 850 and 1300 nm, while single-mode covers any wavelength; in every
    ''' other case the arguments keep the values passed in. FillParameters passes the module fields
    ''' themselves, so they are filled directly.
    ''' </summary>
    Public Sub GetStandardValues(ByVal FibreMode As String, ByVal Lambda As Integer, ByRef FA As Double, ByRef SL As Double, ByRef CR As Double, ByRef CL As Double, ByRef UA As Double, ByRef OL As Double)

        Dim A As Double, B As Double, C As Double, D As Double, E As Double, F As Double, G As Double, H As Double, I As Double
        Dim Metric As Boolean
        ' Excel's xlMetric setting decides whether attenuation keeps its metric figure or is
        ' multiplied by 1.6 (for example 3 × 1.6 = 4.8 at 850 nm, and 0.7 × 1.6 = 1.12 at 1300
        ' nm).
        Metric = General.Application.International(Excel.XlApplicationInternational.xlMetric)
        Select Case FibreMode
            Case "MM"
                If Lambda = 850 Then
                    'All modes
                    'Datacom
                    FA = IIf(Metric, 3, 4.8)
                    SL = 0.1
                    CR = 4
                    CL = 0.4
                    UA = 0.6
                    OL = -25
                End If
                If Lambda = 1300 Then
                    'All modes
                    'Datacom
                    FA = IIf(Metric, 0.7, 1.12)
                    SL = 0.1
                    CR = 4
                    CL = 0.4
                    UA = 0.6
                    OL = -25
                End If
            Case "SM"
                'Telecom values
                A = 0.003687
                B = -0.00444
                C = -1200.002152
                D = -0.70468
                E = 20.21895077
                F = -0.02766
                G = 0.0000132553
                H = -0.0000000039095
                I = 0.00000000000096188
                ' At or below 1383 nm a sum of two exponentials is used. At 1310, Lambda + C is
                ' about 110, so the result is 0.5·e^0.4056 + 0.5·e^-0.4884 − 0.7047 ≈ 0.352, which
                ' gives 0.35 metric or 0.56 otherwise.
                If Lambda <= 1383 Then
                    FA = 0.5 * Math.Exp(A * (Lambda + C)) + 0.5 * Math.Exp(B * (Lambda + C)) + D
                Else
                    ' Above 1383 nm a quartic in Lambda is used. At 1550 the terms sum to about
                    ' 0.185, which gives 0.19 metric or 0.30 otherwise.
                    FA = E + F * Lambda + G * Lambda ^ 2 + H * Lambda ^ 3 + I * Lambda ^ 4
                End If
                FA = IIf(Metric, FA, 1.6 * FA)
                ' Rounding comes after the unit scaling, so the 1.6 factor acts on the unrounded
                ' value.
                FA = Math.Round(FA, 2)
                SL = 0.1
                CR = 4
                CL = 0.3
                UA = 0.5
                OL = -25
        End Select
    End Sub

	''' <summary>
	''' Each per-wavelength box handler updates its field and recomputes only that wavelength's
	''' label.
	''' </summary>
	Private Sub txtConnectorLoss1_Change() Handles txtConnectorLoss1.Change
		
		CL1 = DVal(txtConnectorLoss1.Value)
		LimitValRecalc(1)
		
	End Sub
	
	Private Sub txtConnectorLoss2_Change() Handles txtConnectorLoss2.Change
		
		CL2 = DVal(txtConnectorLoss2.Value)
		LimitValRecalc(2)
		
	End Sub
	
	''' <summary>
	''' The shared length and counts affect both wavelengths, so these handlers go through
	''' RecalcPassFail, which also refills both sets of boxes.
	''' </summary>
	Private Sub txtConnectors_Change() Handles txtConnectors.Change
		
		ConnectorCount = Val(txtConnectors.Value)
		RecalcPassFail()
		
	End Sub
	
	Private Sub txtCouplerRatio1_Change() Handles txtCouplerRatio1.Change
		
		CR1 = DVal(txtCouplerRatio1.Value)
		LimitValRecalc(1)
		
	End Sub
	
	Private Sub txtCouplerRatio2_Change() Handles txtCouplerRatio2.Change
		
		CR2 = DVal(txtCouplerRatio2.Value)
		LimitValRecalc(2)
	End Sub
	
	Private Sub txtDevices_Change() Handles txtDevices.Change
		
		DeviceCount = Val(txtDevices.Value)
		RecalcPassFail()
		
	End Sub
	
	Private Sub txtFibreAttenuation1_Change() Handles txtFibreAttenuation1.Change
		
		FA1 = DVal(txtFibreAttenuation1.Value)
		LimitValRecalc(1)
	End Sub
	
	Private Sub txtFibreAttenuation2_Change() Handles txtFibreAttenuation2.Change
		
		FA2 = DVal(txtFibreAttenuation2.Value)
		LimitValRecalc(2)
	End Sub
	
	Private Sub txtLength_Change() Handles txtLength.Change
		
		FibreLength = DVal(txtLength.Value)
		RecalcPassFail()
		
	End Sub
	
	Private Sub txtORLLoss1_Change() Handles txtORLLoss1.Change
		
		' Return loss is not part of the limit sum, so no recompute follows.
		OL1 = DVal(txtORLLoss1.Value)
		
	End Sub
	
	Private Sub txtORLLoss2_Change() Handles txtORLLoss2.Change
		
		OL2 = DVal(txtORLLoss2.Value)
		
	End Sub
	
	Private Sub txtSpliceLoss1_Change() Handles txtSpliceLoss1.Change
		
		SL1 = DVal(txtSpliceLoss1.Value)
		LimitValRecalc(1)
		
	End Sub
	
	Private Sub txtSpliceLoss2_Change() Handles txtSpliceLoss2.Change
		
		SL2 = DVal(txtSpliceLoss2.Value)
		LimitValRecalc(2)
		
	End Sub
	
	Private Sub txtSplices_Change() Handles txtSplices.Change
		
		SpliceCount = Val(txtSplices.Value)
		RecalcPassFail()
		
	End Sub
	
	Private Sub txtUncertainty1_Change() Handles txtUncertainty1.Change
		
		UA1 = DVal(txtUncertainty1.Value)
		LimitValRecalc(1)
		
	End Sub
	
	Private Sub txtUncertainty2_Change() Handles txtUncertainty2.Change
		
		UA2 = DVal(txtUncertainty2.Value)
		LimitValRecalc(2)
		
	End Sub
	
    ''' <summary>
    ''' Fills the boxes of wavelength intPos (1 or 2) for the chosen formula: 0 the typical values
    ''' for that wavelength's fibre mode (850 and 1300 nm are multimode), 1 the custom values stored
    ''' in Settings, 2 the stored simple limits. Each box that changes raises its Change handler,
    ''' which stores the value again and recalculates the limit.
    ''' </summary>
    Private Sub FillParameters(ByVal intPos As Integer, ByVal formula As Integer)
        ' intPos 1 selects the first wavelength; any other value is treated as the second.
        Dim Lambda As Integer = If(intPos = 1, Lambda1, Lambda2)
        ' For example, 1310 or 1550 gives SM, and 850 gives MM.
        Dim FibreMode As String = If(Lambda = 850 Or Lambda = 1300, "MM", "SM")
        Dim Stored As LossTestingSettings.WavelengthSettings = If(intPos = 1, Settings.Wavelength1, Settings.Wavelength2)
        If intPos = 1 Then
            FibreMode1 = FibreMode
            Select Case formula
                Case 0
                    GetStandardValues(FibreMode, Lambda, FA1, SL1, CR1, CL1, UA1, OL1)
                Case 1
                    FA1 = DVal(Stored.FA) : SL1 = DVal(Stored.SL) : CL1 = DVal(Stored.CL)
                    CR1 = DVal(Stored.CR) : UA1 = DVal(Stored.UA) : OL1 = DVal(Stored.OL)
                Case Else
                    ' Simple-limit mode fills only the two limit boxes and returns before the loss
                    ' boxes are written, so those boxes and their fields keep what they held.
                    txtLimitValue1.Value = Stored.SimpleLimit
                    txtORLLoss1.Value = Stored.SimpleLimitR
                    Exit Sub
            End Select
            ' All six fields are set before any box is written, so each Change-driven recompute
            ' already sees the complete new set.
            txtFibreAttenuation1.Value = FA1 : txtSpliceLoss1.Value = SL1 : txtConnectorLoss1.Value = CL1
            txtCouplerRatio1.Value = CR1 : txtUncertainty1.Value = UA1 : txtORLLoss1.Value = OL1
        Else
            FibreMode2 = FibreMode
            Select Case formula
                Case 0
                    GetStandardValues(FibreMode, Lambda, FA2, SL2, CR2, CL2, UA2, OL2)
                Case 1
                    FA2 = DVal(Stored.FA) : SL2 = DVal(Stored.SL) : CL2 = DVal(Stored.CL)
                    CR2 = DVal(Stored.CR) : UA2 = DVal(Stored.UA) : OL2 = DVal(Stored.OL)
                Case Else
                    txtLimitValue2.Value = Stored.SimpleLimit
                    txtORLLoss2.Value = Stored.SimpleLimitR
                    Exit Sub
            End Select
            txtFibreAttenuation2.Value = FA2 : txtSpliceLoss2.Value = SL2 : txtConnectorLoss2.Value = CL2
            txtCouplerRatio2.Value = CR2 : txtUncertainty2.Value = UA2 : txtORLLoss2.Value = OL2
        End If
    End Sub

    ''' <summary>
    ''' The loss limit of wavelength intPos, shown in its pass/fail label: the length in metres
    ''' / 1000 times the attenuation per km, plus each count times its loss (devices take the
    ''' coupler-ratio box), plus the uncertainty. Return loss takes no part.
    ''' </summary>
    Private Sub LimitValRecalc(ByVal intPos As Integer)
        If intPos = 1 Then
            ' For example, 2000 m at 3 per km, with 2 splices of 0.1, 2 connectors of 0.4, no
            ' devices and 0.6 uncertainty, gives 6 + 0.2 + 0.8 + 0 + 0.6 = 7.60.
            lblPassFail1.Caption = Format(FibreLength / 1000 * FA1 + SpliceCount * SL1 + ConnectorCount * CL1 + DeviceCount * CR1 + UA1, "0.00")
        Else
            lblPassFail2.Caption = Format(FibreLength / 1000 * FA2 + SpliceCount * SL2 + ConnectorCount * CL2 + DeviceCount * CR2 + UA2, "0.00")
        End If
    End Sub

	''' <summary>
	''' Refills both wavelengths from their formula's source, which replaces the loss boxes with
	''' typical or stored values. It then recomputes the labels for the two computed modes, while
	''' simple-limit mode keeps its stored limit.
	''' </summary>
	Private Sub RecalcPassFail()
		
		FillParameters(1, ChosenFormula1)
		If ChosenFormula1 < 2 Then LimitValRecalc(1)
		FillParameters(2, ChosenFormula2)
		If ChosenFormula2 < 2 Then LimitValRecalc(2)
	End Sub
	
    ''' <summary>
    ''' Binds the control fields by name. Buttons, option buttons and text boxes come back from
    ''' Excel wrapper macros, called with ModNum and the control name. The page control, frames and
    ''' labels are taken straight from the Controls collection. An exception ends the binding
    ''' without a message and leaves the later controls unbound.
    ''' </summary>
    Private Sub ConnectHandler()
        Dim CurControl As String
        Dim intPos As Integer

        Try
            ' The loop counts from 1 but the collection is indexed from 0, hence intPos - 1.
            For intPos = 1 To Me.frmThis.Controls.Count
                CurControl = Me.frmThis.Controls.Item(intPos - 1).Name
                Select Case CurControl
                    Case "cmdOK" : Me.cmdOK = General.Application.Run("FormButton", ModNum, CurControl)
                    Case "cmdCancel" : Me.cmdCancel = General.Application.Run("FormButton", ModNum, CurControl)
                    Case "cmdSpectralAttenuation" : Me.cmdSpectralAttenuation = General.Application.Run("FormButton", ModNum, CurControl)
                    Case "optStandard1" : Me.optStandard1 = General.Application.Run("FormOptionButton", ModNum, CurControl)
                    Case "optCustom1" : Me.optCustom1 = General.Application.Run("FormOptionButton", ModNum, CurControl)
                    Case "optSimpleLimit1" : Me.optSimpleLimit1 = General.Application.Run("FormOptionButton", ModNum, CurControl)
                    Case "optStandard2" : Me.optStandard2 = General.Application.Run("FormOptionButton", ModNum, CurControl)
                    Case "optSimpleLimit2" : Me.optSimpleLimit2 = General.Application.Run("FormOptionButton", ModNum, CurControl)
                    Case "optCustom2" : Me.optCustom2 = General.Application.Run("FormOptionButton", ModNum, CurControl)
                    Case "txtLimitValue2" : Me.txtLimitValue2 = General.Application.Run("FormTextbox", ModNum, CurControl)
                    Case "txtDevices" : Me.txtDevices = General.Application.Run("FormTextbox", ModNum, CurControl)
                    Case "txtConnectors" : Me.txtConnectors = General.Application.Run("FormTextbox", ModNum, CurControl)
                    Case "txtSplices" : Me.txtSplices = General.Application.Run("FormTextbox", ModNum, CurControl)
                    Case "txtLength" : Me.txtLength = General.Application.Run("FormTextbox", ModNum, CurControl)
                    Case "txtFibreAttenuation1" : Me.txtFibreAttenuation1 = General.Application.Run("FormTextbox", ModNum, CurControl)
                    Case "txtSpliceLoss1" : Me.txtSpliceLoss1 = General.Application.Run("FormTextbox", ModNum, CurControl)
                    Case "txtConnectorLoss1" : Me.txtConnectorLoss1 = General.Application.Run("FormTextbox", ModNum, CurControl)
                    Case "txtCouplerRatio1" : Me.txtCouplerRatio1 = General.Application.Run("FormTextbox", ModNum, CurControl)
                    Case "txtUncertainty1" : Me.txtUncertainty1 = General.Application.Run("FormTextbox", ModNum, CurControl)
                    Case "txtFibreAttenuation2" : Me.txtFibreAttenuation2 = General.Application.Run("FormTextbox", ModNum, CurControl)
                    Case "txtSpliceLoss2" : Me.txtSpliceLoss2 = General.Application.Run("FormTextbox", ModNum, CurControl)
                    Case "txtConnectorLoss2" : Me.txtConnectorLoss2 = General.Application.Run("FormTextbox", ModNum, CurControl)
                    Case "txtCouplerRatio2" : Me.txtCouplerRatio2 = General.Application.Run("FormTextbox", ModNum, CurControl)
                    Case "txtUncertainty2" : Me.txtUncertainty2 = General.Application.Run("FormTextbox", ModNum, CurControl)
                    Case "txtLimitValue1" : Me.txtLimitValue1 = General.Application.Run("FormTextbox", ModNum, CurControl)
                    Case "txtORLLoss2" : Me.txtORLLoss2 = General.Application.Run("FormTextbox", ModNum, CurControl)
                    Case "txtORLLoss1" : Me.txtORLLoss1 = General.Application.Run("FormTextbox", ModNum, CurControl)
                    ' Controls that raise no handled events here are kept as returned by the
                    ' collection, without a wrapper.
                    Case "mpgOptions" : Me.mpgOptions = Me.frmThis.Controls.Item(intPos - 1)
                    Case "Frame6" : Me.Frame6 = Me.frmThis.Controls.Item(intPos - 1)
                    Case "Frame5" : Me.Frame5 = Me.frmThis.Controls.Item(intPos - 1)
                    Case "Frame7" : Me.Frame7 = Me.frmThis.Controls.Item(intPos - 1)
                    Case "Frame8" : Me.Frame8 = Me.frmThis.Controls.Item(intPos - 1)
                    Case "Frame9" : Me.Frame9 = Me.frmThis.Controls.Item(intPos - 1)
                    Case "lblPassFailUnit2" : Me.lblPassFailUnit2 = Me.frmThis.Controls.Item(intPos - 1)
                    Case "Label28" : Me.Label28 = Me.frmThis.Controls.Item(intPos - 1)
                    Case "Label29" : Me.Label29 = Me.frmThis.Controls.Item(intPos - 1)
                    Case "Label30" : Me.Label30 = Me.frmThis.Controls.Item(intPos - 1)
                    Case "Label31" : Me.Label31 = Me.frmThis.Controls.Item(intPos - 1)
                    Case "lblAttenuation1" : Me.lblAttenuation1 = Me.frmThis.Controls.Item(intPos - 1)
                    Case "lblDeviceLossUnit1" : Me.lblDeviceLossUnit1 = Me.frmThis.Controls.Item(intPos - 1)
                    Case "lblSpliceLoss1" : Me.lblSpliceLoss1 = Me.frmThis.Controls.Item(intPos - 1)
                    Case "lblConnectorLoss1" : Me.lblConnectorLoss1 = Me.frmThis.Controls.Item(intPos - 1)
                    Case "lblDeviceLoss1" : Me.lblDeviceLoss1 = Me.frmThis.Controls.Item(intPos - 1)
                    Case "lblUncertainty1" : Me.lblUncertainty1 = Me.frmThis.Controls.Item(intPos - 1)
                    Case "lblAttenuationUnit1" : Me.lblAttenuationUnit1 = Me.frmThis.Controls.Item(intPos - 1)
                    Case "lblSpliceLossUnit1" : Me.lblSpliceLossUnit1 = Me.frmThis.Controls.Item(intPos - 1)
                    Case "lblConnectorLossUnit1" : Me.lblConnectorLossUnit1 = Me.frmThis.Controls.Item(intPos - 1)
                    Case "lblUncertaintyUnit1" : Me.lblUncertaintyUnit1 = Me.frmThis.Controls.Item(intPos - 1)
                    Case "lblPassFailUnit1" : Me.lblPassFailUnit1 = Me.frmThis.Controls.Item(intPos - 1)
                    Case "lblAttenuation2" : Me.lblAttenuation2 = Me.frmThis.Controls.Item(intPos - 1)
                    Case "lblDeviceLossUnit2" : Me.lblDeviceLossUnit2 = Me.frmThis.Controls.Item(intPos - 1)
                    Case "lblSpliceLoss2" : Me.lblSpliceLoss2 = Me.frmThis.Controls.Item(intPos - 1)
                    Case "lblConnectorLoss2" : Me.lblConnectorLoss2 = Me.frmThis.Controls.Item(intPos - 1)
                    Case "lblDeviceLoss2" : Me.lblDeviceLoss2 = Me.frmThis.Controls.Item(intPos - 1)
                    Case "lblUncertainty2" : Me.lblUncertainty2 = Me.frmThis.Controls.Item(intPos - 1)
                    Case "lblAttenuationUnit2" : Me.lblAttenuationUnit2 = Me.frmThis.Controls.Item(intPos - 1)
                    Case "lblSpliceLossUnit2" : Me.lblSpliceLossUnit2 = Me.frmThis.Controls.Item(intPos - 1)
                    Case "lblConnectorLossUnit2" : Me.lblConnectorLossUnit2 = Me.frmThis.Controls.Item(intPos - 1)
                    Case "lblUncertaintyUnit2" : Me.lblUncertaintyUnit2 = Me.frmThis.Controls.Item(intPos - 1)
                    Case "lblPassFail2" : Me.lblPassFail2 = Me.frmThis.Controls.Item(intPos - 1)
                    Case "lblPassFail1" : Me.lblPassFail1 = Me.frmThis.Controls.Item(intPos - 1)
                    Case "lblTypicalValues1" : Me.lblTypicalValues1 = Me.frmThis.Controls.Item(intPos - 1)
                    Case "lblTypicalValues2" : Me.lblTypicalValues2 = Me.frmThis.Controls.Item(intPos - 1)
                    Case "lblOrlLoss2" : Me.lblOrlLoss2 = Me.frmThis.Controls.Item(intPos - 1)
                    Case "lblORLLimit2" : Me.lblORLLimit2 = Me.frmThis.Controls.Item(intPos - 1)
                    Case "lblORLLoss1" : Me.lblORLLoss1 = Me.frmThis.Controls.Item(intPos - 1)
                    Case "lblORLLimit1" : Me.lblORLLimit1 = Me.frmThis.Controls.Item(intPos - 1)
                End Select
            Next intPos
        Catch ex As Exception

        End Try

    End Sub
	''' <summary>
	''' Binding must come before ShowForm so that the Handles clauses are attached to live controls
	''' before the user can act.
	''' </summary>
	Public Sub Show()
		ConnectHandler()
        General.Application.Run("ShowForm", ModNum)
	End Sub

    ''' <summary>
    ''' Sets General.Application, which every later Run call here uses, then asks Excel to create
    ''' form ModNum and keeps the result in frmThis.
    ''' </summary>
    Public Sub New(ByVal app As Excel.Application)
        General.Application = app
        Me.frmThis = General.Application.Run("NewForm", ModNum)
    End Sub

    ''' <summary>
    ''' Called by both OK and Cancel to close the dialog.
    ''' </summary>
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Drops every control reference, then has Excel destroy the form. Any exception is caught
    ''' here, so a failure while closing does not reach OK or Cancel.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            Try
                Me.cmdOK = Nothing
                Me.cmdCancel = Nothing
                Me.cmdSpectralAttenuation = Nothing
                Me.optStandard1 = Nothing
                Me.optCustom1 = Nothing
                Me.optSimpleLimit1 = Nothing
                Me.optStandard2 = Nothing
                Me.optSimpleLimit2 = Nothing
                Me.optCustom2 = Nothing
                Me.txtLimitValue2 = Nothing
                Me.txtDevices = Nothing
                Me.txtConnectors = Nothing
                Me.txtSplices = Nothing
                Me.txtLength = Nothing
                Me.txtFibreAttenuation1 = Nothing
                Me.txtSpliceLoss1 = Nothing
                Me.txtConnectorLoss1 = Nothing
                Me.txtCouplerRatio1 = Nothing
                Me.txtUncertainty1 = Nothing
                Me.txtFibreAttenuation2 = Nothing
                Me.txtSpliceLoss2 = Nothing
                Me.txtConnectorLoss2 = Nothing
                Me.txtCouplerRatio2 = Nothing
                Me.txtUncertainty2 = Nothing
                Me.txtLimitValue1 = Nothing
                Me.txtORLLoss2 = Nothing
                Me.txtORLLoss1 = Nothing
                Me.mpgOptions = Nothing
                Me.Frame6 = Nothing
                Me.Frame5 = Nothing
                Me.Frame7 = Nothing
                Me.Frame8 = Nothing
                Me.Frame9 = Nothing
                Me.lblPassFailUnit2 = Nothing
                Me.Label28 = Nothing
                Me.Label29 = Nothing
                Me.Label30 = Nothing
                Me.Label31 = Nothing
                Me.lblAttenuation1 = Nothing
                Me.lblDeviceLossUnit1 = Nothing
                Me.lblSpliceLoss1 = Nothing
                Me.lblConnectorLoss1 = Nothing
                Me.lblDeviceLoss1 = Nothing
                Me.lblUncertainty1 = Nothing
                Me.lblAttenuationUnit1 = Nothing
                Me.lblSpliceLossUnit1 = Nothing
                Me.lblConnectorLossUnit1 = Nothing
                Me.lblUncertaintyUnit1 = Nothing
                Me.lblPassFailUnit1 = Nothing
                Me.lblAttenuation2 = Nothing
                Me.lblDeviceLossUnit2 = Nothing
                Me.lblSpliceLoss2 = Nothing
                Me.lblConnectorLoss2 = Nothing
                Me.lblDeviceLoss2 = Nothing
                Me.lblUncertainty2 = Nothing
                Me.lblAttenuationUnit2 = Nothing
                Me.lblSpliceLossUnit2 = Nothing
                Me.lblConnectorLossUnit2 = Nothing
                Me.lblUncertaintyUnit2 = Nothing
                Me.lblPassFail2 = Nothing
                Me.lblPassFail1 = Nothing
                Me.lblTypicalValues1 = Nothing
                Me.lblTypicalValues2 = Nothing
                Me.lblOrlLoss2 = Nothing
                Me.lblORLLimit2 = Nothing
                Me.lblORLLoss1 = Nothing
                Me.lblORLLimit1 = Nothing

                Me.frmThis = Nothing
                ' Runs after the references are cleared, so no field still points at a removed
                ' control.
                General.Application.Run("DestroyForm", ModNum)
            Catch ex As Exception

            End Try
        End If
    End Sub

End Class
End Namespace
