' Drives a pass/fail setup form hosted in Excel for a fibre loss test at two wavelengths. The
' constructor has a workbook macro create the form. Show binds the form's controls to this class's
' WithEvents fields by name and then has a macro display it. For each wavelength the user picks
' formula 0 (typical values from GetStandardValues), 1 (custom values held in Settings) or 2 (a
' simple fixed limit). Change handlers copy each box into its public field and recompute a
' displayed loss limit from the shared length and counts. On OK the choices and the custom or
' simple values are written back to Settings as strings, and Dispose tears the form down.
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop.Excel
Imports Label = Microsoft.Vbe.Interop.Forms.Label

Namespace LorraTra
Partial Public Class frmPassFailSetup
	Implements IDisposable
    ''' <summary>
    ''' Identifies this form to every workbook macro reached through Application.Run: NewForm,
    ''' ShowForm, DestroyForm and the control lookups in ConnectHandler.
    ''' </summary>
    Const ModNum As Integer = 13
	''' <summary>
	''' Set True by Cancel, and False at the start of OK. It keeps its default False if neither
	''' button ran.
	''' </summary>
	Public Canceled As Boolean
	''' <summary>
	''' Must be assigned before Show. FillParameters reads the stored custom values and simple
	''' limits from it, whatever the formula, and OK writes the formula and values back into it as
	''' strings.
	''' </summary>
	Public Settings As LossTestingSettings
	Public StartPage As String
	Public LambdaSet As String
	Public TestWavelengths As Integer
	Public ConnectorCount As Integer
	Public SpliceCount As Integer
	Public DeviceCount As Integer
	Public FibreLength As Double
    ''' <summary>
    ''' Formula per wavelength: 0 takes typical values from GetStandardValues, 1 the custom values
    ''' in the boxes, 2 a limit typed directly. OK saves it as its string form, e.g. "2".
    ''' </summary>
    Public ChosenFormula1 As Integer
    Public ChosenFormula2 As Integer
	''' <summary>
	''' Simple limits as parsed on OK. The r pair comes from the return-loss box, which holds the
	''' simple return-loss limit when the simple option is chosen.
	''' </summary>
	Public SimpleLimit1 As Double
    Public SimpleLimit2 As Double
	Public SimpleLimit1r As Double
	Public SimpleLimit2r As Double
	''' <summary>
	''' Test wavelengths in nm. FillParameters treats 850 and 1300 as multimode and every other
	''' value as single mode, which uses the single-mode attenuation curve.
	''' </summary>
	Public Lambda1 As Integer
	Public Lambda2 As Integer
	''' <summary>
	''' Per-wavelength parameters mirrored from their boxes by the Change handlers: attenuation per
	''' km, splice, connector and coupler-ratio losses, uncertainty and return loss.
	''' GetStandardValues also writes into them ByRef.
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
	Public OL1 As Double
	Public OL2 As Double
	''' <summary>
	''' Mode string, "MM" or "SM", last derived by FillParameters for each wavelength.
	''' </summary>
	Private FibreMode1 As String
	Private FibreMode2 As String
	''' <summary>
	''' Latched True the first time the second page of mpgOptions is selected; nothing in this class
	''' resets it.
	''' </summary>
	Private RefRead As Boolean
    ''' <summary>
    ''' Of the frames and labels, this class writes only lblPassFail1 and lblPassFail2.
    ''' ConnectHandler binds the rest and Dispose releases them.
    ''' </summary>
    Private Frame6 As Microsoft.Vbe.Interop.Forms.Frame
    Private Frame5 As Microsoft.Vbe.Interop.Forms.Frame
    Private Frame7 As Microsoft.Vbe.Interop.Forms.Frame
    Private Frame8 As Microsoft.Vbe.Interop.Forms.Frame
    Private Frame9 As Microsoft.Vbe.Interop.Forms.Frame
    Private lblPassFailUnit2 As Microsoft.Vbe.Interop.Forms.Label
    Private Label28 As Microsoft.Vbe.Interop.Forms.Label
    Private Label29 As Microsoft.Vbe.Interop.Forms.Label
    Private Label30 As Microsoft.Vbe.Interop.Forms.Label
    Private Label31 As Microsoft.Vbe.Interop.Forms.Label
    Private lblAttenuation1 As Microsoft.Vbe.Interop.Forms.Label
    Private lblDeviceLossUnit1 As Microsoft.Vbe.Interop.Forms.Label
    Private lblSpliceLoss1 As Microsoft.Vbe.Interop.Forms.Label
    Private lblConnectorLoss1 As Microsoft.Vbe.Interop.Forms.Label
    Private lblDeviceLoss1 As Microsoft.Vbe.Interop.Forms.Label
    Private lblUncertainty1 As Microsoft.Vbe.Interop.Forms.Label
    Private lblAttenuationUnit1 As Microsoft.Vbe.Interop.Forms.Label
    Private lblSpliceLossUnit1 As Microsoft.Vbe.Interop.Forms.Label
    Private lblConnectorLossUnit1 As Microsoft.Vbe.Interop.Forms.Label
    Private lblUncertaintyUnit1 As Microsoft.Vbe.Interop.Forms.Label
    Private lblPassFailUnit1 As Microsoft.Vbe.Interop.Forms.Label
    Private lblAttenuation2 As Microsoft.Vbe.Interop.Forms.Label
    Private lblDeviceLossUnit2 As Microsoft.Vbe.Interop.Forms.Label
    Private lblSpliceLoss2 As Microsoft.Vbe.Interop.Forms.Label
    Private lblConnectorLoss2 As Microsoft.Vbe.Interop.Forms.Label
    Private lblDeviceLoss2 As Microsoft.Vbe.Interop.Forms.Label
    Private lblUncertainty2 As Microsoft.Vbe.Interop.Forms.Label
    Private lblAttenuationUnit2 As Microsoft.Vbe.Interop.Forms.Label
    Private lblSpliceLossUnit2 As Microsoft.Vbe.Interop.Forms.Label
    Private lblConnectorLossUnit2 As Microsoft.Vbe.Interop.Forms.Label
    Private lblUncertaintyUnit2 As Microsoft.Vbe.Interop.Forms.Label
    Private lblPassFail2 As Microsoft.Vbe.Interop.Forms.Label
    Private lblPassFail1 As Microsoft.Vbe.Interop.Forms.Label
    Private lblTypicalValues1 As Microsoft.Vbe.Interop.Forms.Label
    Private lblTypicalValues2 As Microsoft.Vbe.Interop.Forms.Label
    Private lblOrlLoss2 As Microsoft.Vbe.Interop.Forms.Label
    Private lblORLLimit2 As Microsoft.Vbe.Interop.Forms.Label
    Private lblORLLoss1 As Microsoft.Vbe.Interop.Forms.Label
    Private lblORLLimit1 As Microsoft.Vbe.Interop.Forms.Label
    ''' <summary>
    ''' The WithEvents fields start empty. Their handlers fire only after ConnectHandler assigns the
    ''' live controls, and Dispose sets them to Nothing to detach them.
    ''' </summary>
    Private WithEvents frmThis As Microsoft.Vbe.Interop.Forms.UserForm
    Private WithEvents cmdOK As Microsoft.Vbe.Interop.Forms.CommandButton
    Private WithEvents cmdCancel As Microsoft.Vbe.Interop.Forms.CommandButton
    Private WithEvents cmdSpectralAttenuation As Microsoft.Vbe.Interop.Forms.CommandButton
    Private WithEvents optStandard1 As Microsoft.Vbe.Interop.Forms.OptionButton
    Private WithEvents optCustom1 As Microsoft.Vbe.Interop.Forms.OptionButton
    Private WithEvents optSimpleLimit1 As Microsoft.Vbe.Interop.Forms.OptionButton
    Private WithEvents optStandard2 As Microsoft.Vbe.Interop.Forms.OptionButton
    Private WithEvents optSimpleLimit2 As Microsoft.Vbe.Interop.Forms.OptionButton
    Private WithEvents optCustom2 As Microsoft.Vbe.Interop.Forms.OptionButton
    Private WithEvents txtLimitValue2 As Microsoft.Vbe.Interop.Forms.TextBox
    Private WithEvents txtDevices As Microsoft.Vbe.Interop.Forms.TextBox
    Private WithEvents txtConnectors As Microsoft.Vbe.Interop.Forms.TextBox
    Private WithEvents txtSplices As Microsoft.Vbe.Interop.Forms.TextBox
    Private WithEvents txtLength As Microsoft.Vbe.Interop.Forms.TextBox
    Private WithEvents txtFibreAttenuation1 As Microsoft.Vbe.Interop.Forms.TextBox
    Private WithEvents txtSpliceLoss1 As Microsoft.Vbe.Interop.Forms.TextBox
    Private WithEvents txtConnectorLoss1 As Microsoft.Vbe.Interop.Forms.TextBox
    Private WithEvents txtCouplerRatio1 As Microsoft.Vbe.Interop.Forms.TextBox
    Private WithEvents txtUncertainty1 As Microsoft.Vbe.Interop.Forms.TextBox
    Private WithEvents txtFibreAttenuation2 As Microsoft.Vbe.Interop.Forms.TextBox
    Private WithEvents txtSpliceLoss2 As Microsoft.Vbe.Interop.Forms.TextBox
    Private WithEvents txtConnectorLoss2 As Microsoft.Vbe.Interop.Forms.TextBox
    Private WithEvents txtCouplerRatio2 As Microsoft.Vbe.Interop.Forms.TextBox
    Private WithEvents txtUncertainty2 As Microsoft.Vbe.Interop.Forms.TextBox
    Private WithEvents txtLimitValue1 As Microsoft.Vbe.Interop.Forms.TextBox
    Private WithEvents txtORLLoss2 As Microsoft.Vbe.Interop.Forms.TextBox
    Private WithEvents txtORLLoss1 As Microsoft.Vbe.Interop.Forms.TextBox
    Private WithEvents mpgOptions As Microsoft.Vbe.Interop.Forms.MultiPage
	Private Sub mpgOptions_Change() Handles mpgOptions.Change
        ' The page index is zero-based, so Value 1 is the second page.
        If mpgOptions.Value = 1 And RefRead = False Then
            RefRead = True
        End If
	End Sub

    ''' <summary>
    ''' Each option click sets the formula, refills that wavelength's boxes and recomputes its
    ''' limit. The explicit LimitValRecalc matters when the refill changes no box, because only a
    ''' box whose value changes raises the Change event that would also recalculate.
    ''' </summary>
    Private Sub optStandard1_Click() Handles optStandard1.Click
        ChosenFormula1 = 0
        Call FillParameters(1, ChosenFormula1)
        Call LimitValRecalc(1)
    End Sub

    Private Sub optCustom1_Click() Handles optCustom1.Click
        ChosenFormula1 = 1
        Call FillParameters(1, ChosenFormula1)
        Call LimitValRecalc(1)
    End Sub

    ''' <summary>
    ''' The simple-limit choice has no recalculation, because the limit is the typed value itself.
    ''' The pass/fail label keeps its last computed figure.
    ''' </summary>
    Private Sub optSimpleLimit1_Click() Handles optSimpleLimit1.Click
        ChosenFormula1 = 2
        Call FillParameters(1, ChosenFormula1)
    End Sub

    ''' <summary>
    ''' Same as the wavelength 1 handlers, working on ChosenFormula2 and the second set of boxes.
    ''' </summary>
    Private Sub optStandard2_Click() Handles optStandard2.Click
        ChosenFormula2 = 0
        Call FillParameters(2, ChosenFormula2)
        Call LimitValRecalc(2)
    End Sub

    Private Sub optCustom2_Click() Handles optCustom2.Click
        ChosenFormula2 = 1
        Call FillParameters(2, ChosenFormula2)
        Call LimitValRecalc(2)
    End Sub

    Private Sub optSimpleLimit2_Click() Handles optSimpleLimit2.Click
        ChosenFormula2 = 2
        Call FillParameters(2, ChosenFormula2)
    End Sub

	''' <summary>
	''' Cancel writes nothing to Settings. Dispose then destroys the form, so no later handler runs.
	''' </summary>
	Private Sub cmdCancel_Click() Handles cmdCancel.Click
		Canceled = True
		Me.Dispose()
	End Sub


	Private Sub cmdOK_Click() Handles cmdOK.Click
		Canceled = False
		' Any exception while parsing or storing is shown, and Me.Dispose is then not reached.
		' The dialog stays open with Canceled already False and Settings possibly half written.
		Try
			FibreLength = DVal(txtLength.Value)
			' Val reads leading digits and stops at the first other character: "12 m" gives 12 and
			' an empty box gives 0. Its Double result is narrowed to Integer with
			' round-half-to-even, so "2.5" becomes 2.
			ConnectorCount = Val(txtConnectors.Value)
			SpliceCount = Val(txtSplices.Value)
			DeviceCount = Val(txtDevices.Value)


            ' The formula is stored before any value. It is written even under formula 0, where no
            ' parameter is saved.
            Settings.Wavelength1.PassFailFormula = CStr(ChosenFormula1)
            ' The option button, not ChosenFormula1, picks the branch. The return-loss box feeds
            ' SimpleLimit1r here but OL1 in the other branch.
            If (optSimpleLimit1.Value = True) Then
                SimpleLimit1 = DVal(txtLimitValue1.Value)
                SimpleLimit1r = DVal(txtORLLoss1.Value)
                ' CStr formats with the current culture, so the stored string follows the user's
                ' decimal separator.
                Settings.Wavelength1.SimpleLimit = CStr(SimpleLimit1)
                Settings.Wavelength1.SimpleLimitR = CStr(SimpleLimit1r)
            Else
                ' Under formulas 0 and 1 the public fields are refreshed from the boxes. Only
                ' formula 1 also saves them to Settings, since formula 0 values are recomputed
                ' from the wavelength whenever the boxes are filled.
                Call CopyParameters(1)
            End If

            Settings.Wavelength2.PassFailFormula = CStr(ChosenFormula2)
            If (optSimpleLimit2.Value = True) Then
                SimpleLimit2 = DVal(txtLimitValue2.Value)
                SimpleLimit2r = DVal(txtORLLoss2.Value)
                Settings.Wavelength2.SimpleLimit = CStr(SimpleLimit2)
                Settings.Wavelength2.SimpleLimitR = CStr(SimpleLimit2r)
            Else
                Call CopyParameters(2)
            End If

			' Reached only when every parse and store above succeeded.
			Me.Dispose()
		Catch ex As Exception
			MsgBox(ex.Message)
		End Try
	End Sub


	''' <summary>
	''' Parses the six boxes of wavelength intPos into the public fields; any value other than 1
	''' means wavelength 2. Any exception is swallowed. Fields parsed before the failure keep their
	''' new values, the rest keep old ones, and cmdOK carries on without seeing the error.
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
                ' Under formula 0 Settings keeps whatever custom values it held before, so
                ' choosing custom later shows those older values.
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
    ''' Computes typical parameters for a fibre mode and wavelength into the ByRef arguments, with
    ''' units following Excel's measurement-system setting. For "MM" only 850 and 1300 assign
    ''' anything. Another wavelength, or a mode other than "MM" or "SM", leaves every argument as
    ''' passed, so FillParameters then shows the previous values.
    ''' </summary>
    Public Sub GetStandardValues(ByVal FibreMode As String, ByVal Lambda As Integer, ByRef FA As Double, ByRef SL As Double, ByRef CR As Double, ByRef CL As Double, ByRef UA As Double, ByRef OL As Double)
        ' Application.International with xlMetric is True when Excel uses metric units. Non-metric
        ' attenuation is 1.6 times the metric value (3 × 1.6 = 4.8, 0.7 × 1.6 = 1.12), as in the
        ' single-mode branch.
        Dim Metric As Boolean = CBool(Application.International(XlApplicationInternational.xlMetric))
        Select Case FibreMode
            Case "MM"
                If (Lambda = 850) Then
                    ' IIf evaluates both branches and returns Object, hence the CDbl.
                    FA = CDbl(IIf(Metric, 3, 4.8))
                    SL = 0.1
                    CR = 4
                    CL = 0.4
                    UA = 0.6
                    ' Splice, coupler-ratio, connector, uncertainty and return-loss values are
                    ' fixed per mode. Only the attenuation depends on the wavelength.
                    OL = -25
                End If
                If (Lambda = 1300) Then
                    FA = CDbl(IIf(Metric, 0.7, 1.12))
                    SL = 0.1
                    CR = 4
                    CL = 0.4
                    UA = 0.6
                    OL = -25
                End If
            Case "SM"
                'Single Mode Fibre

                Dim SMA As Double = 0.003687
                Dim SMB As Double = -0.00444
                Dim SMC As Double = -1200.002152
                Dim SMD As Double = -0.70468
                Dim SSA As Double = 20.21895077
                Dim SSB As Double = -0.02766
                Dim SSC As Double = 0.0000132553
                Dim SSD As Double = -0.0000000039095
                Dim SSE As Double = 0.00000000000096188

                ' Lambda is an Integer, so 1383 itself takes the exponential branch and 1384 the
                ' polynomial. At 1550 the polynomial sums to about 0.185, stored as 0.19.
                If (Lambda <= 1383) Then
                    FA = 0.5 * Math.Exp(SMA * (Lambda + SMC)) + 0.5 * Math.Exp(SMB * (Lambda + SMC)) + SMD
                Else
                    FA = SSA + SSB * Lambda + SSC * Lambda ^ 2 + SSD * Lambda ^ 3 + SSE * Lambda ^ 4
                End If

                ' Scaling happens before rounding, so the non-metric value is rounded once: 0.352
                ' × 1.6 = 0.563 gives 0.56.
                FA = CDbl(IIf(Metric, FA, 1.6 * FA))
                ' Math.Round rounds half to even by default, so a computed 0.125 would become
                ' 0.12.
                FA = Math.Round(FA, 2)
                SL = 0.1
                CR = 4
                CL = 0.3
                UA = 0.5
                OL = -25
        End Select
    End Sub

	''' <summary>
	''' Each parameter box handler mirrors its value into the field and recomputes only its own
	''' wavelength's limit.
	''' </summary>
	Private Sub txtConnectorLoss1_Change() Handles txtConnectorLoss1.Change
		CL1 = DVal(txtConnectorLoss1.Value)
        Call LimitValRecalc(1)
	End Sub

	Private Sub txtConnectorLoss2_Change() Handles txtConnectorLoss2.Change
		CL2 = DVal(txtConnectorLoss2.Value)
        Call LimitValRecalc(2)
	End Sub

	''' <summary>
	''' Length and counts are shared by both wavelengths, so these handlers recompute both through
	''' RecalcPassFail.
	''' </summary>
	Private Sub txtConnectors_Change() Handles txtConnectors.Change
		ConnectorCount = Val(txtConnectors.Value)
        Call RecalcPassFail()
    End Sub

    ''' <summary>
    ''' The coupler-ratio value is the per-device loss in the limit.
    ''' </summary>
    Private Sub txtCouplerRatio1_Change() Handles txtCouplerRatio1.Change
        CR1 = DVal(txtCouplerRatio1.Value)
        Call LimitValRecalc(1)
    End Sub

    Private Sub txtCouplerRatio2_Change() Handles txtCouplerRatio2.Change
        CR2 = DVal(txtCouplerRatio2.Value)
        Call LimitValRecalc(2)
    End Sub

    Private Sub txtDevices_Change() Handles txtDevices.Change
        DeviceCount = Val(txtDevices.Value)
        Call RecalcPassFail()
    End Sub

    Private Sub txtFibreAttenuation1_Change() Handles txtFibreAttenuation1.Change
        FA1 = DVal(txtFibreAttenuation1.Value)
        Call LimitValRecalc(1)
    End Sub

    Private Sub txtFibreAttenuation2_Change() Handles txtFibreAttenuation2.Change
        FA2 = DVal(txtFibreAttenuation2.Value)
        Call LimitValRecalc(2)
    End Sub

    Private Sub txtLength_Change() Handles txtLength.Change
        FibreLength = DVal(txtLength.Value)
        Call RecalcPassFail()
    End Sub

    ''' <summary>
    ''' Return loss takes no part in the limit, so these handlers only store the value.
    ''' </summary>
    Private Sub txtORLLoss1_Change() Handles txtORLLoss1.Change
        OL1 = DVal(txtORLLoss1.Value)
    End Sub

    Private Sub txtORLLoss2_Change() Handles txtORLLoss2.Change
        OL2 = DVal(txtORLLoss2.Value)
    End Sub

    Private Sub txtSpliceLoss1_Change() Handles txtSpliceLoss1.Change
        SL1 = DVal(txtSpliceLoss1.Value)
        Call LimitValRecalc(1)
    End Sub

    Private Sub txtSpliceLoss2_Change() Handles txtSpliceLoss2.Change
        SL2 = DVal(txtSpliceLoss2.Value)
        Call LimitValRecalc(2)
    End Sub

    Private Sub txtSplices_Change() Handles txtSplices.Change
        SpliceCount = Val(txtSplices.Value)
        Call RecalcPassFail()
    End Sub

    Private Sub txtUncertainty1_Change() Handles txtUncertainty1.Change
        UA1 = DVal(txtUncertainty1.Value)
        Call LimitValRecalc(1)
    End Sub

    Private Sub txtUncertainty2_Change() Handles txtUncertainty2.Change
        UA2 = DVal(txtUncertainty2.Value)
        Call LimitValRecalc(2)
    End Sub

    ''' <summary>
    ''' Fills the boxes of wavelength intPos (1 or 2) for the chosen formula: 0 the typical values
    ''' for that wavelength's fibre mode (850 and 1300 nm are multimode), 1 the custom values stored
    ''' in Settings, 2 the stored simple limits. Each box that changes raises its Change handler,
    ''' which stores the value again and recalculates the limit.
    ''' </summary>
    Private Sub FillParameters(ByVal intPos As Integer, ByVal formula As Integer)
        ' A wavelength of 850 or 1300 selects multimode. Every other value, including 0 when
        ' Lambda was never set, is single mode.
        Dim Lambda As Integer = If(intPos = 1, Lambda1, Lambda2)
        Dim FibreMode As String = If(Lambda = 850 Or Lambda = 1300, "MM", "SM")
        Dim Stored As LossTestingSettings.WavelengthSettings = If(intPos = 1, Settings.Wavelength1, Settings.Wavelength2)
        If intPos = 1 Then
            FibreMode1 = FibreMode
            Select Case formula
                Case 0
                    ' Formula 0 writes straight into the fields through ByRef, and the boxes are
                    ' filled from them below.
                    GetStandardValues(FibreMode, Lambda, FA1, SL1, CR1, CL1, UA1, OL1)
                Case 1
                    ' Formula 1 reloads the stored custom values, so box edits not yet saved by OK
                    ' are replaced.
                    FA1 = DVal(Stored.FA) : SL1 = DVal(Stored.SL) : CL1 = DVal(Stored.CL)
                    CR1 = DVal(Stored.CR) : UA1 = DVal(Stored.UA) : OL1 = DVal(Stored.OL)
                ' Any formula other than 0 or 1 fills only the two simple-limit boxes and returns
                ' before the parameter boxes are touched, so those keep their earlier contents.
                Case Else
                    txtLimitValue1.Value = Stored.SimpleLimit
                    txtORLLoss1.Value = Stored.SimpleLimitR
                    Exit Sub
            End Select
            ' Each assignment may raise a Change handler that re-parses the box into the same
            ' field and recomputes the limit while later fields are still unchanged. The closing
            ' LimitValRecalc in the caller gives the final figure.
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
        ' With 2000 m, attenuation 0.35, 2 splices at 0.1, 4 connectors at 0.3, no devices and
        ' uncertainty 0.5, the limit is 0.70 + 0.20 + 1.20 + 0 + 0.50, shown as "2.60". Any intPos
        ' other than 1 updates wavelength 2.
        If intPos = 1 Then
            lblPassFail1.Caption = Format(FibreLength / 1000 * FA1 + SpliceCount * SL1 + ConnectorCount * CL1 + DeviceCount * CR1 + UA1, "0.00")
        Else
            lblPassFail2.Caption = Format(FibreLength / 1000 * FA2 + SpliceCount * SL2 + ConnectorCount * CL2 + DeviceCount * CR2 + UA2, "0.00")
        End If
    End Sub

    ''' <summary>
    ''' Refills both wavelengths from their current formula, which puts standard or stored values
    ''' back in the boxes after every length or count change. It then recomputes only for formulas 0
    ''' and 1, since a simple limit does not depend on length or counts.
    ''' </summary>
    Private Sub RecalcPassFail()
        Call FillParameters(1, ChosenFormula1)
        If (ChosenFormula1 < 2) Then Call LimitValRecalc(1)
        Call FillParameters(2, ChosenFormula2)
        If (ChosenFormula2 < 2) Then Call LimitValRecalc(2)
    End Sub

#Region "Control Handling"
    ''' <summary>
    ''' Walks the form's controls and binds each known name to its field; the collection is
    ''' zero-based, hence idx - 1. Buttons, option buttons and text boxes come back from workbook
    ''' macros given ModNum and the name. Assigning them to WithEvents fields hooks their handlers.
    ''' An exception ends the loop silently, leaving later controls unbound and their fields
    ''' Nothing.
    ''' </summary>
    Private Sub ConnectHandler()
        Dim idx As Integer
        Dim myName As String
        Try
            For idx = 1 To frmThis.Controls.Count
                myName = frmThis.Controls.Item(idx - 1).Name
                Select Case myName
                    Case "cmdOK"
                        ' The macro returns an Object that is assigned late-bound under Option
                        ' Strict Off. If it is not a CommandButton, the conversion throws and
                        ' binding stops here.
                        cmdOK = Application.Run("FormButton", ModNum, myName)
                    Case "cmdCancel"
                        cmdCancel = Application.Run("FormButton", ModNum, myName)
                    Case "cmdSpectralAttenuation"
                        cmdSpectralAttenuation = Application.Run("FormButton", ModNum, myName)
                    Case "optStandard1"
                        optStandard1 = Application.Run("FormOptionButton", ModNum, myName)
                    Case "optCustom1"
                        optCustom1 = Application.Run("FormOptionButton", ModNum, myName)
                    Case "optSimpleLimit1"
                        optSimpleLimit1 = Application.Run("FormOptionButton", ModNum, myName)
                    Case "optStandard2"
                        optStandard2 = Application.Run("FormOptionButton", ModNum, myName)
                    Case "optSimpleLimit2"
                        optSimpleLimit2 = Application.Run("FormOptionButton", ModNum, myName)
                    Case "optCustom2"
                        optCustom2 = Application.Run("FormOptionButton", ModNum, myName)
                    Case "txtLimitValue2"
                        txtLimitValue2 = Application.Run("FormTextbox", ModNum, myName)
                    Case "txtDevices"
                        txtDevices = Application.Run("FormTextbox", ModNum, myName)
                    Case "txtConnectors"
                        txtConnectors = Application.Run("FormTextbox", ModNum, myName)
                    Case "txtSplices"
                        txtSplices = Application.Run("FormTextbox", ModNum, myName)
                    Case "txtLength"
                        txtLength = Application.Run("FormTextbox", ModNum, myName)
                    Case "txtFibreAttenuation1"
                        txtFibreAttenuation1 = Application.Run("FormTextbox", ModNum, myName)
                    Case "txtSpliceLoss1"
                        txtSpliceLoss1 = Application.Run("FormTextbox", ModNum, myName)
                    Case "txtConnectorLoss1"
                        txtConnectorLoss1 = Application.Run("FormTextbox", ModNum, myName)
                    Case "txtCouplerRatio1"
                        txtCouplerRatio1 = Application.Run("FormTextbox", ModNum, myName)
                    Case "txtUncertainty1"
                        txtUncertainty1 = Application.Run("FormTextbox", ModNum, myName)
                    Case "txtFibreAttenuation2"
                        txtFibreAttenuation2 = Application.Run("FormTextbox", ModNum, myName)
                    Case "txtSpliceLoss2"
                        txtSpliceLoss2 = Application.Run("FormTextbox", ModNum, myName)
                    Case "txtConnectorLoss2"
                        txtConnectorLoss2 = Application.Run("FormTextbox", ModNum, myName)
                    Case "txtCouplerRatio2"
                        txtCouplerRatio2 = Application.Run("FormTextbox", ModNum, myName)
                    Case "txtUncertainty2"
                        txtUncertainty2 = Application.Run("FormTextbox", ModNum, myName)
                    Case "txtLimitValue1"
                        txtLimitValue1 = Application.Run("FormTextbox", ModNum, myName)
                    Case "txtORLLoss2"
                        txtORLLoss2 = Application.Run("FormTextbox", ModNum, myName)
                    Case "txtORLLoss1"
                        txtORLLoss1 = Application.Run("FormTextbox", ModNum, myName)
                    Case "mpgOptions"
                        ' The multipage, frames and labels are taken straight from the collection
                        ' rather than through a macro.
                        mpgOptions = frmThis.Controls.Item(idx - 1)
                    Case "Frame6"
                        Frame6 = frmThis.Controls.Item(idx - 1)
                    Case "Frame5"
                        Frame5 = frmThis.Controls.Item(idx - 1)
                    Case "Frame7"
                        Frame7 = frmThis.Controls.Item(idx - 1)
                    Case "Frame8"
                        Frame8 = frmThis.Controls.Item(idx - 1)
                    Case "Frame9"
                        Frame9 = frmThis.Controls.Item(idx - 1)
                    Case "lblPassFailUnit2"
                        lblPassFailUnit2 = frmThis.Controls.Item(idx - 1)
                    Case "Label28"
                        Label28 = frmThis.Controls.Item(idx - 1)
                    Case "Label29"
                        Label29 = frmThis.Controls.Item(idx - 1)
                    Case "Label30"
                        Label30 = frmThis.Controls.Item(idx - 1)
                    Case "Label31"
                        Label31 = frmThis.Controls.Item(idx - 1)
                    Case "lblAttenuation1"
                        lblAttenuation1 = frmThis.Controls.Item(idx - 1)
                    Case "lblDeviceLossUnit1"
                        lblDeviceLossUnit1 = frmThis.Controls.Item(idx - 1)
                    Case "lblSpliceLoss1"
                        lblSpliceLoss1 = frmThis.Controls.Item(idx - 1)
                    Case "lblConnectorLoss1"
                        lblConnectorLoss1 = frmThis.Controls.Item(idx - 1)
                    Case "lblDeviceLoss1"
                        lblDeviceLoss1 = frmThis.Controls.Item(idx - 1)
                    Case "lblUncertainty1"
                        lblUncertainty1 = frmThis.Controls.Item(idx - 1)
                    Case "lblAttenuationUnit1"
                        lblAttenuationUnit1 = frmThis.Controls.Item(idx - 1)
                    Case "lblSpliceLossUnit1"
                        lblSpliceLossUnit1 = frmThis.Controls.Item(idx - 1)
                    Case "lblConnectorLossUnit1"
                        lblConnectorLossUnit1 = frmThis.Controls.Item(idx - 1)
                    Case "lblUncertaintyUnit1"
                        lblUncertaintyUnit1 = frmThis.Controls.Item(idx - 1)
                    Case "lblPassFailUnit1"
                        lblPassFailUnit1 = frmThis.Controls.Item(idx - 1)
                    Case "lblAttenuation2"
                        lblAttenuation2 = frmThis.Controls.Item(idx - 1)
                    Case "lblDeviceLossUnit2"
                        lblDeviceLossUnit2 = frmThis.Controls.Item(idx - 1)
                    Case "lblSpliceLoss2"
                        lblSpliceLoss2 = frmThis.Controls.Item(idx - 1)
                    Case "lblConnectorLoss2"
                        lblConnectorLoss2 = frmThis.Controls.Item(idx - 1)
                    Case "lblDeviceLoss2"
                        lblDeviceLoss2 = frmThis.Controls.Item(idx - 1)
                    Case "lblUncertainty2"
                        lblUncertainty2 = frmThis.Controls.Item(idx - 1)
                    Case "lblAttenuationUnit2"
                        lblAttenuationUnit2 = frmThis.Controls.Item(idx - 1)
                    Case "lblSpliceLossUnit2"
                        lblSpliceLossUnit2 = frmThis.Controls.Item(idx - 1)
                    Case "lblConnectorLossUnit2"
                        lblConnectorLossUnit2 = frmThis.Controls.Item(idx - 1)
                    Case "lblUncertaintyUnit2"
                        lblUncertaintyUnit2 = frmThis.Controls.Item(idx - 1)
                    Case "lblPassFail2"
                        lblPassFail2 = frmThis.Controls.Item(idx - 1)
                    Case "lblPassFail1"
                        lblPassFail1 = frmThis.Controls.Item(idx - 1)
                    Case "lblTypicalValues1"
                        lblTypicalValues1 = frmThis.Controls.Item(idx - 1)
                    Case "lblTypicalValues2"
                        lblTypicalValues2 = frmThis.Controls.Item(idx - 1)
                    Case "lblOrlLoss2"
                        lblOrlLoss2 = frmThis.Controls.Item(idx - 1)
                    Case "lblORLLimit2"
                        lblORLLimit2 = frmThis.Controls.Item(idx - 1)
                    Case "lblORLLoss1"
                        lblORLLoss1 = frmThis.Controls.Item(idx - 1)
                    Case "lblORLLimit1"
                        lblORLLimit1 = frmThis.Controls.Item(idx - 1)
                End Select
            Next
        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "Show, new, destroy"
    ''' <summary>
    ''' Binding must come first so the Click and Change handlers are attached before the form is
    ''' displayed.
    ''' </summary>
    Public Sub Show()
        Call ConnectHandler()
        ' ShowForm gets only the module number and locates the form itself.
        Application.Run("ShowForm", ModNum)
    End Sub

    ''' <summary>
    ''' Keeps the Excel application for every later Application.Run call. No controls are bound
    ''' until Show.
    ''' </summary>
    Public Sub New(ByVal app As Microsoft.Office.Interop.Excel.Application)
        Application = app
        ' The returned form becomes frmThis, whose Controls collection ConnectHandler reads.
        frmThis = Application.Run("NewForm", ModNum)
    End Sub

	''' <summary>
	''' OK and Cancel both call this, and a caller may call it again. Each call repeats the clean-up
	''' and runs DestroyForm again.
	''' </summary>
	Public Overloads Sub Dispose() Implements IDisposable.Dispose
		Dispose(True)
		GC.SuppressFinalize(Me)
    End Sub

	''' <summary>
	''' Dispose(False) does nothing. With disposing True, setting the WithEvents fields to Nothing
	''' detaches their handlers, so events from the closing form no longer reach this object.
	''' </summary>
	Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			Try
                cmdOK = Nothing
                cmdCancel = Nothing
                cmdSpectralAttenuation = Nothing
                optStandard1 = Nothing
                optCustom1 = Nothing
                optSimpleLimit1 = Nothing
                optStandard2 = Nothing
                optSimpleLimit2 = Nothing
                optCustom2 = Nothing
                txtLimitValue2 = Nothing
                txtDevices = Nothing
                txtConnectors = Nothing
                txtSplices = Nothing
                txtLength = Nothing
                txtFibreAttenuation1 = Nothing
                txtSpliceLoss1 = Nothing
                txtConnectorLoss1 = Nothing
                txtCouplerRatio1 = Nothing
                txtUncertainty1 = Nothing
                txtFibreAttenuation2 = Nothing
                txtSpliceLoss2 = Nothing
                txtConnectorLoss2 = Nothing
                txtCouplerRatio2 = Nothing
                txtUncertainty2 = Nothing
                txtLimitValue1 = Nothing
                txtORLLoss2 = Nothing
                txtORLLoss1 = Nothing
                mpgOptions = Nothing
                Frame6 = Nothing
                Frame5 = Nothing
                Frame7 = Nothing
                Frame8 = Nothing
                Frame9 = Nothing
                lblPassFailUnit2 = Nothing
                Label28 = Nothing
                Label29 = Nothing
                Label30 = Nothing
                Label31 = Nothing
                lblAttenuation1 = Nothing
                lblDeviceLossUnit1 = Nothing
                lblSpliceLoss1 = Nothing
                lblConnectorLoss1 = Nothing
                lblDeviceLoss1 = Nothing
                lblUncertainty1 = Nothing
                lblAttenuationUnit1 = Nothing
                lblSpliceLossUnit1 = Nothing
                lblConnectorLossUnit1 = Nothing
                lblUncertaintyUnit1 = Nothing
                lblPassFailUnit1 = Nothing
                lblAttenuation2 = Nothing
                lblDeviceLossUnit2 = Nothing
                lblSpliceLoss2 = Nothing
                lblConnectorLoss2 = Nothing
                lblDeviceLoss2 = Nothing
                lblUncertainty2 = Nothing
                lblAttenuationUnit2 = Nothing
                lblSpliceLossUnit2 = Nothing
                lblConnectorLossUnit2 = Nothing
                lblUncertaintyUnit2 = Nothing
                lblPassFail2 = Nothing
                lblPassFail1 = Nothing
                lblTypicalValues1 = Nothing
                lblTypicalValues2 = Nothing
                lblOrlLoss2 = Nothing
                lblORLLimit2 = Nothing
                lblORLLoss1 = Nothing
                lblORLLimit1 = Nothing
                frmThis = Nothing
                ' Runs after every reference here is cleared. Any exception from the clean-up or
                ' the macro is swallowed.
                Application.Run("DestroyForm", ModNum)
			Catch ex As Exception
			End Try
		End If
    End Sub
#End Region

End Class
End Namespace
