Imports Microsoft.Vbe.Interop
Imports Excel = Microsoft.Office.Interop.Excel

Namespace LorraTra
''' <summary>
''' This form collects the test directions, reference source, wavelengths, hold and source options.
''' It exposes them as public fields that Apply sets once its checks pass.
''' </summary>
Public Class frmTestSetup

    Implements IDisposable

    Public Canceled As Boolean

    Public TerminalAName As String 'The two terminal names for H and L file storage
    Public TerminalBName As String

    ''' <summary>
    ''' RevalDirections stores the loss choice in the units digit (0 both, 1 A to B, 2 B to A, 3
    ''' none) and the ORL choice in the tens digit (0 none, 1 at A, 2 at B, 3 both). The value 3
    ''' with tens 0 is never stored.
    ''' </summary>
    Public TestDirection As Integer '0= no data, 1=A, 2=B, 3=A&B,10=No Data for B-A
    Public MeterRefLocation As Integer 'related to REF format. 0=no Ref otherwise TestDirection=MeterRefLocation+10*TestDirection, indicating REF at A, REF at B, REF at B for data from A etc
    Public ConnectedMeter As Integer 'Gives meter direction for preceeding: 0=Connected to A only, 1=B only, 2=both
    Public UseLossReading As Boolean 'This will be True if either 1) user selects dual direction or 2) user selects single direction external ref
    Public UseReference As Boolean 'This is True if this is the dual meter and Ref conditions are Remote or this is single meter with Local Ref
    Public UseORLReading As Boolean 'This is True if this direction has ORL data
    Public EnableRemoteHold As Boolean 'Allow result storage in Hold Memory
    Public KeepSourceOn As Boolean 'Stops source from turning off during idle time
    Public LambdaSet As String 'User selected test wavelength set.  
    Public TestWavelengths As Integer '0=Dual, 1=Lambda1, 2=Lambda2.
    Public Lambda1 As Integer
    Public Lambda2 As Integer
    Private FibreMode1 As String
    Private FibreMode2 As String
    Private Const ModNum As Integer = 12


#Region " Form Generated Definitions "
    Private Frame2 As Forms.Frame
    Private Frame3 As Forms.Frame
    Private Frame4 As Forms.Frame
    Private Frame5 As Forms.Frame
    Private Frame6 As Forms.Frame
    Private Label1 As Forms.Label
    Private Label2 As Forms.Label
    Private Label33 As Forms.Label
    Private Label34 As Forms.Label
    Private lblDualLambda As Forms.Label
    Private WithEvents frmThis As Forms.UserForm

    Private WithEvents cmdOK As Forms.CommandButton
    Private WithEvents cmdApply As Forms.CommandButton
    Private WithEvents cmdCancel As Forms.CommandButton
    Private WithEvents chkRefManual As Forms.CheckBox
    Private WithEvents chkEnableHoldForm As Forms.CheckBox
    Private WithEvents chkLossTestAtoB As Forms.CheckBox
    Private WithEvents chkLossTestBtoA As Forms.CheckBox
    Private WithEvents chkORLTestAtA As Forms.CheckBox
    Private WithEvents chkORLTestAtB As Forms.CheckBox
    Private WithEvents chkKeepSourceOn As Forms.CheckBox
    Private WithEvents cboWavelength1 As Forms.ComboBox
    Private WithEvents cboWavelength2 As Forms.ComboBox
    Private WithEvents optRefLocal As Forms.OptionButton
    Private WithEvents optRefRemote As Forms.OptionButton
    Private WithEvents optDualWavelength As Forms.OptionButton
    Private WithEvents optSingleWavelength1st As Forms.OptionButton
    Private WithEvents optSingleWavelength2nd As Forms.OptionButton
    Private WithEvents mpgSections As Forms.MultiPage
#End Region
    Private Function ValidateRefLogic() As Boolean
        Dim FullCode As Integer
        Dim LossDirection As Integer
        Dim ORLDirection As Integer
        ' The flags are reset so that nothing survives from an earlier Apply. UseORLReading needs
        ' no reset because the second Select always assigns it.
        ValidateRefLogic = False
        UseReference = False 'This will be true if Ref is coming in from RS232 or Aux
        UseLossReading = False
        ' ConnectedMeter is read here but never set by this form, so the caller must set it before
        ' Apply. For example, ConnectedMeter 2 with a remote reference (2) gives 22.
        FullCode = 10 * ConnectedMeter + MeterRefLocation
        ' This splits TestDirection back into its two digits. For example, 21 gives loss code 1
        ' and ORL code 2.
        LossDirection = TestDirection Mod 10
        ORLDirection = TestDirection \ 10
        Select Case LossDirection
            '********Code is 10*(ConnectedMeter)+(MeterRefLocation)**************
            Case 1 'A to B loss and optional ref or for Dual meter without A LossTest, make sure there is no bad reading in A loss
                Select Case FullCode
                    Case 10 'No reading possible
                        UseReference = False
                        UseLossReading = False
                    Case 11 'Ref at A only
                        UseReference = False
                        UseLossReading = False
                    Case 12 'Ref at B only
                        UseReference = True
                        UseLossReading = False
                    Case 20 'No ref but valid loss at A
                        UseReference = False
                        UseLossReading = True
                    Case 21 'Valid ref and loss data at A
                        UseReference = True
                        UseLossReading = True
                    Case 22
                        UseReference = False
                        UseLossReading = True
                    Case 13, 14, 15, 16, 17, 18, 19 'Unused since jacket end-cap.
                    Case Else
                End Select
            Case 2
                Select Case FullCode
                    '********Code is 10*(ConnectedMeter)+(MeterRefLocation)*****************
                    Case 10 'No ref but valid loss at B
                        UseReference = False
                        UseLossReading = True
                    Case 11 'Valid ref and loss data at B
                        UseReference = True
                        UseLossReading = True
                    Case 12 'No ref but valid loss at B
                        UseReference = False
                        UseLossReading = True
                    Case 13, 14, 15, 16, 17, 18, 19 'Unused since jacket end-cap.
                    Case 20 'No reading possible
                        UseReference = False
                        UseLossReading = False
                    Case 21 'Ref at A only
                        UseReference = False
                        UseLossReading = False
                    Case 22
                        UseReference = True
                        UseLossReading = False
                    Case Else
                End Select
            ' Both loss directions are tested. The loss reading is always used, and the reference
            ' is used for any chosen location whatever ConnectedMeter is.
            Case 0
                UseLossReading = True
                If MeterRefLocation <> 0 Then UseReference = True
            ' Loss code 3 means no loss test, so the result depends on the ORL reading alone.
            Case Else
                UseLossReading = False
                UseReference = False
        End Select
        '********Code is 10*(ConnectedMeter)+(ORLDirection)*******************************
        FullCode = 10 * ConnectedMeter + ORLDirection
        Select Case FullCode
            Case 10 'Connected to A only with A to B testing.  No ORL reading
                UseORLReading = False
            Case 11 'Connected to A only with B to A testing.  ORL at A
                UseORLReading = True
            Case 12
                UseORLReading = False
            Case 13
                UseORLReading = True
            Case 20 'Connected to both with A to B testing.  Only scattered light from B.  No ORL at A
                UseORLReading = False
            Case 21 'Connected to both with B to A testing.  Only scattered light from A.  No ORL at B
                UseORLReading = False
            Case 22 'Connected to both with both tests.  Good ORL at A and B
                UseORLReading = True
            Case 23 'Connected to both with both tests.  Good ORL at A and B
                UseORLReading = True
            Case Else
                UseORLReading = False
        End Select
        ' Any single usable reading is enough. The flags stay set even when False is returned.
        If (UseORLReading Or UseLossReading Or UseReference) Then ValidateRefLogic = True
    End Function
    Private Function RevalDirections()
        Dim LossDirection As Integer
        Dim ORLDirection As Integer
        If (chkLossTestAtoB.Value = True) And (chkLossTestBtoA.Value = True) Then
            LossDirection = 0
        ElseIf (chkLossTestAtoB.Value = True) And (chkLossTestBtoA.Value = False) Then
            LossDirection = 1
        ElseIf (chkLossTestAtoB.Value = False) And (chkLossTestBtoA.Value = True) Then
            LossDirection = 2
        Else
            LossDirection = 3
        End If
        If (chkORLTestAtA.Value = True) And (chkORLTestAtB.Value = False) Then
            ORLDirection = 1
        ElseIf (chkORLTestAtA.Value = False) And (chkORLTestAtB.Value = True) Then
            ORLDirection = 2
        ElseIf (chkORLTestAtA.Value = True) And (chkORLTestAtB.Value = True) Then
            ORLDirection = 3
        Else
            ORLDirection = 0
        End If
        If (LossDirection = 3 And ORLDirection = 0) Then 'Invalid combination
            RevalDirections = False
        Else
            RevalDirections = True
            ' For example, A to B loss with ORL at B gives 1 + 10 * 2 = 21. When no test is
            ' ticked, TestDirection keeps its last valid value.
            TestDirection = LossDirection + 10 * ORLDirection
        End If
    End Function
    ''' <summary>
    ''' The result is ignored here so that TestDirection follows each valid combination as boxes
    ''' change. An empty selection is reported only on Apply.
    ''' </summary>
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
    ''' <summary>
    ''' Apply tests chkRefManual first, so while it is ticked the location options are ignored even
    ''' if one is still selected.
    ''' </summary>
    Private Sub chkRefManual_Click() Handles chkRefManual.Click
        If chkRefManual.Value <> False Then
            optRefLocal.Enabled = False
            optRefRemote.Enabled = False
        Else
            optRefLocal.Enabled = True
            optRefRemote.Enabled = True
        End If
    End Sub
    Private Sub cmdApply_Click() Handles cmdApply.Click
        'Compares the Current Meter condition with the option buttons in Option Mode. and 
        ' Current Meter  Connection   Option Button     Meter reference code
        ' Reference A(0) Both(1)
        MeterRefLocation = 0
        If chkRefManual.Value <> False Then
            MeterRefLocation = 0
        ElseIf optRefLocal.Value = True Then
            MeterRefLocation = 1
        ElseIf optRefRemote.Value = True Then
            MeterRefLocation = 2
        End If
        ' The last true option wins. If none is selected, TestWavelengths keeps its previous
        ' value.
        If optSingleWavelength1st.Value = True Then
            TestWavelengths = 1
        End If
        If optSingleWavelength2nd.Value = True Then
            TestWavelengths = 2
        End If
        If optDualWavelength.Value = True Then
            TestWavelengths = 0
        End If
        ' Val reads only leading digits, so "1310nm" gives 1310. Text with no leading number gives
        ' 0, which keeps the previous lambda.
        If Val(cboWavelength1.Text) > 0 Then
            Lambda1 = Val(cboWavelength1.Text)
        End If
        If Val(cboWavelength2.Text) > 0 Then
            Lambda2 = Val(cboWavelength2.Text)
        End If
        ' This must run before ValidateRefLogic, which reads the TestDirection it sets.
        If Not RevalDirections() Then
            MsgBox("At least one test direction must be enabled", vbOKOnly)
            Canceled = True
            Exit Sub
        End If
        If Not ValidateRefLogic() Then 'Stopgap tests in ValidateRefLogic for parameter validity and other considerations(States future program intentions. Perform no post-checking)
            MsgBox("There is no useful data from this meter", vbOKOnly)
            Canceled = True
            Exit Sub
        End If
        ' These are stored only after both checks pass. A failed Apply has already updated the
        ' reference location, wavelengths and lambdas but leaves these two unchanged.
        EnableRemoteHold = chkEnableHoldForm.Value
        KeepSourceOn = chkKeepSourceOn.Value
        Canceled = False
    End Sub
    Private Sub cmdCancel_Click() Handles cmdCancel.Click
        ' Cancel leaves every setting as it was and does not set Canceled.
        Me.Dispose()
    End Sub
    Private Sub cmdOK_Click() Handles cmdOK.Click
        Call cmdApply_Click()
        ' OK closes the form only while Canceled is False. Apply sets it False only after every
        ' check passes and True when one fails, so a failed Apply keeps the form open.
        If Canceled Then
            Exit Sub
        Else
            Dispose()
        End If
    End Sub

    'Below is the use of macro to facilitate the Handles of the controls. It appears unstable and therefore error-trapped
    'The disadvantage to the ")" method is that it does not create named links but calls the macro each time and
    'references the index to the controls collection 
    Private Sub ConnectHandler()
        Dim i As Integer
        Dim strCtrl As String
        Try
            With frmThis 'Load any control of known type into variable and then combine Handles to it.)
                For i = 1 To .Controls.Count
                    ' The Controls collection is zero-based while the loop runs from 1.
                    strCtrl = .Controls.Item(i - 1).Name
                    'See if control types that are important in more than one statement below otherwise, see Select below
                    Select Case strCtrl
                        Case "cmdOK"
                            ' Assigning to a WithEvents field attaches its Handles methods.
                            ' Controls not returned here never raise the click handlers.
                            cmdOK = Application.Run("FormButton", ModNum, strCtrl)
                        Case "cmdApply"
                            cmdApply = Application.Run("FormButton", ModNum, strCtrl)
                        Case "cmdCancel"
                            cmdCancel = Application.Run("FormButton", ModNum, strCtrl)
                        Case "chkRefManual"
                            chkRefManual = Application.Run("FormCheckbox", ModNum, strCtrl)
                        Case "chkEnableHoldForm"
                            chkEnableHoldForm = Application.Run("FormCheckbox", ModNum, strCtrl)
                        Case "chkLossTestAtoB"
                            chkLossTestAtoB = Application.Run("FormCheckbox", ModNum, strCtrl)
                        Case "chkLossTestBtoA"
                            chkLossTestBtoA = Application.Run("FormCheckbox", ModNum, strCtrl)
                        Case "chkORLTestAtA"
                            chkORLTestAtA = Application.Run("FormCheckbox", ModNum, strCtrl)
                        Case "chkORLTestAtB"
                            chkORLTestAtB = Application.Run("FormCheckbox", ModNum, strCtrl)
                        Case "chkKeepSourceOn"
                            chkKeepSourceOn = Application.Run("FormCheckbox", ModNum, strCtrl)
                        Case "optRefLocal"
                            optRefLocal = Application.Run("FormOptionButton", ModNum, strCtrl)
                        Case "optRefRemote"
                            optRefRemote = Application.Run("FormOptionButton", ModNum, strCtrl)
                        Case "optDualWavelength"
                            optDualWavelength = Application.Run("FormOptionButton", ModNum, strCtrl)
                        Case "optSingleWavelength1st"
                            optSingleWavelength1st = Application.Run("FormOptionButton", ModNum, strCtrl)
                        Case "optSingleWavelength2nd"
                            optSingleWavelength2nd = Application.Run("FormOptionButton", ModNum, strCtrl)
                        Case "cboWavelength1"
                            cboWavelength1 = Application.Run("FormCombo", ModNum, strCtrl)
                        Case "cboWavelength2"
                            cboWavelength2 = Application.Run("FormCombo", ModNum, strCtrl)
                        ' Frames and labels are taken straight from the collection because no
                        ' events are handled for them.
                        Case "mpgSections" : mpgSections = .Controls.Item(i - 1)
                        Case "Frame2" : Frame2 = .Controls.Item(i - 1)
                        Case "Frame3" : Frame3 = .Controls.Item(i - 1)
                        Case "Frame4" : Frame4 = .Controls.Item(i - 1)
                        Case "Frame5" : Frame5 = .Controls.Item(i - 1)
                        Case "Frame6" : Frame6 = .Controls.Item(i - 1)
                        Case "Label1" : Label1 = .Controls.Item(i - 1)
                        Case "Label2" : Label2 = .Controls.Item(i - 1)
                        Case "Label33" : Label33 = .Controls.Item(i - 1)
                        Case "Label34" : Label34 = .Controls.Item(i - 1)
                        Case "lblDualLambda" : lblDualLambda = .Controls.Item(i - 1)
                    End Select
                Next i
            End With
        Catch ex As Exception
        End Try
    End Sub
    Public Sub Show()
        ' Handlers are connected before the form is shown, so the first click already reaches this
        ' class.
        ConnectHandler()
        Call Application.Run("ShowForm", ModNum)
    End Sub
    Public Sub New(ByVal app As Excel.Application)
        Application = app
        'UserForm is a class in .NET, but VBA Userform is a Collection. Therefore, cannot set the property.
        'Therefore, the VBA transpation for UF property = new Userform in inapproprate. The call to NewForm
        'accomplishes the same thing
        'In order to create the VBAform, use:  VBAform = Application.run("NewForm",ModNum)
        'However, if the new form is created in the original class (say in RacalCommand), then it is not
        'available in other classes. Therefore, it is probably reasonable to keep creating the form in the UI forms
        'Therefore, don't keep the initialization code because it is always executed.  Therefore:
        frmThis = CType(Application.Run("NewForm", ModNum), Forms.UserForm)
    End Sub

#Region " IDisposable Support "
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) below.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            Try
                'Null all form object references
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
                ' The form is destroyed after all references are released. Errors are swallowed so
                ' Dispose never throws, from Cancel or OK.
                Application.Run("DestroyForm", ModNum)
            Catch ex As Exception
            End Try
        End If
    End Sub
#End Region

End Class
End Namespace
