' Stand-in for the Janus Windows Forms controls (Janus.Windows.EditControls, .GridEX.EditControls,
' .CalendarCombo), each built on the nearest standard WinForms control.
Namespace Janus.Windows.EditControls

    Public Enum ComboStyle
        Combo
        DropDownList
    End Enum

    Public Class UIButton
        Inherits Button
        Public Property VisualStyleManager As Common.VisualStyleManager
        ''' <summary>
        ''' VisualStyle and VisualStyleManager are only stored in this stub, and the button draws as
        ''' a plain Button, unlike Janus, where they set its look.
        ''' </summary>
        Public Property VisualStyle As UI.VisualStyle
    End Class

    Public Class UIGroupBox
        Inherits GroupBox
        Implements ISupportInitialize
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class FormatStyle
        Public Property Alpha As Integer
    End Class

    Public Class UIComboBoxItem
        Public Property Text As String
        Public Property Value As Object
        Public Property IsSeparator As Boolean
        Public ReadOnly Property FormatStyle As New FormatStyle

        Public Sub New()
        End Sub

        Public Sub New(text As String, value As Object)
            Me.Text = text
            Me.Value = value
        End Sub

        Public Overrides Function ToString() As String
            Return Text
        End Function
    End Class

    ''' <summary>A combo box of UIComboBoxItem whose SelectedValue is the Value of the selected item.</summary>
    Public Class UIComboBox
        Inherits ComboBox

        Public Property DropListFont As Font

        Public Property ComboStyle As ComboStyle
            Get
                Return If(DropDownStyle = ComboBoxStyle.DropDownList, ComboStyle.DropDownList, ComboStyle.Combo)
            End Get
            Set(value As ComboStyle)
                DropDownStyle = If(value = ComboStyle.DropDownList, ComboBoxStyle.DropDownList, ComboBoxStyle.DropDown)
            End Set
        End Property

        Public Shadows Property SelectedValue As Object
            Get
                Dim item As UIComboBoxItem = TryCast(SelectedItem, UIComboBoxItem)
                Return If(item Is Nothing, Nothing, item.Value)
            End Get
            Set(value As Object)
                For Each item As UIComboBoxItem In Items
                    If Object.Equals(item.Value, value) Then
                        SelectedItem = item
                        Return
                    End If
                Next
                SelectedIndex = -1
            End Set
        End Property
    End Class

End Namespace

Namespace Janus.Windows.GridEX.EditControls

    Public Class EditBox
        Inherits TextBox
        Public Property VisualStyleManager As Common.VisualStyleManager
    End Class

End Namespace

Namespace Janus.Windows.CalendarCombo

    Public Class CalendarCombo
        Inherits DateTimePicker

        Public ReadOnly Property DropDownCalendar As New DropDownCalendar
    End Class

    Public Class DropDownCalendar
        Public Property Name As String
    End Class

End Namespace
