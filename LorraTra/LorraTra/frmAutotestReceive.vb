Option Explicit On 
Imports Excel = Microsoft.Office.Interop.Excel

Namespace LorraTra
Public Class frmAutotestReceive
    Implements IDisposable


    ''' <summary>
    ''' Passed to both workbook macros, so ShowForm and DestroyForm address the same form.
    ''' </summary>
    Private Const ModNum As Integer = 10
    Private WithEvents frmThis As Microsoft.Vbe.Interop.Forms.UserForm


    Private Sub frmThis_Layout()
    End Sub

    Private Sub ConnectHandler()
        Dim i As Integer
        Dim strCtrl As String

        Try
            ' Controls is zero-based, hence the 1 to Count loop reads Item(i - 1); any error ends
            ' the scan silently.
            For i = 1 To frmThis.Controls.Count
                strCtrl = frmThis.Controls.Item(i - 1).Name
            Next i
        Catch ex As Exception
        End Try

    End Sub ' ConnectHandler

    Public Sub Show()
        ConnectHandler()
        General.Application.Run("ShowForm", ModNum)
    End Sub

    Public Sub New(ByVal app As Excel.Application)
        ' Set the shared Application first, because the Run call below goes through it.
        Application = app
        frmThis = General.Application.Run("NewForm", ModNum)
    End Sub

    Public Sub Dispose() Implements System.IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ' Dispose(ByVal disposing As Boolean) executes in two distinct scenarios.
    ' If disposing equals true, the method has been called directly
    ' or indirectly by a user's code. Managed and unmanaged resources
    ' can be disposed.
    ' If disposing equals false, the method has been called by the 
    ' runtime from inside the finalizer and you should not reference 
    ' other objects. Only unmanaged resources can be disposed.
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' If disposing equals true, dispose all managed 
        ' and unmanaged resources.
        If disposing Then
            ' Dispose managed resources.
            Try
                ' Errors from the workbook macro are swallowed, so Dispose never throws.
                frmThis = Nothing
                General.Application.Run("DestroyForm", ModNum)
            Catch ex As Exception

            End Try

        End If

    End Sub

End Class
End Namespace
