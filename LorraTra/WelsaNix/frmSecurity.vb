' Drives a password dialog hosted in the workbook through Excel macros, which are addressed by the
' form number ModNum. The constructor fetches the form, Show binds the button and text box before
' displaying it, and OK either stores a new password or checks the typed one. The result goes to
' the preferences form, and the dialog is then released.
Imports EXA = Microsoft.Office.Interop.Excel

Namespace WelsaNix
Public Class frmSecurity

    Private WithEvents cmdPassword As Microsoft.Vbe.Interop.Forms.TextBox

    Private WithEvents frmThis As Microsoft.Vbe.Interop.Forms.UserForm

    Private WithEvents cmdOK As Microsoft.Vbe.Interop.Forms.CommandButton

    Private Const ModNum As Integer = 5

    Public bEnabled As Boolean
    Public strPass As String
    Public frmPrefs As frmKitsPrefs


    ''' <summary>
    ''' When enabled, the typed text becomes the password and security turns off. Otherwise only an
    ''' exact match turns it back on. frmPrefs must be assigned before OK is clicked.
    ''' </summary>
    Private Sub cmdOK_Click() Handles cmdOK.Click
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
        General.Application.Run("DestroyForm", ModNum)
    End Sub


    Private Sub frmThis_Layout() Handles frmThis.Layout
        If bEnabled Then
            frmThis.Caption = "Set Password"
        Else
            frmThis.Caption = "Enter Password"
        End If
    End Sub


    Private Sub ConnectHandler()
        Dim I As Integer
        Dim Name As String

        Try
            For I = 1 To frmThis.Controls.Count
                Name = frmThis.Controls.Item(I - 1).Name
                Select Case Name
                    Case "cmdOK" : cmdOK = General.Application.Run("FormButton", ModNum, Name)
                    Case "cmdPassword" : cmdPassword = frmThis.Controls.Item(I - 1)
                End Select
            Next
        Catch Err As Exception
            MsgBox(Err.Message)
        End Try
    End Sub


    Public Sub Show()
        ' Binding must precede display so cmdOK clicks reach this class.
        ConnectHandler()
        General.Application.Run("ShowForm", ModNum)
    End Sub


    Public Sub New(ByVal app As EXA.Application)
        General.Application = app
        frmThis = General.Application.Run("NewForm", ModNum)
    End Sub

End Class
End Namespace
