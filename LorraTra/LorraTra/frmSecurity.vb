' Drives a password dialog whose UserForm is created, shown and destroyed by workbook macros run
' through the Excel Application, each keyed by ModNum. Callers construct it, set bEnabled, strPass
' and frmPrefs, then call Show, which wires the controls first. Clicking OK toggles security and
' reports the result to frmPrefs.SetSecurity before the form is destroyed.
Imports MSForms = Microsoft.Vbe.Interop.Forms

Namespace LorraTra

Public Class frmSecurity
    Private WithEvents frmThis As MSForms.UserForm
    Private WithEvents cmdOK As MSForms.CommandButton
    Private WithEvents cmdPassword As MSForms.TextBox

    Const ModNum = 5
    Public bEnabled As Boolean
    Public strPass As String
    Public frmPrefs As frmKitsPrefs

    Private Sub cmdOK_Click() Handles cmdOK.Click
        ' With security on, the typed text becomes the new password and security turns off; with
        ' it off, only a matching entry turns it back on.
        If bEnabled Then
            strPass = cmdPassword.Value
            bEnabled = False
        Else
            If cmdPassword.Value = strPass Then
                bEnabled = True
            End If
        End If
        frmPrefs.SetSecurity(bEnabled, strPass)
        frmThis = Nothing
        Application.Run("DestroyForm", ModNum, , , , , , , , , , , , , , , , , , , , , , , , , , , , )
    End Sub

    ''' <summary>
    ''' The caption tells the user whether this entry sets or checks the password.
    ''' </summary>
    Private Sub frmThis_Layout() Handles frmThis.Layout
        If bEnabled = True Then
            frmThis.Caption = "Set Password"
        Else
            frmThis.Caption = "Enter Password"
        End If
    End Sub

    ' ConnectHandler() is where events get connected to their code modules

    Private Sub ConnectHandler()
        Dim i As Integer
        Dim strControlName As String
        Try
            ' Controls is zero-based, hence i - 1.
            For i = 1 To frmThis.Controls.Count
                strControlName = frmThis.Controls.Item(i - 1).Name
                Select Case strControlName
                    Case "cmdOK"
                        cmdOK = Application.Run("FormButton", ModNum, strControlName, , , , , , , , , , , , , , , , , , , , , , , , , , , )
                    Case "cmdPassword"
                        cmdPassword = frmThis.Controls.Item(i - 1)
                End Select
            Next
        Catch ex As Exception
            ' An error stops wiring the remaining controls.
            MsgBox(ex.Message)
        End Try
    End Sub

    Sub Show()
        ConnectHandler()
        Application.Run("ShowForm", ModNum, , , , , , , , , , , , , , , , , , , , , , , , , , , , )
    End Sub

    Sub New(ByVal app As Microsoft.Office.Interop.Excel.Application)
        Application = app
        frmThis = CType(Application.Run("NewForm", ModNum, , , , , , , , , , , , , , , , , , , , , , , , , , , , ), MSForms.UserForm)
    End Sub
End Class

End Namespace
