' Modal dialog that lets the caller pick one label number and reports whether that label should be
' printed. The caller sets ActiveLabel before calling Show, which blocks until the dialog closes,
' then reads PrintOneLabel and ActiveLabel.
Option Strict On
Option Explicit On 
Imports System.Globalization
Imports System.Windows.Forms
Imports System.IO
Imports System.Reflection


Namespace LorraTra
Public Class frmPrintOneLabel
    
    Public PrintOneLabel As Boolean
    Public ActiveLabel As Integer

    Private Sub frmPrintOneLabel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim AssemPath As String = System.Reflection.Assembly.GetExecutingAssembly.Location()
        Dim CultureData As CultureInfo
        CultureData = System.Globalization.CultureInfo.CurrentUICulture
        ' When no culture subfolder for the UI language exists beside the assembly, captions are
        ' taken from General.LegacyError texts instead.
        If Not Directory.Exists(Path.GetDirectoryName(AssemPath) & "\" & CultureData.TwoLetterISOLanguageName) Then
            Me.Text = General.LegacyError(1019011, 1)
            cmdClose.Text = General.LegacyError(1019011, 2)
            cmdPrintIt.Text = General.LegacyError(1019011, 3)
            Label1.Text = General.LegacyError(1019011, 4)
        End If
        CultureData = Nothing
        ' A value outside numLabel's Minimum or Maximum makes this assignment throw.
        numLabel.Value = ActiveLabel
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        ' Cancelling leaves ActiveLabel at the value the caller passed in.
        PrintOneLabel = False
    End Sub

    Private Sub cmdPrintIt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintIt.Click
        PrintOneLabel = True
        ActiveLabel = Convert.ToInt32(numLabel.Value)
    End Sub

    ''' <summary>
    ''' Replaces Form.Show so every caller gets a blocking, modal dialog.
    ''' </summary>
    Public Overloads Sub Show()

        Me.ShowDialog()

    End Sub
End Class
End Namespace
