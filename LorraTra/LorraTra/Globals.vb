' Plain data holders for user preferences and loss-test configuration, with no logic; other code
' fills and reads their public fields directly.
Namespace LorraTra

    ''' <summary>
    ''' The constructor only calls the base constructor, so numeric fields start at 0, booleans at
    ''' False and strings at Nothing.
    ''' </summary>
    Public Class PreferenceSettings

        'general
        Public SerialPort As Integer
        Public HideExcelBars As Boolean
        Public HideFormularBar As Boolean
        Public DisplaySheetTabs As Boolean
        Public ManualEntryPassword As String
        Public AutotestWait As Integer
        Public PrintFormulaSection As Boolean 'print formula data section
        Public ShowFormulaSection As Boolean 'show formula section
        Public PrintExtendedProject As Boolean 'print extended project section
        Public ShowExtendedProject As Boolean 'show extended project section
        Public AllowManualEntry As Boolean
        Public CheckShowBottomLogArea As Boolean
        Public SpeedScan As Integer

        Public Sub New()
            MyBase.New()
        End Sub
    End Class

    ''' <summary>
    ''' Loss-test options, with a nested settings block for each of two wavelengths.
    ''' </summary>
    Public Class LossTestingSettings
        Public TestDirections As Integer
        Public TestWavelengths As Integer
        Public RefLoc As Integer
        Public ConnectedMeter As Integer
        Public UseLossReading As Boolean
        Public UseReference As Boolean
        Public UseORLReading As Boolean
        Public ShowFormulaSec As Boolean
        Public ShowCableDetails As Boolean
        Public ShowProjectEx As Boolean
        Public EnableRemoteHold As Boolean
        Public KeepSourceOn As Boolean
        Public DataAreaLocked As Boolean
        ''' <summary>
        ''' Created with the outer object, so Wavelength1 and Wavelength2 are not Nothing unless
        ''' something reassigns them.
        ''' </summary>
        Public Wavelength1 As New WavelengthSettings
        Public Wavelength2 As New WavelengthSettings

        ''' <summary>
        ''' Per-wavelength pass/fail formula and limits, all stored as strings rather than numbers.
        ''' </summary>
        Public Class WavelengthSettings
            Public PassFailFormula As String
            Public SimpleLimit As String
            Public SimpleLimitR As String
            Public FA As String
            Public SL As String
            Public CL As String
            Public CR As String
            Public UA As String
            Public OL As String
        End Class
    End Class

End Namespace
