' Stand-in for Microsoft Forms 2.0 (Microsoft.Vbe.Interop.Forms), the user forms of Excel's
' workbooks. No window is drawn: a host program (the example, a test) acts as the user on these
' objects. Setting a value raises its event as Forms 2.0 does; a click comes from PerformClick.
Namespace Microsoft.Vbe.Interop.Forms

    ''' <summary>
    ''' Imitates the Forms 2.0 controls as plain objects with no window, so values change only
    ''' through code. A host acts as the user through PerformClick and PressKey, which are not
    ''' members of Forms 2.0.
    ''' </summary>
    Public Class Control
        Public Property Name As String
        Public Enabled As Boolean = True
    End Class

    Public Class ReturnInteger
        Public Value As Integer

        Public Sub New(ByVal value As Integer)
            Me.Value = value
        End Sub
    End Class

    Public Class Controls
        Private ReadOnly items As New List(Of Control)

        Public ReadOnly Property Count() As Integer
            Get
                Return items.Count
            End Get
        End Property

        ''' <summary>By position (from 0) or by name.</summary>
        Default Public ReadOnly Property Item(ByVal index As Object) As Control
            Get
                If TypeOf index Is String Then
                    Dim found As Control = items.Find(Function(c) c.Name = CStr(index))
                    If found Is Nothing Then Throw New ArgumentException("Could not find the specified object: " & CStr(index))
                    Return found
                End If
                Return items(CInt(index))
            End Get
        End Property

        Public Sub Add(ByVal ctl As Control)
            items.Add(ctl)
        End Sub
    End Class

    Public Class UserForm
        Inherits Control
        Public Caption As String
        Public Visible As Boolean
        Public ReadOnly Controls As New Controls
        Public Event Layout()

        ''' <summary>
        ''' Sets Visible, raises Layout and returns at once, whereas Forms 2.0 Show is modal by
        ''' default and waits until the form is hidden.
        ''' </summary>
        Public Sub Show()
            Visible = True
            RaiseEvent Layout()
        End Sub
    End Class

    Public Class Label
        Inherits Control
        Public Caption As String
    End Class

    Public Class Frame
        Inherits Control
    End Class

    Public Class CommandButton
        Inherits Control
        Public Event Click()

        Public Sub PerformClick()
            If Enabled Then RaiseEvent Click()
        End Sub
    End Class

    Public Class CheckBox
        Inherits Control
        Private m_Value As Boolean
        Public Event Click()
        Public Event MouseUp(ByVal Button As Short, ByVal Shift As Short, ByVal X As Single, ByVal Y As Single)
        Public Event KeyUp(ByVal KeyCode As ReturnInteger, ByVal Shift As Short)

        ''' <summary>
        ''' This is a Boolean here, whereas the Forms 2.0 CheckBox Value is a Variant that can also
        ''' be Null.
        ''' </summary>
        Public Property Value() As Boolean
            Get
                Return m_Value
            End Get
            Set(ByVal v As Boolean)
                If v = m_Value Then Exit Property
                m_Value = v
                RaiseEvent Click()
            End Set
        End Property

        ''' <summary>The user clicks the box with the mouse: it toggles, then the button comes up.</summary>
        Public Sub PerformClick()
            If Not Enabled Then Exit Sub
            Value = Not Value
            RaiseEvent MouseUp(1, 0, 0, 0)
        End Sub

        ''' <summary>The user presses and releases a key on the box; the space bar toggles it.</summary>
        Public Sub PressKey(ByVal KeyCode As Integer)
            If Not Enabled Then Exit Sub
            If KeyCode = 32 Then Value = Not Value
            RaiseEvent KeyUp(New ReturnInteger(KeyCode), 0)
        End Sub
    End Class

    ''' <summary>Option buttons with the same GroupName on a form exclude each other.</summary>
    Public Class OptionButton
        Inherits Control
        Public GroupName As String
        ''' <summary>
        ''' Buttons exclude each other only through this shared list, which the Excel stub fills for
        ''' each GroupName. Forms 2.0 also groups buttons that have no GroupName by their container.
        ''' </summary>
        Public Group As New List(Of OptionButton)
        Private m_Value As Boolean
        Public Event Click()

        Public Property Value() As Boolean
            Get
                Return m_Value
            End Get
            Set(ByVal v As Boolean)
                If v = m_Value Then Exit Property
                m_Value = v
                If Not v Then Exit Property
                For Each other As OptionButton In Group
                    If other IsNot Me Then other.Value = False
                Next
                RaiseEvent Click()
            End Set
        End Property

        Public Sub PerformClick()
            If Enabled Then Value = True
        End Sub
    End Class

    Public Class TextBox
        Inherits Control
        Private m_Value As String = ""
        Public Event Change()

        Public Property Value() As String
            Get
                Return m_Value
            End Get
            Set(ByVal v As String)
                If v Is Nothing Then v = ""
                If v = m_Value Then Exit Property
                m_Value = v
                RaiseEvent Change()
            End Set
        End Property

        Public Property Text() As String
            Get
                Return Value
            End Get
            Set(ByVal v As String)
                Value = v
            End Set
        End Property
    End Class

    Public Class ComboBox
        Inherits Control
        Private ReadOnly list As New List(Of String)
        Private m_ListIndex As Integer = -1
        Private m_Text As String = ""
        Public Event Change()

        Public Sub AddItem(ByVal item As Object)
            list.Add(CStr(item))
        End Sub

        Public Sub Clear()
            list.Clear()
            ListIndex = -1
        End Sub

        ''' <summary>The position of the chosen entry in the list, or -1.</summary>
        Public Property ListIndex() As Integer
            Get
                Return m_ListIndex
            End Get
            Set(ByVal v As Integer)
                If v < -1 OrElse v >= list.Count Then Throw New ArgumentException("Could not set the ListIndex property. Invalid property value.")
                SetText(v, If(v < 0, "", list(v)))
            End Set
        End Property

        ''' <summary>Typing a text chooses the entry that matches it, if any.</summary>
        Public Property Text() As String
            Get
                Return m_Text
            End Get
            Set(ByVal v As String)
                If v Is Nothing Then v = ""
                SetText(list.IndexOf(v), v)
            End Set
        End Property

        Public Property Value() As String
            Get
                Return Text
            End Get
            Set(ByVal v As String)
                Text = v
            End Set
        End Property

        Private Sub SetText(ByVal index As Integer, ByVal v As String)
            Dim changed As Boolean = index <> m_ListIndex OrElse v <> m_Text
            m_ListIndex = index
            m_Text = v
            If changed Then RaiseEvent Change()
        End Sub
    End Class

    ''' <summary>Value is the index of the page shown, from 0.</summary>
    Public Class MultiPage
        Inherits Control
        Private m_Value As Integer
        Public Event Change()

        Public Property Value() As Integer
            Get
                Return m_Value
            End Get
            Set(ByVal v As Integer)
                If v = m_Value Then Exit Property
                m_Value = v
                RaiseEvent Change()
            End Set
        End Property
    End Class

End Namespace
