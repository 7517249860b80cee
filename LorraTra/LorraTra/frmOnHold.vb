' A modal dialog for clearing a hold: the caller shows it, then reads Canceled (set by the cancel
' button) and EnableRemoteHold (copied from the checkbox by the clear-hold button) once it closes.
Imports System.IO
Imports System.Globalization

Namespace LorraTra
Public Class frmOnHold

    Public Canceled As Boolean
    Public EnableRemoteHold As Boolean

    Private Sub frmOnHold_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strAssemblyLocation As String
        Dim MyCulture As CultureInfo

        strAssemblyLocation = System.Reflection.Assembly.GetExecutingAssembly.Location
        MyCulture = CultureInfo.CurrentUICulture
        ' When no subfolder named after the UI culture's two-letter language code sits beside the
        ' assembly, the captions come from General.LegacyError entries 1 to 5 of 1029031.
        If (Not (System.IO.Directory.Exists(Path.GetDirectoryName(strAssemblyLocation) & "\" & MyCulture.TwoLetterISOLanguageName))) Then
            Me.Text = General.LegacyError(1029031, 1)
            Me.Label1.Text = General.LegacyError(1029031, 2)
            Me.cmdClearHold.Text = General.LegacyError(1029031, 3)
            Me.cmdCancel.Text = General.LegacyError(1029031, 4)
            Me.chkEnableRemoteHold.Text = General.LegacyError(1029031, 5)
        End If
        MyCulture = Nothing
        ' Both flags start False on load, so a caller whose user clicks neither button reads False
        ' for both.
        EnableRemoteHold = False
        Canceled = False

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Canceled = True
    End Sub

    Private Sub cmdClearHold_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClearHold.Click
        ' The checkbox is read only on this click, so ticking it and then cancelling leaves
        ' EnableRemoteHold False.
        EnableRemoteHold = chkEnableRemoteHold.Checked
    End Sub

#Region "Public Methods"

    ''' <summary>
    ''' Displays the form
    ''' </summary>
    Public Overloads Sub Show()
        ' Hides the modeless Show, so callers block here until the dialog closes and can then read
        ' the flags.
        ShowDialog()
    End Sub

#End Region

End Class
End Namespace
