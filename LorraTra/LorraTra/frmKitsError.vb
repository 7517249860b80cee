Option Strict Off
Option Explicit On
Imports System.Resources

Namespace LorraTra
Public Class frmKitsError
	Inherits System.Windows.Forms.Form
    Public Message As String
    Public EnableExit As Boolean
    ''' <summary>
    ''' Closing with the title-bar box sets none of these, so UserSel keeps its prior value (0 on a
    ''' new form).
    ''' </summary>
    Public UserSel As Integer '1 = Cancel, 2 = Exit, 3 = Timeout, 4 = Retry
    Public ManualRetry As Boolean
    Public ProgName As String

    ' ***************************************************************************************
    ' * Name      : frmKitsError                                                             *
    ' * Function  : frmKitsError is a standard form that is an integral part of any         *
    ' *             application that uses either the Kits                                   *
    ' *             printer or the Sidebar interface.  Both modules, KiDrv2.dll and        *
    ' *             Sidebar.dll, return error codes which, upon receipt by the data        *
    ' *             acquisition method code, can be displayed for the user as feedback.    *
    ' *             Additionally, the form provides the user with the opportunity to       *
    ' *             indicate to the method code how it should proceed (if at all) after   *
    ' *             the error.  If the user clicks "Retry", then the method will attempt    *
    ' *             again; if the user clicks "Cancel", then the method                     *
    ' *             code will take the appropriate action based upon a                      *
    ' *             prior description of this possibility provided by the application       *
    ' *             developer.  If the user clicks "Exit", the method will try and exit    *
    ' *             the mode in which it was running.                                      *
    ' ***************************************************************************************

    Public Sub New(ByVal app As Microsoft.Office.Interop.Excel.Application)
        Me.New()
    End Sub

    Private Sub frmKitsError_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strAssemblyLocation As String
        Dim idnCurrentCulture As System.Globalization.CultureInfo

        'If the culture pack for the current locale is NOT installed sub in English
        strAssemblyLocation = Reflection.Assembly.GetExecutingAssembly.Location
        idnCurrentCulture = System.Globalization.CultureInfo.CurrentUICulture
        ' Looks for a satellite folder named by the two-letter UI language (e.g. "de") beside the
        ' assembly; if it is missing, the title and the three button captions come from
        ' General.LegacyError instead of the resources.
        If Not System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(strAssemblyLocation) & "\" & idnCurrentCulture.TwoLetterISOLanguageName) Then
            Me.Text = ProgName & General.LegacyError(1088051, 1)
            cmdRetry.Text = General.LegacyError(1088051, 2)
            cmdCancel.Text = General.LegacyError(1088051, 3)
            cmdExit.Text = General.LegacyError(1088051, 4)
        End If
        idnCurrentCulture = Nothing
        Label1.Text = Message


        ' EnableExit is read only here, so the caller must set it before showing the form.
        If EnableExit = False Then
            cmdExit.Enabled = False
        End If
    End Sub

    Private Sub cmdRetry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRetry.Click
        ' Retry is the AcceptButton, so Enter also lands here; ManualRetry is set only on Retry.
        UserSel = 4
        ManualRetry = chkManualRetry.Checked
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        UserSel = 1
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        UserSel = 2
    End Sub

    ''' <summary>
    ''' This shadows Form.Show and always opens modally, but a call through a Form reference still
    ''' opens it modelessly.
    ''' </summary>
    Public Overloads Sub Show()
        Me.ShowDialog()

    End Sub
End Class
End Namespace
