Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices

Namespace TorreLin

    ''' <summary>
    ''' Wraps a host-created Forms 2.0 form. Every form action goes through host macros called with
    ''' ModNum, and the chosen settings are left in the public fields for the caller to read.
    ''' </summary>
    Public Class frmTestSetup
        Implements IDisposable
'Form code begins here

        Private WithEvents frmThis As Microsoft.Vbe.Interop.Forms.UserForm
        Private WithEvents cmdOK As Microsoft.Vbe.Interop.Forms.CommandButton
        Private WithEvents cmdApply As Microsoft.Vbe.Interop.Forms.CommandButton
        Private WithEvents cmdCancel As Microsoft.Vbe.Interop.Forms.CommandButton
        Private WithEvents chkRefManual As Microsoft.Vbe.Interop.Forms.CheckBox
        Private WithEvents chkEnableHoldForm As Microsoft.Vbe.Interop.Forms.CheckBox
        Private WithEvents chkLossTestAtoB As Microsoft.Vbe.Interop.Forms.CheckBox
        Private WithEvents chkLossTestBtoA As Microsoft.Vbe.Interop.Forms.CheckBox
        Private WithEvents chkORLTestAtA As Microsoft.Vbe.Interop.Forms.CheckBox
        Private WithEvents chkORLTestAtB As Microsoft.Vbe.Interop.Forms.CheckBox
        Private WithEvents chkKeepSourceOn As Microsoft.Vbe.Interop.Forms.CheckBox
        Private WithEvents optRefLocal As Microsoft.Vbe.Interop.Forms.OptionButton
        Private WithEvents optRefRemote As Microsoft.Vbe.Interop.Forms.OptionButton
        Private WithEvents optDualWavelength As Microsoft.Vbe.Interop.Forms.OptionButton
        Private WithEvents optSingleWavelength1st As Microsoft.Vbe.Interop.Forms.OptionButton
        Private WithEvents optSingleWavelength2nd As Microsoft.Vbe.Interop.Forms.OptionButton
        Private WithEvents cboWavelength1 As Microsoft.Vbe.Interop.Forms.ComboBox
        Private WithEvents cboWavelength2 As Microsoft.Vbe.Interop.Forms.ComboBox
        Private WithEvents mpgSections As Microsoft.Vbe.Interop.Forms.MultiPage

        ''' <summary>
        ''' Every host macro call for this form passes this number, so NewForm, ShowForm,
        ''' DestroyForm and the control lookups must all use the same value.
        ''' </summary>
        Private Const ModNum As Integer = 12

'Public properties
        Public Canceled As Boolean
        Public TerminalAName As String
        Public TerminalBName As String
        ''' <summary>
        ''' Ones digit is the loss choice (0 both, 1 A to B, 2 B to A, 3 none). Tens digit is the
        ''' ORL choice (0 none, 1 at A, 2 at B, 3 both). For example, both loss directions with ORL
        ''' at both ends gives 30.
        ''' </summary>
        Public TestDirection As Integer
        ''' <summary>
        ''' 0 manual, 1 local, 2 remote, as set by cmdApply.
        ''' </summary>
        Public MeterRefLocation As Integer
        ''' <summary>
        ''' Read but never assigned in this class, so the caller must set it before Apply. In
        ''' ValidateRefLogic a value other than 1 or 2 matches no case, so only the both-directions
        ''' loss branch can set a flag.
        ''' </summary>
        Public ConnectedMeter As Integer
        Public UseLossReading As Boolean
        Public UseReference As Boolean
        Public UseORLReading As Boolean
        Public EnableRemoteHold As Boolean
        Public KeepSourceOn As Boolean
        Public LambdaSet As String
        ''' <summary>
        ''' 0 dual, 1 first wavelength only, 2 second wavelength only.
        ''' </summary>
        Public TestWavelengths As Integer
        Public Lambda1 As Integer
        Public Lambda2 As Integer

        Private FibreMode1 As String
        Private FibreMode2 As String

'Private objects for controls referenced dynamically
        Private Frame2 As Microsoft.Vbe.Interop.Forms.Frame
        Private Frame3 As Microsoft.Vbe.Interop.Forms.Frame
        Private Frame4 As Microsoft.Vbe.Interop.Forms.Frame
        Private Frame5 As Microsoft.Vbe.Interop.Forms.Frame
        Private Frame6 As Microsoft.Vbe.Interop.Forms.Frame
        Private Label1 As Microsoft.Vbe.Interop.Forms.Label
        Private Label2 As Microsoft.Vbe.Interop.Forms.Label
        Private Label33 As Microsoft.Vbe.Interop.Forms.Label
        Private Label34 As Microsoft.Vbe.Interop.Forms.Label
        Private lblDualLambda As Microsoft.Vbe.Interop.Forms.Label


        ''' <summary>
        ''' Sets UseReference, UseLossReading and UseORLReading from TestDirection, MeterRefLocation
        ''' and ConnectedMeter. It returns True if at least one of them is set.
        ''' </summary>
        Private Function ValidateRefLogic() As Boolean
'Create a private function to manipulate boolean flags to
'determine which readings should be used

            Dim LossDirection, Combination, ORLDirection As Integer
            Dim result As Boolean

            'Initialize values
            UseReference = False
            ' Cleared first so flags from an earlier Apply do not survive when no case below
            ' matches. UseORLReading needs no reset because its Select always assigns it.
            UseLossReading = False
            result = False

            'Which meter is connected to which port?
            '0 means undefined
            '1 means A port
            '2 means B port
            Combination = (10 * ConnectedMeter) + MeterRefLocation
            LossDirection = TestDirection Mod 10
            ' The tens digit of TestDirection holds the ORL choice.
            ORLDirection = TestDirection \ 10


        'Managing best choices of test...
            If LossDirection = 1 Then      'Test from A to B.  B is remote
                Select Case Combination
                    Case Is = 10 'Reference from remote, loss from remote
                        UseReference = False
                        UseLossReading = False
                    Case Is = 11 'Reference from remote, loss from A remote
                        UseReference = False
                        UseLossReading = False
                    Case Is = 12 'Reference from remote, loss from Local
                        UseReference = True
                        UseLossReading = False
                    Case Is = 20 'Reference from A remote, loss from remote
                        UseReference = False
                        UseLossReading = True
                    Case Is = 21 'Reference from A remote, loss from Local
                        UseReference = True
                        UseLossReading = True
                    Case Is = 22
                        UseReference = False
                        UseLossReading = True
                    ' These match but set nothing, so both flags stay False. cmdApply only
                    ' produces MeterRefLocation 0 to 2, so they are reached only if the field is
                    ' set from outside.
                    Case Is = 13, 14, 15, 16, 17, 18, 19
                End Select
'A local, B remote - test from A to B from an A local reference
            ElseIf LossDirection = 2 Then      'Test from B to A - A is local and B is remote
                Select Case Combination
                    Case Is = 10 'Reference from remote, loss from B remote
                        UseReference = False
                        UseLossReading = True
                    Case Is = 11 'Reference from remote, loss from A remote
                        UseReference = True
                        UseLossReading = True
                    Case Is = 12 'Reference from Local, loss from remote
                        UseReference = False
                        UseLossReading = True
                    Case Is = 20 'A remote, B local
                        UseReference = False
                        UseLossReading = False
                    Case Is = 21 'A remote, B local
                        UseReference = False
                        UseLossReading = False
                    Case Is = 22
                        UseReference = True
                        UseLossReading = False
                    Case Is = 13, 14, 15, 16, 17, 18, 19
                End Select
            ElseIf LossDirection = 0 Then 'Both loss directions are tested
                UseLossReading = True
                ' A manual reference (0) leaves UseReference False even though loss is read.
                If MeterRefLocation = 0 Then
                Else
                    UseReference = True
                End If
            Else
                ' Ones digit 3 means no loss direction is ticked, so only ORL can make the setup
                ' valid.
                UseLossReading = False
                UseReference = False
            End If


            'Time to manage the ORL test setups
            Combination = (10 * ConnectedMeter) + ORLDirection
            ' Here Combination is 10 * ConnectedMeter + the ORL digit. ORL is used only when the
            ' ticked ORL ends include the meter's end (meter 1 with digit 1 or 3, meter 2 with digit
            ' 2 or 3). Digit 0 never uses ORL.
            Select Case Combination
                Case Is = 10 'Local meter at A, no ORL Readings
                    UseORLReading = False
                Case Is = 11 'Local meter at A, ORL's at A
                    UseORLReading = True
                Case Is = 12 'Local meter at B, no ORL Readings
                    UseORLReading = False
                Case Is = 13 'Local meter at B, ORL's at B
                    UseORLReading = True
                Case Is = 20 'Remote meter at A, no ORL Readings
                    UseORLReading = False
                Case Is = 21 'Remote meter at A, no ORL Readings
                    UseORLReading = False
                Case Is = 22 'Remote meter at B, ORL's at A
                    UseORLReading = True
                Case Is = 23 'Remote meter at B, ORL's at B
                    UseORLReading = True
                Case Else
                    UseORLReading = False
            End Select

            'It's pretty much possible someone can make a series of
            'invalid selection, so we'll return a value to the main
            'setup module to determine if this selection is valid and
            'if not, tell the user what to do.
            If UseORLReading Or UseLossReading Or UseReference Then
                result = True
            End If

            Return result

        End Function

        ''' <summary>
        ''' Encodes the four direction checkboxes into TestDirection. It returns False only when
        ''' nothing at all is ticked, and in that case TestDirection keeps its previous value.
        ''' </summary>
        Private Function RevalDirections()
'Manage the test directions and make sure they are not all disabled

            Dim LossDirection, ORLDirection As Integer
            Dim Valid As Object


            'Evaluate true/false conditions for test directions
            'First manage the A--->B or B---->A combinations
            'What if somehow both directions are selected?
            'Does this cause a problem to the ValidateRefSetup code?
            'No, it does not.  Loss measurements only care about
            'direction of fibre in relation to the connected meters, not
            'the test direction.
            'All we care about are those situations where the loss result
            'either contains reference information or information contained
            'within the measurement.
            If (chkLossTestAtoB.Value = True) And (chkLossTestBtoA.Value = True) Then
                LossDirection = 0      'Both directions enabled
            ElseIf (chkLossTestAtoB.Value = True) And (chkLossTestBtoA.Value = False) Then
                LossDirection = 1      'A to B enabled
            ElseIf (chkLossTestAtoB.Value = False) And (chkLossTestBtoA.Value = True) Then
                LossDirection = 2      'B to A enabled
            Else
                LossDirection = 3      'Both directions disabled
            End If


            ' The encoding here is the reverse of LossDirection: 0 means none and 3 means both.
            ' ValidateRefLogic depends on both encodings as they stand.
            If (chkORLTestAtA.Value = True) And (chkORLTestAtB.Value = False) Then
                ORLDirection = 1      'Test at A selected
            ElseIf (chkORLTestAtA.Value = False) And (chkORLTestAtB.Value = True) Then
                ORLDirection = 2      'Test at B selected
            ElseIf (chkORLTestAtA.Value = True) And (chkORLTestAtB.Value = True) Then
                ORLDirection = 3      'Tests at A and B enabled
            Else
                ORLDirection = 0      'Both directions disabled
            End If


            If LossDirection = 3 And ORLDirection = 0 Then
                Valid = False
            Else
                ' For example, A to B loss with ORL at B gives 1 + 2 * 10 = 21. ValidateRefLogic
                ' splits this back with Mod 10 and \ 10.
                Valid = True
                'Some value in evaluating the 100 digit
                TestDirection = LossDirection + (ORLDirection * 10)
            End If

            Return Valid

        End Function

        Private Sub chkLossTestAtoB_Click() Handles chkLossTestAtoB.Click
            ' Rerun on every toggle so TestDirection tracks the boxes. The return value is ignored
            ' here and only checked on Apply.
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
        'Usability issue - reference location manually set or not?
            If chkRefManual.Value <> False Then
                ' With a manual reference, cmdApply ignores these options and stores 0.
                optRefLocal.Enabled = False
                optRefRemote.Enabled = False
            Else
                optRefLocal.Enabled = True
                optRefRemote.Enabled = True
            End If
        End Sub


        Private Sub cmdApply_Click() Handles cmdApply.Click
'Apply all settings from this form
'Save all changes before exiting
'This is the location where data entry validation should occur
'Case 1 - refloc control

            'What is the reference meter location?
            'MeterRefLocation is defined in this section
            MeterRefLocation = 0
            ' Manual takes precedence over the options. If none of the three is set, the location
            ' stays 0.
            If chkRefManual.Value <> False Then
                MeterRefLocation = 0 'Set to manual reference
            ElseIf optRefLocal.Value = True Then
                MeterRefLocation = 1 'Set to local
            ElseIf optRefRemote.Value = True Then
                MeterRefLocation = 2 'Set to remote
            End If

            'How many wavelength will we be testing?
            If optSingleWavelength1st.Value = True Then TestWavelengths = 1
            ' If no option is set, TestWavelengths keeps its previous value.
            If optSingleWavelength2nd.Value = True Then TestWavelengths = 2
            If optDualWavelength.Value = True Then TestWavelengths = 0

            ' Val reads leading digits, so "1310nm" gives 1310. Empty, non-numeric or non-positive
            ' text leaves the previous wavelength.
            If Val(cboWavelength1.Text) > 0 Then
                Lambda1 = Val(cboWavelength1.Text)
            End If

            If Val(cboWavelength2.Text) > 0 Then
                Lambda2 = Val(cboWavelength2.Text)
            End If


            'Ensure at least one test direction is enabled
            If Not RevalDirections() Then
                ' Settings stored above stay changed even though Apply stops here, and Canceled is
                ' set so that OK keeps the form open.
                MsgBox("At least one test direction must be enabled")
                Canceled = True
                Exit Sub
            End If


            'TestDirection defined in this section
            'Check boolean switches and manage exceptions
            'Exception cases:
            If Not ValidateRefLogic() Then
                ' This check depends on TestDirection from RevalDirections just above and
                ' MeterRefLocation set earlier, so the order must stay.
                MsgBox("There is no useful data from this meter")
                Canceled = True
                Exit Sub
            End If


            'If all of the above managed, proceed to assign variables
            'and settings, make inactive.
            'Assign additional local variables
            EnableRemoteHold = chkEnableHoldForm.Value
            KeepSourceOn = chkKeepSourceOn.Value

            ' Set only after every check has passed.
            Canceled = False

        End Sub


        Private Sub cmdCancel_Click() Handles cmdCancel.Click
            ' Closes without applying, so the public fields keep whatever they last held.
            Dispose()
        End Sub

        Private Sub cmdOK_Click() Handles cmdOK.Click
            ' Applies first so the public fields hold the chosen values before the form is
            ' destroyed.
            Call cmdApply_Click()

            If Canceled = True Then
                Exit Sub
            Else
                Call Dispose()
            End If
        End Sub

        Private Sub ConnectHandler()
            Dim i As Integer
            Dim strCtrl As String

            'Build forms and controls

            'Build the form
            Try
                ' The Controls collection is zero-based, hence i - 1.
                For i = 1 To frmThis.Controls.Count
                    strCtrl = frmThis.Controls.Item(i - 1).Name
                    Select Case strCtrl
                        ' Event-bearing controls are fetched through host macros by name so the
                        ' WithEvents fields get a usable reference. Any exception ends the loop,
                        ' and the remaining controls stay as they were.
                        Case "cmdOK" : cmdOK = General.Application.Run("FormButton", ModNum, strCtrl)
                        Case "cmdApply" : cmdApply = General.Application.Run("FormButton", ModNum, strCtrl)
                        Case "cmdCancel" : cmdCancel = General.Application.Run("FormButton", ModNum, strCtrl)

                        Case "chkRefManual" : chkRefManual = General.Application.Run("FormCheckbox", ModNum, strCtrl)
                        Case "chkEnableHoldForm" : chkEnableHoldForm = General.Application.Run("FormCheckbox", ModNum, strCtrl)
                        Case "chkLossTestAtoB" : chkLossTestAtoB = General.Application.Run("FormCheckbox", ModNum, strCtrl)
                        Case "chkLossTestBtoA" : chkLossTestBtoA = General.Application.Run("FormCheckbox", ModNum, strCtrl)
                        Case "chkORLTestAtA" : chkORLTestAtA = General.Application.Run("FormCheckbox", ModNum, strCtrl)
                        Case "chkORLTestAtB" : chkORLTestAtB = General.Application.Run("FormCheckbox", ModNum, strCtrl)
                        Case "chkKeepSourceOn" : chkKeepSourceOn = General.Application.Run("FormCheckbox", ModNum, strCtrl)

                        Case "optRefLocal" : optRefLocal = General.Application.Run("FormOptionButton", ModNum, strCtrl)
                        Case "optRefRemote" : optRefRemote = General.Application.Run("FormOptionButton", ModNum, strCtrl)
                        Case "optDualWavelength" : optDualWavelength = General.Application.Run("FormOptionButton", ModNum, strCtrl)
                        Case "optSingleWavelength1st" : optSingleWavelength1st = General.Application.Run("FormOptionButton", ModNum, strCtrl)
                        Case "optSingleWavelength2nd" : optSingleWavelength2nd = General.Application.Run("FormOptionButton", ModNum, strCtrl)

                        Case "cboWavelength1" : cboWavelength1 = General.Application.Run("FormCombo", ModNum, strCtrl)
                        Case "cboWavelength2" : cboWavelength2 = General.Application.Run("FormCombo", ModNum, strCtrl)

                        ' These controls raise no handled events and are taken straight from the
                        ' collection.
                        Case "mpgSections" : mpgSections = frmThis.Controls.Item(i - 1)

                        Case "Frame2" : Frame2 = frmThis.Controls.Item(i - 1)
                        Case "Frame3" : Frame3 = frmThis.Controls.Item(i - 1)
                        Case "Frame4" : Frame4 = frmThis.Controls.Item(i - 1)
                        Case "Frame5" : Frame5 = frmThis.Controls.Item(i - 1)
                        Case "Frame6" : Frame6 = frmThis.Controls.Item(i - 1)

                        Case "Label1" : Label1 = frmThis.Controls.Item(i - 1)
                        Case "Label2" : Label2 = frmThis.Controls.Item(i - 1)
                        Case "Label33" : Label33 = frmThis.Controls.Item(i - 1)
                        Case "Label34" : Label34 = frmThis.Controls.Item(i - 1)
                        Case "lblDualLambda" : lblDualLambda = frmThis.Controls.Item(i - 1)
                    End Select
                Next i
            Catch ex As Exception
'Frequently there are errors with multiple connection to the forms
'Should eliminate broken object references
            End Try

        End Sub

        ''' <summary>
        ''' Controls must be connected before ShowForm so they are bound when the user acts.
        ''' </summary>
        Public Sub Show()

            'Connect the form and event methods
            ConnectHandler()

            'Trigger a user activity to show
            General.Application.Run("ShowForm", ModNum)

        End Sub

#Region " Disposable Support "
        ' Do not change or add Overridable to these methods.
        ' Put cleanup code in Dispose(ByVal disposing As Boolean).
        Public Sub New(ByVal app As Microsoft.Office.Interop.Excel.Application)
            ' Set before NewForm, because that call goes through it.
            General.Application = app

            'Create the form
            frmThis = General.Application.Run("NewForm", ModNum)

        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean).
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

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

                    ' Runs after every reference is cleared. Errors here are swallowed, so Dispose
                    ' never throws.
                    General.Application.Run("DestroyForm", ModNum)

                Catch ex As Exception

                End Try

            End If
        End Sub

#End Region

    End Class
'Form Code Ends here

End Namespace
