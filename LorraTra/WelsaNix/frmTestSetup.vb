Imports MSForms = Microsoft.Vbe.Interop.Forms

Namespace WelsaNix
''' <summary>
''' This class wraps a host-created MSForms dialog and exposes the chosen test settings as public
''' fields for the test run.
''' </summary>
Public Class frmTestSetup
    Implements System.IDisposable

    Public Canceled As Boolean

    Public TerminalAName As String 'For reporting
    Public TerminalBName As String 'For reporting

    ''' <summary>
    ''' Despite the values listed, this holds two packed digits: loss in the units digit and ORL in
    ''' the tens digit.
    ''' </summary>
    Public TestDirection As Integer ' 1=A to B, 2=B to A, 3=both directions enabled
    Public MeterRefLocation As Integer '0 Local and remote not used separately; 1 is Local 2 is Remote
    Public ConnectedMeter As Integer '1 is terminal A, 2 is terminal B

    Public UseLossReading As Boolean
    Public UseReference As Boolean

    Public UseORLReading As Boolean
    Public EnableRemoteHold As Boolean                  'declaration included to support compile
    Public KeepSourceOn As Boolean                  'declaration included to support compile
    Public LambdaSet As String
    ''' <summary>
    ''' Any value other than 1 or 2 selects both wavelengths.
    ''' </summary>
    Public TestWavelengths As Integer  ' 1 for lambda 1 only, 2 for lambda 2 only, 0 (or anything else) for both

    Public Lambda1 As Integer
    Public Lambda2 As Integer

    Dim FibreMode1 As String 'SM or MM
    Dim FibreMode2 As String 'SM or MM

    ''' <summary>
    ''' This number identifies this form in every host call: NewForm, ShowForm, DestroyForm and the
    ''' control lookups.
    ''' </summary>
    Const ModNum As Integer = 12
  
    ' solve complex interactions between refrence options - populates UseReference from the data on layer
    Private Function ValidateRefLogic() As Boolean
        Dim Ret As Boolean = False
        ' Both flags are reset on every call. Cases with no body (13 to 19) therefore leave them
        ' False.
        UseReference = False
        UseLossReading = False
        ' The meter's terminal goes in the tens digit and the reference location in the units
        ' digit. For example, a meter at terminal B (2) with a remote reference (2) gives case 22.
        Dim thisTest As Integer = ConnectedMeter * 10 + MeterRefLocation
        ' TestDirection holds the loss choice in its units digit and the ORL choice in its tens
        ' digit. For example, 31 means ORL at both ends and loss A to B.
        Dim LossDirection As Integer = (TestDirection Mod 10)
        Dim ORLDirection As Integer = (TestDirection \ 10)

        'calculate blend between reference options and test directions
        If LossDirection = 1 Then      'A to B
            Select Case thisTest
                Case 10 : 'meter not used
                    UseReference = False
                    UseLossReading = False
                Case 11 '\ Local not used
                    UseReference = False
                    UseLossReading = False
                Case 12 ' \ Remote but not local. test out data is reference
                    UseReference = True
                    UseLossReading = False
                Case 20 '\ local only, No reference. Only thru lost is available
                    UseReference = False
                    UseLossReading = True
                Case 21 '\  Local and remote, only remote is reference. only local lost is avalable
                    UseReference = True
                    UseLossReading = True
                Case 22 '\  just because I have it for completeness
                    'nobody does this, the two meters are redundant
                    UseReference = False
                    UseLossReading = True
                Case 13, 14, 15, 16, 17, 18, 19
            End Select
        ElseIf LossDirection = 2 Then  'B to A
            Select Case thisTest
                Case 10 : 'this is the terminal A meter but it is used at terminal B. 
                    'Assume this is done to allow remote hold for local endface work.
                    UseReference = False
                    UseLossReading = True
                Case 11 '\ Local not used
                    UseReference = True
                    UseLossReading = True
                    'this is a valid control option to use terminal A meter for ref
                Case 12 '\ Not applicable, unless user wants to test A out of series with test at B
                    UseReference = False
                    UseLossReading = True
                Case 20 '\ local only, No remote to reference
                    UseReference = False
                    UseLossReading = False
                Case 21 '\  Local and remote, only remote is reference. This is A ony metr active so that CallTest is active.
                    UseReference = False
                    UseLossReading = False
                    'param to enable/disable hold at A
                Case 22 '\  just because I have it for completeness
                    'nobody does this, the two meters are redundant
                    UseReference = True
                    UseLossReading = False
                Case 13, 14, 15, 16, 17, 18, 19
            End Select
        ElseIf LossDirection = 0 Then   ' both meters used
            UseLossReading = True
            If MeterRefLocation <> 0 Then UseReference = True
        Else              'no loss measure, no reference to meters. this is test other damn
            UseLossReading = False
            UseReference = False
        End If

        'now ORL
        thisTest = ConnectedMeter * 10 + ORLDirection
        ' ORL calculations
        'start with simple
        Select Case thisTest
            Case 10, 12 : 'this is a test at terminal A from a meter at B. So no ORL
                UseORLReading = False
            Case 11, 13
                UseORLReading = True
            Case 20, 21 'this is a test at terminal B from a meter at A
                'the control sequence will decides (with hold params) if a loss reading (ret loss) is possible
                UseORLReading = False
            Case 22, 23
                UseORLReading = True
            ' This covers a ConnectedMeter outside 1 and 2, so UseORLReading is always assigned.
            Case Else
                UseORLReading = False
        End Select

        'now finally we know if we have a mesament that is usefull
        If UseORLReading Or UseLossReading Or UseReference Then Ret = True
        Return Ret
    End Function

    'reval the test direction options: like make sure at least one direction is on
    Private Function RevalDirections()
      
        Dim LossDirection As Integer
        ' For loss, 0 means both directions and 3 means none. The ORL digit below uses the
        ' reverse: 0 means none and 3 means both.
        If chkLossTestAtoB.Value = True And chkLossTestBtoA.Value = True Then LossDirection = 0 : GoTo RevlOK 'both directions
        If chkLossTestAtoB.Value = True And chkLossTestBtoA.Value = False Then LossDirection = 1 : GoTo RevlOK
        If chkLossTestAtoB.Value = False And chkLossTestBtoA.Value = True Then LossDirection = 2 : GoTo RevlOK
        LossDirection = 3 ' both off

RevlOK:

        'Direction is now internal coding
        Dim ORLDirection As Integer
        If chkORLTestAtA.Value = True And chkORLTestAtB.Value = False Then ORLDirection = 1 : GoTo ORLovrOK
        If chkORLTestAtA.Value = False And chkORLTestAtB.Value = True Then ORLDirection = 2 : GoTo ORLovrOK
        If chkORLTestAtA.Value = True And chkORLTestAtB.Value = True Then ORLDirection = 3 : GoTo ORLovrOK

        ORLDirection = 0 ' both off

ORLovrOK:

        ' This returns before TestDirection is written, so TestDirection keeps its previous value
        ' when both loss and ORL are off.
        If LossDirection = 3 And ORLDirection = 0 Then Return False

        ' For example, loss A to B (1) with ORL at B (2) gives 1 + 20 = 21.
        TestDirection = LossDirection + (10 * ORLDirection)

        Return True
    End Function
    'Enable couple of disable reference options based on manual setting.

    Private Sub chkLossTestAtoB_Click() Handles chkLossTestAtoB.Click
        RevalDirections()
    End Sub

    Private Sub chkLossTestBtoA_Click() Handles chkLossTestBtoA.Click
        RevalDirections()
    End Sub

    Private Sub chkORLTestAtA_Click() Handles chkORLTestAtA.Click
        RevalDirections()
    End Sub

    Private Sub chkORLTestAtB_Click() Handles chkORLTestAtB.Click
        RevalDirections()
    End Sub
    Private Sub chkRefManual_Click() Handles chkRefManual.Click
        ' A manual reference disables the location options, and Apply then stores MeterRefLocation
        ' as 0.
        If chkRefManual.Value <> False Then
            optRefLocal.Enabled = False
            optRefRemote.Enabled = False
            Exit Sub
        End If
        optRefLocal.Enabled = True
        optRefRemote.Enabled = True
    End Sub

    'just save inputs at this point, does not dismiss the form
    Private Sub cmdApply_Click() Handles cmdApply.Click
        ' This stays 0 when the manual box is checked or when neither location option is selected.
        MeterRefLocation = 0
        If chkRefManual.Value <> False Then MeterRefLocation = 0 : GoTo SOLOCDone
        If optRefLocal.Value = True Then MeterRefLocation = 1 : GoTo SOLOCDone
        If optRefRemote.Value = True Then MeterRefLocation = 2 : GoTo SOLOCDone
SOLOCDone:
        ' If no wavelength option is selected, TestWavelengths keeps its previous value.
        If optSingleWavelength1st.Value = True Then TestWavelengths = 1
        If optSingleWavelength2nd.Value = True Then TestWavelengths = 2
        If optDualWavelength.Value = True Then TestWavelengths = 0

        ' Transfer lambda value

        If Val(cboWavelength1.Text) > 0 Then Lambda1 = Val(cboWavelength1.Text)
        If Val(cboWavelength2.Text) > 0 Then Lambda2 = Val(cboWavelength2.Text)
        'Set result code
        If RevalDirections() = False Then
            MsgBox("At least one test direction must be enabled", vbOKOnly)
            Canceled = True
            Exit Sub
        End If

        If ValidateRefLogic() = False Then
            MsgBox("There is no useful data from this meter", vbOKOnly)
            Canceled = True
            Exit Sub
        End If
        'Valic re-altive parameterless to plugin operation.
        EnableRemoteHold = chkEnableHoldForm.Value
        KeepSourceOn = chkKeepSourceOn.Value

        ' Canceled is cleared only when every check above passes.
        Canceled = False
    End Sub

    ' MSForms FBL
    Private WithEvents frmThis As MSForms.UserForm
    ' End MSForms FBL

    Private Sub cmdCancel_Click() Handles cmdCancel.Click
        ' Cancel stores nothing, so the public fields keep whatever Apply last saved.
        Dispose()
    End Sub

    Private Sub cmdOK_Click() Handles cmdOK.Click
        ' Apply runs first, so the stored settings match the controls when the form closes.
        cmdApply_Click()
        If Canceled Then Exit Sub
        Dispose()
    End Sub

    Private WithEvents cmdOK As MSForms.CommandButton
    Private WithEvents cmdApply As MSForms.CommandButton
    Private WithEvents cmdCancel As MSForms.CommandButton
    Private WithEvents chkRefManual As MSForms.CheckBox
    Private WithEvents chkEnableHoldForm As MSForms.CheckBox
    Private WithEvents chkLossTestAtoB As MSForms.CheckBox
    Private WithEvents chkLossTestBtoA As MSForms.CheckBox
    Private WithEvents chkORLTestAtA As MSForms.CheckBox
    Private WithEvents chkORLTestAtB As MSForms.CheckBox
    Private WithEvents chkKeepSourceOn As MSForms.CheckBox
    Private Frame2 As MSForms.Frame
    Private Label1 As MSForms.Label
    Private Label2 As MSForms.Label
    Private Label33 As MSForms.Label
    Private Label34 As MSForms.Label
    Private Frame3 As MSForms.Frame
    Private Frame4 As MSForms.Frame
    Private Frame5 As MSForms.Frame
    Private Frame6 As MSForms.Frame
    Private WithEvents cboWavelength1 As MSForms.ComboBox
    Private WithEvents cboWavelength2 As MSForms.ComboBox
    Private WithEvents optRefLocal As MSForms.OptionButton
    Private WithEvents optRefRemote As MSForms.OptionButton
    Private WithEvents optDualWavelength As MSForms.OptionButton
    Private WithEvents optSingleWavelength1st As MSForms.OptionButton
    Private WithEvents optSingleWavelength2nd As MSForms.OptionButton
    Private lblDualLambda As MSForms.Label
    Private WithEvents mpgSections As MSForms.MultiPage
    ''' <summary>
    ''' This binds the WithEvents fields to the live form controls by name, so the Click handlers
    ''' receive events.
    ''' </summary>
    Private Sub ConnectHandler()
        ' An exception ends the binding silently, and any control not reached stays Nothing.
        Try
            ' The Controls collection is indexed from zero, so the loop from 1 reads Item(intIndex
            ' - 1).
            For intIndex As Integer = 1 To frmThis.Controls.Count
                Dim strName As String = frmThis.Controls.Item(intIndex - 1).Name
                Select Case strName
                    ' Controls whose events are handled are fetched through host routines. Frames,
                    ' labels and the page control are taken straight from the collection.
                    Case "cmdOK" : cmdOK = Application.Run("FormButton", ModNum, strName)
                    Case "cmdApply" : cmdApply = Application.Run("FormButton", ModNum, strName)
                    Case "cmdCancel" : cmdCancel = Application.Run("FormButton", ModNum, strName)
                    Case "chkRefManual" : chkRefManual = Application.Run("FormCheckbox", ModNum, strName)
                    Case "chkEnableHoldForm" : chkEnableHoldForm = Application.Run("FormCheckbox", ModNum, strName)
                    Case "chkLossTestAtoB" : chkLossTestAtoB = Application.Run("FormCheckbox", ModNum, strName)
                    Case "chkLossTestBtoA" : chkLossTestBtoA = Application.Run("FormCheckbox", ModNum, strName)
                    Case "chkORLTestAtA" : chkORLTestAtA = Application.Run("FormCheckbox", ModNum, strName)
                    Case "chkORLTestAtB" : chkORLTestAtB = Application.Run("FormCheckbox", ModNum, strName)
                    Case "chkKeepSourceOn" : chkKeepSourceOn = Application.Run("FormCheckbox", ModNum, strName)
                    Case "optRefLocal" : optRefLocal = Application.Run("FormOptionButton", ModNum, strName)
                    Case "optRefRemote" : optRefRemote = Application.Run("FormOptionButton", ModNum, strName)
                    Case "optDualWavelength" : optDualWavelength = Application.Run("FormOptionButton", ModNum, strName)
                    Case "optSingleWavelength1st" : optSingleWavelength1st = Application.Run("FormOptionButton", ModNum, strName)
                    Case "optSingleWavelength2nd" : optSingleWavelength2nd = Application.Run("FormOptionButton", ModNum, strName)
                    Case "cboWavelength1" : cboWavelength1 = Application.Run("FormCombo", ModNum, strName)
                    Case "cboWavelength2" : cboWavelength2 = Application.Run("FormCombo", ModNum, strName)
                    Case "mpgSections" : mpgSections = frmThis.Controls.Item(intIndex - 1)
                    Case "Frame2" : Frame2 = frmThis.Controls.Item(intIndex - 1)
                    Case "Frame3" : Frame3 = frmThis.Controls.Item(intIndex - 1)
                    Case "Frame4" : Frame4 = frmThis.Controls.Item(intIndex - 1)
                    Case "Frame5" : Frame5 = frmThis.Controls.Item(intIndex - 1)
                    Case "Frame6" : Frame6 = frmThis.Controls.Item(intIndex - 1)
                    Case "Label1" : Label1 = frmThis.Controls.Item(intIndex - 1)
                    Case "Label2" : Label2 = frmThis.Controls.Item(intIndex - 1)
                    Case "Label33" : Label33 = frmThis.Controls.Item(intIndex - 1)
                    Case "Label34" : Label34 = frmThis.Controls.Item(intIndex - 1)
                    Case "lblDualLambda" : lblDualLambda = frmThis.Controls.Item(intIndex - 1)
                End Select
            Next
        Catch ex As Exception

        End Try
    End Sub

#Region " Show and Dispose "
    Public Sub Show()
        ' The handlers must be bound before the form is shown, or clicks reach no code.
        ConnectHandler()

        Application.Run("ShowForm", ModNum)
    End Sub

    Sub New(ByVal app As Microsoft.Office.Interop.Excel.Application)
        Application = app
        ' The host creates the form, and this class keeps a reference to it in frmThis.
        frmThis = Application.Run("NewForm", ModNum)
    End Sub

    Public Sub Dispose() Implements System.IDisposable.Dispose
        Dispose(True)
        System.GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Control references are released before the host destroys the form. Any error while doing so
    ''' is ignored.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            Try
                cmdOK = Nothing
                cmdApply = Nothing
                cmdCancel = Nothing
                chkRefManual = Nothing
                chkEnableHoldForm = Nothing
                chkLossTestAtoB = Nothing
                chkLossTestBtoA = Nothing
                chkORLTestAtA = Nothing
                chkORLTestAtB = Nothing
                chkKeepSourceOn = Nothing
                optRefLocal = Nothing
                optRefRemote = Nothing
                optDualWavelength = Nothing
                optSingleWavelength1st = Nothing
                optSingleWavelength2nd = Nothing
                cboWavelength1 = Nothing
                cboWavelength2 = Nothing
                mpgSections = Nothing
                Frame2 = Nothing
                Frame3 = Nothing
                Frame4 = Nothing
                Frame5 = Nothing
                Frame6 = Nothing
                Label1 = Nothing
                Label2 = Nothing
                Label33 = Nothing
                Label34 = Nothing
                lblDualLambda = Nothing
                frmThis = Nothing
                Application.Run("DestroyForm", ModNum)
            Catch ex As Exception

            End Try
        End If
    End Sub
#End Region

End Class
End Namespace
