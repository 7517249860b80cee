Imports System.Globalization
Imports System.Threading
Imports Microsoft.Vbe.Interop.Forms
Imports Excel = Microsoft.Office.Interop.Excel

''' <summary>What the host does around the workbook forms: the Excel stand-in, and the user's hands.</summary>
Friend Module Host
    Public Function Box(ByVal app As Excel.Application, ByVal form As Integer, ByVal name As String) As TextBox
        ' Run's Object result is converted implicitly to the declared control type. A control of
        ' another type throws InvalidCastException.
        Return app.Run("FormTextbox", form, name)
    End Function

    Public Function Check(ByVal app As Excel.Application, ByVal form As Integer, ByVal name As String) As CheckBox
        Return app.Run("FormCheckbox", form, name)
    End Function

    Public Function Choice(ByVal app As Excel.Application, ByVal form As Integer, ByVal name As String) As OptionButton
        Return app.Run("FormOptionButton", form, name)
    End Function

    Public Function Combo(ByVal app As Excel.Application, ByVal form As Integer, ByVal name As String) As ComboBox
        Return app.Run("FormCombo", form, name)
    End Function

    Public Sub Click(ByVal app As Excel.Application, ByVal form As Integer, ByVal name As String)
        CType(app.Run("FormButton", form, name), CommandButton).PerformClick()
    End Sub

    ''' <summary>Runs act, answering every message box it shows with OK; gives back their texts.</summary>
    Public Function Messages(ByVal act As Action) As List(Of String)
        Dim seen As New List(Of String)
        ' A Windows Forms timer ticks on the message loop of this thread, so it fires only while
        ' act pumps messages, for example inside a message box's modal loop.
        Dim poll As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler poll.Tick, Sub()
                                  ' OpenForms is copied first because closing a form changes the
                                  ' collection during the loop.
                                  For Each f As System.Windows.Forms.Form In System.Windows.Forms.Application.OpenForms.Cast(Of System.Windows.Forms.Form).ToList()
                                      ' The box is found by an internal type name and its text is
                                      ' read from a private field. Both depend on the Windows
                                      ' Forms implementation in use.
                                      If f.GetType().Name = "MessageBoxForm" Then
                                          seen.Add(CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                                          f.Close()
                                      End If
                                  Next
                              End Sub
        poll.Start()
        Try
            act()
        Finally
            ' Runs even when act throws, so the timer does not go on closing boxes during later
            ' tests.
            poll.Stop()
        End Try
        Return seen
    End Function

    ''' <summary>Runs act with the machine set to a region; Excel's xlMetric answers from it.</summary>
    Public Sub InRegion(ByVal culture As String, ByVal act As Action)
        Dim before As CultureInfo = Thread.CurrentThread.CurrentCulture
        Thread.CurrentThread.CurrentCulture = New CultureInfo(culture)
        ' Drops cached culture and region data, so the Excel stub's RegionInfo.CurrentRegion is
        ' worked out again from the new culture.
        CultureInfo.CurrentCulture.ClearCachedData()
        Try
            act()
        Finally
            ' The old culture is restored and the cache cleared again, so the region does not leak
            ' into later tests.
            Thread.CurrentThread.CurrentCulture = before
            CultureInfo.CurrentCulture.ClearCachedData()
        End Try
    End Sub
End Module
