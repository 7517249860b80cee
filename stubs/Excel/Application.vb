' Stand-in for Excel's Application (Microsoft.Office.Interop.Excel). Excel is not rebuilt: Run
' plays the add-in workbook's form macros, building each user form from the form views file
' (FormViews.txt beside the program), and International answers from the machine's region.
Imports System.Globalization
Imports System.IO
Imports System.Runtime.InteropServices

Namespace Microsoft.Office.Interop.Excel

    ''' <summary>
    ''' Imitates Excel's Application only as far as the host needs it. Run does not execute workbook
    ''' code: it answers a fixed set of macro names with user forms built from FormViews.txt beside
    ''' the program. International ignores its index and gives only whether the current region is
    ''' metric.
    ''' </summary>
    Public Enum XlApplicationInternational
        xlMetric
    End Enum

    Public Class Application
        ''' <summary>The workbook's user forms that are loaded, by form number.</summary>
        Public ReadOnly UserForms As New Dictionary(Of Integer, UserForm)

        Public Function International(ByVal Index As XlApplicationInternational) As Object
            Return RegionInfo.CurrentRegion.IsMetric
        End Function

        ''' <summary>
        ''' Only Arg1 and Arg2 are used and Arg3 to Arg30 are ignored, whereas Excel passes every
        ''' argument on to the macro.
        ''' </summary>
        Public Function Run(ByVal Macro As Object,
                Optional ByVal Arg1 As Object = Nothing, Optional ByVal Arg2 As Object = Nothing,
                Optional ByVal Arg3 As Object = Nothing, Optional ByVal Arg4 As Object = Nothing,
                Optional ByVal Arg5 As Object = Nothing, Optional ByVal Arg6 As Object = Nothing,
                Optional ByVal Arg7 As Object = Nothing, Optional ByVal Arg8 As Object = Nothing,
                Optional ByVal Arg9 As Object = Nothing, Optional ByVal Arg10 As Object = Nothing,
                Optional ByVal Arg11 As Object = Nothing, Optional ByVal Arg12 As Object = Nothing,
                Optional ByVal Arg13 As Object = Nothing, Optional ByVal Arg14 As Object = Nothing,
                Optional ByVal Arg15 As Object = Nothing, Optional ByVal Arg16 As Object = Nothing,
                Optional ByVal Arg17 As Object = Nothing, Optional ByVal Arg18 As Object = Nothing,
                Optional ByVal Arg19 As Object = Nothing, Optional ByVal Arg20 As Object = Nothing,
                Optional ByVal Arg21 As Object = Nothing, Optional ByVal Arg22 As Object = Nothing,
                Optional ByVal Arg23 As Object = Nothing, Optional ByVal Arg24 As Object = Nothing,
                Optional ByVal Arg25 As Object = Nothing, Optional ByVal Arg26 As Object = Nothing,
                Optional ByVal Arg27 As Object = Nothing, Optional ByVal Arg28 As Object = Nothing,
                Optional ByVal Arg29 As Object = Nothing, Optional ByVal Arg30 As Object = Nothing) As Object
            Select Case CStr(Macro)
                Case "NewForm"
                    UserForms(CInt(Arg1)) = NewForm(CInt(Arg1))
                    Return UserForms(CInt(Arg1))
                Case "ShowForm"
                    Loaded(Arg1).Show()
                Case "DestroyForm"
                    Loaded(Arg1).Visible = False
                    UserForms.Remove(CInt(Arg1))
                Case "FormButton"
                    Return CType(Loaded(Arg1).Controls(CStr(Arg2)), CommandButton)
                Case "FormCheckbox"
                    Return CType(Loaded(Arg1).Controls(CStr(Arg2)), CheckBox)
                Case "FormCombo"
                    Return CType(Loaded(Arg1).Controls(CStr(Arg2)), ComboBox)
                Case "FormTextbox"
                    Return CType(Loaded(Arg1).Controls(CStr(Arg2)), TextBox)
                Case "FormOptionButton"
                    Return CType(Loaded(Arg1).Controls(CStr(Arg2)), OptionButton)
                Case Else
                    Throw New COMException("Cannot run the macro '" & CStr(Macro) & "'.", &H800A03EC)
            End Select
            Return Nothing
        End Function

        Private Function Loaded(ByVal ModNum As Object) As UserForm
            If Not UserForms.ContainsKey(CInt(ModNum)) Then Throw New COMException("Form " & CStr(ModNum) & " is not loaded.", &H800A03EC)
            Return UserForms(CInt(ModNum))
        End Function

        ''' <summary>
        ''' Each line of the views file is: form number, control type, name, then the list entries
        ''' of a combo box or the group of an option button.
        ''' </summary>
        Private Shared Function NewForm(ByVal ModNum As Integer) As UserForm
            Dim form As UserForm = Nothing
            Dim groups As New Dictionary(Of String, List(Of OptionButton))
            For Each line As String In File.ReadAllLines(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "FormViews.txt"))
                Dim f As String() = line.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                If f.Length < 3 OrElse f(0) <> CStr(ModNum) Then Continue For
                Dim ctl As Control
                Select Case f(1)
                    Case "UserForm"
                        form = New UserForm With {.Name = f(2), .Caption = f(2)}
                        Continue For
                    Case "ComboBox"
                        Dim combo As New ComboBox
                        For i As Integer = 3 To f.Length - 1
                            combo.AddItem(f(i))
                        Next
                        ctl = combo
                    Case "OptionButton"
                        Dim opt As New OptionButton With {.GroupName = f(3)}
                        If Not groups.ContainsKey(opt.GroupName) Then groups(opt.GroupName) = opt.Group
                        opt.Group = groups(opt.GroupName)
                        opt.Group.Add(opt)
                        ctl = opt
                    Case "CommandButton" : ctl = New CommandButton
                    Case "CheckBox" : ctl = New CheckBox
                    Case "TextBox" : ctl = New TextBox
                    Case "MultiPage" : ctl = New MultiPage
                    Case "Frame" : ctl = New Frame
                    Case "Label" : ctl = New Label
                    Case Else : Throw New InvalidDataException("Unknown control type " & f(1))
                End Select
                ctl.Name = f(2)
                form.Controls.Add(ctl)
            Next
            If form Is Nothing Then Throw New COMException("The workbook has no form " & ModNum & ".", &H800A03EC)
            Return form
        End Function
    End Class

End Namespace
