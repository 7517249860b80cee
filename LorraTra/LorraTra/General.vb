' Holds shared helpers: the Excel application that forms assign and later use for macro calls, a
' number parser that accepts a comma or a dot as the decimal mark, and a lookup of one part of a
' category's message.
Namespace LorraTra

Module General
    Public Const BuildNo As Integer = 600
    Private m_app As Microsoft.Office.Interop.Excel.Application

    ''' <summary>
    ''' Each form constructor reassigns this, so the latest assignment is what every later caller
    ''' uses.
    ''' </summary>
    Public Property Application() As Microsoft.Office.Interop.Excel.Application
        Get
            Return m_app
        End Get
        Set(ByVal Value As Microsoft.Office.Interop.Excel.Application)
            m_app = Value
        End Set
    End Property

    Public Function DVal(ByVal strX As String) As Double
        On Error Resume Next
        Dim nLen As Integer
        Dim strY As String
        Dim nDec As Integer
        Dim val1 As Double
        Dim val2 As Double
        Dim bNeg As Boolean

        DVal = 0.0
        strX = Trim(strX)
        If Len(strX) = 0 Then Exit Function
        If Left(strX, 1) = "-" Then
            bNeg = True
            strX = Mid(strX, 2)
        Else
            bNeg = False
        End If

        ' A comma is tried before a dot. The fraction is the digits after the mark scaled by their
        ' count: for "-3.05", 3 + 5/10^2 gives 3.05, then the sign makes it -3.05.
        nDec = InStr(1, strX, ",")
        If nDec <= 0 Then nDec = InStr(1, strX, ".")
        If nDec > 0 Then
            val1 = Val(Left(strX, nDec - 1))
            strY = Trim(Mid(strX, nDec + 1))
            nLen = Len(strY)
            val2 = Val(strY)
            DVal = val1 + (val2 / 10 ^ nLen)
        Else
            DVal = Val(strX)
        End If
        If bNeg Then DVal = -DVal
    End Function

    Public Function LegacyError(ByVal nMsgCat As Integer, ByVal nCode As Integer) As String
        Dim Msgs As Interop.MelbeRa.ErrMsgs
        Msgs = New Interop.MelbeRa.ErrMsgs
        Msgs.GetMessage(nMsgCat)
        ' nCode is 1-based while Part is 0-based. Codes above PartCount leave the result Nothing.
        If nCode <= Msgs.PartCount() Then
            LegacyError = Msgs.Part(nCode - 1)
        End If
        Msgs = Nothing
    End Function

End Module

End Namespace
