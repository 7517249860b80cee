Imports System.IO
Imports System.Globalization

Namespace LorraTra
''' <summary>
''' Allows the manual definition of a reference value for correction factor
''' </summary>
''' <remarks>
''' This form is shown when the user decides to link the correction factor
''' calculation to a reference value manually read from the MI3.
''' </remarks>
''' 
Partial Public Class frmReference

    ''' <summary>wavelength for the measured reference</summary>
    Public Lambda1 As Integer
    ''' <summary>second wavelength for the measured reference</summary>
    Public Lambda2 As Integer
    ''' <summary>reference value for Lambda1</summary>
    Public Reading1 As Double
    ''' <summary>reference value for lambda2</summary>
    Public Reading2 As Double

    ''' <summary>Wavelength choosen</summary>
    Public Lambda As Integer
    ''' <summary>Button pressed</summary>
    Public Button As Integer
    ''' <summary>
    ''' This holds the typed value when Button is 1, or the stored reading when Button is 2.
    ''' </summary>
    Public Reference As Double

    '''<summary>A collection used to store the MI3
    ''' quality factors and associated wavelengths</summary>
    Private colWavelengths As Collection

    ''' <summary>
    ''' Data used to fill wavelength collection
    ''' </summary>
    Private Class WavelengthItem
        ''' <summary>
        ''' This is the position in the sorted list, and matching against SelectedIndex relies on it.
        ''' </summary>
        Public Index As Integer
        Public Lambda As Integer
        Public Reading As Double
    End Class


    ''' <summary>
    ''' The caller must set Lambda1, Lambda2, Reading1 and Reading2 before showing the form, because
    ''' only wavelengths above 0 are listed.
    ''' </summary>
    Private Sub frmReference_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim sPath As String = _
                     System.Reflection.Assembly.GetExecutingAssembly.Location
        Dim oCulture As CultureInfo = CultureInfo.CurrentUICulture
        ' Built-in text is replaced only when no satellite folder for the UI language sits beside
        ' the assembly. For example, culture "de" looks for a "de" folder.
        If Not Directory.Exists(Path.GetDirectoryName(sPath) & _
          "\" & oCulture.TwoLetterISOLanguageName) Then

            'Localize
            Me.Text = LegacyError(1020011, 1)
            Me.cmdSetRef.Text = LegacyError(1020011, 4)
            Me.cmdDefineRef.Text = LegacyError(1020011, 5)
            Me.cmdCancel.Text = LegacyError(1020011, 6)
            Me.Label1.Text = LegacyError(1020011, 8)
            Me.Label2.Text = LegacyError(1020011, 9)
            Me.Label3.Text = LegacyError(1020011, 10)

        End If
        oCulture = Nothing
        'Initialize variables
        colWavelengths = New Collection()
        ' This stays -1 when neither wavelength is above 0, so nothing is selected.
        Dim nIndex As Integer = -1
        'Add wavelength to combobox
        If Lambda1 > 0 Then
            Dim item As New WavelengthItem
            With item
                .Index = Me.domLambda.Items.Add(Lambda1.ToString & " nm")
                .Lambda = Lambda1
                .Reading = Reading1
                'initial index is the
                'index of the lowest wavelength in combobox
                nIndex = .Index
            End With
            colWavelengths.Add(item)
        End If
        If Lambda2 > 0 Then
            Dim item As New WavelengthItem
            With item
                .Index = Me.domLambda.Items.Add(Lambda2.ToString & " nm")
                .Lambda = Lambda2
                .Reading = Reading2
                ' The list is sorted, so position 0, the first one returned, is the item shown first.
                ' With no Lambda1 listed this is the only item.
                If nIndex < 0 OrElse .Index < nIndex Then
                    nIndex = .Index
                End If
            End With
            colWavelengths.Add(item)
        End If
        ' Items.Add returns the position before the list is sorted, so each is read again.
        For Each item As WavelengthItem In colWavelengths
            item.Index = Me.domLambda.Items.IndexOf(item.Lambda.ToString & " nm")
        Next
        'Show lowest wavelength as selected
        Me.domLambda.SelectedIndex = nIndex
    End Sub

    ''' <summary>
    ''' Button codes are 0 for cancel, 1 for a typed reference and 2 for the listed reading.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Button = 0
    End Sub

    Private Sub cmdDefineRef_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDefineRef.Click
        Button = 1
        For Each item As WavelengthItem In colWavelengths
            If Me.domLambda.SelectedIndex = item.Index Then
                Lambda = item.Lambda
            End If
        Next
        Try
            ' Val reads leading digits with "." as separator, so "12.5x" gives 12.5 and
            ' non-numeric text gives 0.
            Reference = Val(txtRef.Text)

        Catch ex As Exception
            MsgBox(ex.Message)

        End Try
    End Sub

    Private Sub cmdSetRef_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSetRef.Click

        ' If no item matches the selection, Button, Lambda and Reference keep their earlier
        ' values.
        For Each item As WavelengthItem In colWavelengths
            If Me.domLambda.SelectedIndex = item.Index Then
                Button = 2
                Lambda = item.Lambda
                Reference = item.Reading
            End If
        Next
    End Sub

    Private Sub domLambda_SelectedItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles domLambda.SelectedItemChanged

        For Each item As WavelengthItem In colWavelengths
            If Me.domLambda.SelectedIndex = item.Index Then
                txtReading.Text = item.Reading
            End If
        Next

    End Sub
    'To overload show and avoid warning message
    Public Overloads Sub Show()
        ' This opens modally, so the caller reads the public fields only after a button closes the
        ' form.
        ShowDialog()
    End Sub

    Private Sub frmReference_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        colWavelengths = Nothing
    End Sub
End Class
End Namespace
