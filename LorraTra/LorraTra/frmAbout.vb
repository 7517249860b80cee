Namespace LorraTra
Public Class frmAbout

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Shared, so every instance uses this one timer and its handlers.
    ''' </summary>
    Private Shared myTimer As New Timer
    Private Shared exitFlag As Boolean = False

    Private Shared Sub OnTick(ByVal myObj As [Object], ByVal myEventArgs As EventArgs)
        ' TryCast yields Nothing when the active window is not an about form, so the tick then
        ' does nothing and the timer keeps running.
        Dim myForm As Form = TryCast(Form.ActiveForm, frmAbout)
        If myForm IsNot Nothing Then
            myTimer.Stop()
            myForm.Close()
            exitFlag = True
        End If
    End Sub

    ' Public declares for properties:
    'Following used to test if system is starting up
    Public StartUp As Boolean
    Public SplashFile As String
    Public ProgName As String
    Public AppDirectory As String
    Public LicenseNo As String
    Public ReleaseVersion As String
    Public StartupPort As Integer

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        myTimer.Stop()
        Me.Close()
    End Sub

    Private Sub frmAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            System.Drawing.Image.FromFile(AppDirectory & "Custom\" & SplashFile).Dispose()
            ' Test loading of image file, but don't
            ' assign it to PictureBox1 if error occurs
        Catch ex As Exception
        End Try

        RemoveHandler myTimer.Tick, AddressOf OnTick
        AddHandler myTimer.Tick, AddressOf OnTick
        ' Interval is in milliseconds, so 3000 closes the form after three seconds.
        myTimer.Interval = 3000
        myTimer.Start()
    End Sub

End Class
End Namespace
