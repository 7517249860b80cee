' Wraps a form that Excel macros create and show. The constructor shares the application and runs
' "NewForm" for form number 9. Show then runs "ShowForm", so New must come first.
Namespace LorraTra
Public Class frmTwoWayAutotestReceive
    Const ModNum As Integer = 9
    Public WithEvents frmThis As Microsoft.Vbe.Interop.Forms.UserForm

    Private Sub frmThis_Layout()

    End Sub


    Private Sub ConnectHandler()
        Try
            Dim MyName As String
            Dim I As Integer
            ' Controls are indexed from 0, hence I - 1. Any error raised while scanning is
            ' swallowed.
            For I = 1 To frmThis.Controls.Count
                MyName = frmThis.Controls.Item(I - 1).Name
                Select Case MyName
                End Select
            Next

        Catch ex As Exception
        End Try
    End Sub

    Public Sub Show()

        ConnectHandler()

        General.Application.Run("ShowForm", ModNum)
    End Sub

    Public Sub New(ByVal app As Microsoft.Office.Interop.Excel.Application)
        Application = app
        frmThis = General.Application.Run("NewForm", ModNum)
    End Sub
End Class
End Namespace
