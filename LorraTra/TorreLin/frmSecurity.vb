' Wraps a workbook-created password dialog, with every form action run as a macro through the
' Excel Application. Callers construct it, set bEnabled, strPass and frmPrefs, then call Show,
' which wires the controls before displaying the form. Clicking OK updates the shared flag and
' password, reports them to frmPrefs and destroys the form.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports MSForms = Microsoft.Vbe.Interop.Forms
Namespace TorreLin
Public Class frmSecurity
	
	''' <summary>
	''' Identifies this form in each NewForm, FormButton, ShowForm and DestroyForm macro call.
	''' </summary>
	Private Const ModNum As Integer = 5
	Private WithEvents frmThis As MSForms.UserForm
	Private WithEvents cmdOK As MSForms.CommandButton
	Private WithEvents cmdPassword As MSForms.TextBox
	Public bEnabled As Boolean
	Public strPass As String
	
	Public frmPrefs As frmKitsPrefs
	
	Private Sub cmdOK_Click() Handles cmdOK.Click
		' When True, the typed text becomes the password and the flag clears; when False, the flag
		' is set only on an exact match.
		If bEnabled Then
			strPass = cmdPassword.Value
			bEnabled = False
		Else
			If cmdPassword.Value = strPass Then
				bEnabled = True
			End If
		End If
		' frmPrefs must be assigned before the click, because it is called whether or not the
		' password matched.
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
		Dim strCtrl As String
		Dim i As Integer
		
		Try
            ' The Controls collection is zero-based, so the loop runs from 1 to Count and indexes
            ' with i - 1.
            For i = 1 To frmThis.Controls.Count
                strCtrl = frmThis.Controls.Item(i - 1).Name
                Select Case strCtrl
                    Case "cmdOK"
                        cmdOK = General.Application.Run("FormButton", ModNum, strCtrl)
                    Case "cmdPassword"
                        cmdPassword = frmThis.Controls.Item(i - 1)
                End Select
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
		
	End Sub
	
	Public Sub Show()
		ConnectHandler()
		General.Application.Run("ShowForm", ModNum)
    End Sub

    Public Sub New(ByVal app As Microsoft.Office.Interop.Excel.Application)
        MyBase.New()
        General.Application = app
        frmThis = General.Application.Run("NewForm", ModNum)
    End Sub
End Class
End Namespace
