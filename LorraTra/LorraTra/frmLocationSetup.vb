' Wraps a host-built form where the user enters two terminal names, a fibre count and which
' terminal the meter is connected to, then turns that choice into flags saying whether reference
' and loss data can be used. The constructor stores the Excel application and gets the form from a
' host macro, and Show binds the named controls through further macros before displaying it. Apply
' copies the inputs into public fields and validates them, OK closes only when Apply succeeds, and
' Cancel closes at once. Callers must set TestDirection and MeterRefLocation beforehand, since
' validation reads them but this class never sets them.
Namespace LorraTra
Partial Public Class frmLocationSetup
    Implements IDisposable

#Region "Class Interface code"
#Region "Common Variables to Classes"
    ''' <summary>
    ''' Passed to each host macro this class runs, so the host knows which form is meant.
    ''' </summary>
    Private Const ModNum As Integer = 11
#End Region

#Region "Implementation Specific Interfaces"
#Region "Interface to AddIn routines"
    ''' <summary>
    ''' True after an Apply that failed validation and False after one that passed; Cancel leaves it
    ''' unchanged.
    ''' </summary>
    Public Canceled As Boolean
    Public Section As String
    Public MemoryCount As Long
    Public Wavelength1 As Integer
    Public Wavelength2 As Integer
    Public MemoryStartIndex As Long
    Public MemOrgType As Integer
    Public FibreCount As Integer
    Public FibreStartIndex As Integer
    Public DownloadNow As Boolean
    Public DownloadDirection As Integer
    Public TerminalAName As String
    Public TerminalBName As String
    ''' <summary>
    ''' Inputs for ValidateRefLogic; nothing in this class assigns them.
    ''' </summary>
    Public TestDirection As Integer
    Public MeterRefLocation As Integer
    ''' <summary>
    ''' Set by Apply from the combo, 1 for terminal A and 2 for terminal B.
    ''' </summary>
    Public ConnectedMeter As Integer
    ''' <summary>
    ''' Outputs of ValidateRefLogic, reset to False at the start of each call.
    ''' </summary>
    Public UseLossReading As Boolean
    Public UseReference As Boolean
    Public UseORLReading As Boolean
#End Region
#End Region
#End Region

    ''' <summary>
    ''' Form object returned by the NewForm macro; ConnectHandler enumerates its controls.
    ''' </summary>
    Private WithEvents frmThis As Microsoft.Vbe.Interop.Forms.UserForm

#Region "Form Controls"
    ''' <summary>
    ''' These handlers fire only once ConnectHandler has assigned the fields, which Show does.
    ''' </summary>
    Private WithEvents cmdOK As Microsoft.Vbe.Interop.Forms.CommandButton
    Private WithEvents cmdApply As Microsoft.Vbe.Interop.Forms.CommandButton
    Private WithEvents cmdCancel As Microsoft.Vbe.Interop.Forms.CommandButton
    Private WithEvents txtLocationAName As Microsoft.Vbe.Interop.Forms.TextBox
    Private WithEvents txtLocationBName As Microsoft.Vbe.Interop.Forms.TextBox
    Private WithEvents txtNoFibres As Microsoft.Vbe.Interop.Forms.TextBox
    Private WithEvents cboMeterLocation As Microsoft.Vbe.Interop.Forms.ComboBox
    Private mpgSections As Microsoft.Vbe.Interop.Forms.MultiPage
    Private Frame1 As Microsoft.Vbe.Interop.Forms.Frame
    Private Label33 As Microsoft.Vbe.Interop.Forms.Label
    Private Label32 As Microsoft.Vbe.Interop.Forms.Label
    Private Label24 As Microsoft.Vbe.Interop.Forms.Label
    Private Label25 As Microsoft.Vbe.Interop.Forms.Label
#End Region

    ''' <summary>
    ''' Works out the two flags from TestDirection and the packed meter/reference value, and returns
    ''' True when at least one is set. For example, direction 2 with meter at A and reference 1
    ''' gives 11, so both flags are True and the result is valid.
    ''' </summary>
    Private Function ValidateRefLogic() As Boolean
        Dim Combination As Integer
        Dim Valid As Boolean

        Valid = False
        UseReference = False
        UseLossReading = False

        ' With no selection (ListIndex -1), both flags stay False and validation fails.
        If cboMeterLocation.ListIndex >= 0 Then
            ' Combination packs both settings into two digits, so ConnectedMeter 2 with
            ' MeterRefLocation 1 gives 21. Values outside 10 to 22 match no case and leave both flags
            ' False, which fails validation.
            Combination = 10 * ConnectedMeter + MeterRefLocation
            If TestDirection = 1 Then
                Select Case Combination
                    Case 10
                        UseReference = False
                        UseLossReading = False
                    Case 11
                        UseReference = False
                        UseLossReading = False
                    Case 12
                        UseReference = True
                        UseLossReading = False
                    Case 20
                        UseReference = False
                        UseLossReading = True
                    Case 21
                        UseReference = True
                        UseLossReading = True
                    Case 22
                        UseReference = False
                        UseLossReading = True
                End Select
            ElseIf TestDirection = 2 Then
                ' This table is the direction 1 table with ConnectedMeter 1 and 2 swapped, so case
                ' 10 here matches case 20 there.
                Select Case Combination
                    Case 10
                        UseReference = False
                        UseLossReading = True
                    Case 11
                        UseReference = True
                        UseLossReading = True
                    Case 12
                        UseReference = False
                        UseLossReading = True
                    Case 20
                        UseReference = False
                        UseLossReading = False
                    Case 21
                        UseReference = False
                        UseLossReading = False
                    Case 22
                        UseReference = True
                        UseLossReading = False
                End Select
            Else
                ' Any other direction always uses the loss reading, so with a selection it always
                ' validates; the reference is used only for a nonzero MeterRefLocation.
                UseLossReading = True
                If MeterRefLocation <> 0 Then
                    UseReference = True
                End If
            End If
            If UseLossReading Or UseReference Then Valid = True
        End If
        ValidateRefLogic = Valid
    End Function

    Private Sub cmdApply_Click() Handles cmdApply.Click
        TerminalAName = txtLocationAName.Value
        TerminalBName = txtLocationBName.Value
        ' Val reads leading digits and gives 0 for text without them, so "12abc" becomes 12.
        FibreCount = Val(txtNoFibres.Value)
        ' No selection gives 0 here, but ValidateRefLogic rejects that case anyway.
        ConnectedMeter = cboMeterLocation.ListIndex + 1
        If Not ValidateRefLogic() Then
            MsgBox("There is no useful data from this meter")
            Canceled = True
            Exit Sub
        End If
        ' Canceled is set False only when validation passes, and True when it fails; cmdOK_Click
        ' reads it to decide whether to close.
        Canceled = False
    End Sub

    Private Sub cmdCancel_Click() Handles cmdCancel.Click
        ' Releases the form reference before the host macro destroys the form.
        frmThis = Nothing
        General.Application.Run("DestroyForm", ModNum)
    End Sub

    Private Sub cmdOK_Click() Handles cmdOK.Click
        ' Runs the full Apply, including its message, before deciding whether to close.
        Call cmdApply_Click()
        ' The dialog stays open only if Canceled is True after Apply.
        If Canceled Then Exit Sub
        frmThis = Nothing
        General.Application.Run("DestroyForm", ModNum)
    End Sub

    Private Sub txtNoFibres_Change() Handles txtNoFibres.Change
        ' Keeps FibreCount current while typing, not only on Apply.
        FibreCount = Val(txtNoFibres.Value)
    End Sub

    Private Sub txtLocationAName_Change() Handles txtLocationAName.Change
        ' Any error from refilling the combo is ignored, so the text change still goes through.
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
        ' Saved before Clear, which drops the current selection.
        Dim Chosen As Integer = cboMeterLocation.ListIndex
        cboMeterLocation.Clear()
        cboMeterLocation.AddItem(txtLocationAName.Value)
        cboMeterLocation.AddItem(txtLocationBName.Value)
        ' Restoring -1 keeps the list without a selection.
        cboMeterLocation.ListIndex = Chosen
    End Sub


#Region "Handler Maintenance"
    ''' <summary>
    ''' Buttons, text boxes and the combo come from host macros and go into WithEvents fields so
    ''' their handlers fire, while layout controls are taken straight from the collection. An error
    ''' stops the loop silently, so controls after it stay unbound.
    ''' </summary>
    Private Sub ConnectHandler()
        Try
            Dim Loop1 As Integer
            Dim Ctl As String
            For Loop1 = 1 To frmThis.Controls.Count
                ' The collection is zero-based, hence Loop1 - 1 for a loop that counts from 1.
                Ctl = frmThis.Controls.Item(Loop1 - 1).Name
                Select Case Ctl
                    Case "cmdOK"
                        cmdOK = General.Application.Run("FormButton", ModNum, Ctl)
                    Case "cmdApply"
                        cmdApply = General.Application.Run("FormButton", ModNum, Ctl)
                    Case "cmdCancel"
                        cmdCancel = General.Application.Run("FormButton", ModNum, Ctl)
                    Case "txtLocationAName"
                        txtLocationAName = General.Application.Run("FormTextbox", ModNum, Ctl)
                    Case "txtLocationBName"
                        txtLocationBName = General.Application.Run("FormTextbox", ModNum, Ctl)
                    Case "txtNoFibres"
                        txtNoFibres = General.Application.Run("FormTextbox", ModNum, Ctl)
                    Case "cboMeterLocation"
                        cboMeterLocation = General.Application.Run("FormCombo", ModNum, Ctl)
                    Case "mpgSections"
                        mpgSections = frmThis.Controls.Item(Loop1 - 1)
                    Case "Frame1"
                        Frame1 = frmThis.Controls.Item(Loop1 - 1)
                    Case "Label33"
                        Label33 = frmThis.Controls.Item(Loop1 - 1)
                    Case "Label32"
                        Label32 = frmThis.Controls.Item(Loop1 - 1)
                    Case "Label24"
                        Label24 = frmThis.Controls.Item(Loop1 - 1)
                    Case "Label25"
                        Label25 = frmThis.Controls.Item(Loop1 - 1)
                End Select
            Next Loop1
        Catch EX As Exception
        End Try
    End Sub
#End Region

#Region "Form Maintenance"
    Public Sub Show()
        ' Binding must come before ShowForm, or the buttons would not be handled while the form is
        ' shown.
        ConnectHandler()
        General.Application.Run("ShowForm", ModNum)
    End Sub

    Public Sub New(ByVal app As Microsoft.Office.Interop.Excel.Application)
        ' Stored in the shared General.Application, which every Run call in this class uses.
        General.Application = app
        frmThis = CType(General.Application.Run("NewForm", ModNum), Microsoft.Vbe.Interop.Forms.UserForm)
    End Sub

#Region "IDisposable Support"
    ' IDisposable
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        ' No finalizer work is needed once disposal has run.
        GC.SuppressFinalize(Me)
    End Sub

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Drops every control and form reference, then has the host destroy the form; any error is
        ' ignored.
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
#End Region

End Class
End Namespace
