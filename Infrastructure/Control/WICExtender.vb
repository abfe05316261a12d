Namespace TALMEBEX.Infrastructure.Control

    ''' <summary>
    ''' Gives controls the program's input settings. A text box set to Numeric takes digits only,
    ''' a leading minus sign when it can be negative, and at most IntegerLength digits when that
    ''' is above 0.
    ''' </summary>
    Public Class WICExtender
        Inherits Component
        Implements IExtenderProvider

        ''' <summary>
        ''' Settings for one control. The defaults mean no key filtering, because AlphaNumeric lets
        ''' every key through, and no digit limit, because an IntegerLength of 0 means no limit.
        ''' </summary>
        Private Class ControlSettings
            Public Required As Boolean
            Public CanBeNegative As Boolean
            Public IntegerLength As Byte
            Public ValueType As AcceptedType = AcceptedType.AlphaNumeric
            Public Toggle As Boolean
        End Class

        ''' <summary>
        ''' One entry per control, shared by the Set methods, which write to it, and OnKeyPress,
        ''' which reads it.
        ''' </summary>
        Private ReadOnly _settings As New Dictionary(Of System.Windows.Forms.Control, ControlSettings)

        ''' <summary>
        ''' Any control gets the extended properties, but only a TextBox gets the key filter, which
        ''' GetSettings attaches.
        ''' </summary>
        Public Function CanExtend(ByVal extendee As Object) As Boolean Implements IExtenderProvider.CanExtend
            Return TypeOf extendee Is System.Windows.Forms.Control
        End Function

        Public Sub SetRequired(ByVal control As System.Windows.Forms.Control, ByVal value As Boolean)
            GetSettings(control).Required = value
        End Sub

        Public Sub SetCanBeNegative(ByVal control As System.Windows.Forms.Control, ByVal value As Boolean)
            GetSettings(control).CanBeNegative = value
        End Sub

        Public Sub SetIntegerLength(ByVal control As System.Windows.Forms.Control, ByVal value As Byte)
            GetSettings(control).IntegerLength = value
        End Sub

        Public Sub SetValueType(ByVal control As System.Windows.Forms.Control, ByVal value As AcceptedType)
            GetSettings(control).ValueType = value
        End Sub

        Public Sub SetToggle(ByVal control As System.Windows.Forms.Control, ByVal value As Boolean)
            GetSettings(control).Toggle = value
        End Sub

        ''' <summary>
        ''' The control's settings, made on first use; a text box then gets the key filter once.
        ''' </summary>
        Private Function GetSettings(ByVal control As System.Windows.Forms.Control) As ControlSettings
            Dim result As ControlSettings = Nothing
            ' The handler is attached only when the entry is first created, so setting several
            ' properties on one text box does not attach it more than once.
            If Not _settings.TryGetValue(control, result) Then
                result = New ControlSettings
                _settings.Add(control, result)
                If TypeOf control Is TextBox Then AddHandler control.KeyPress, AddressOf OnKeyPress
            End If
            Return result
        End Function

        Private Sub OnKeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
            Dim box As TextBox = DirectCast(sender, TextBox)
            ' The entry always exists here, because the handler is attached only after the entry
            ' was added.
            Dim options As ControlSettings = _settings(box)
            ' Control characters such as Backspace always pass, so editing keys keep working in a
            ' Numeric box.
            If options.ValueType <> AcceptedType.Numeric OrElse Char.IsControl(e.KeyChar) Then Return
            ' This is the text as it would be after the key replaces the selection. For example,
            ' "12" with the caret at 0 gives "-12", but with the caret at 1 it gives "1-2".
            Dim text As String = box.Text.Remove(box.SelectionStart, box.SelectionLength).Insert(box.SelectionStart, e.KeyChar)
            If e.KeyChar = "-"c Then
                ' A minus is accepted only when it ends up as the only one and at index 0. "-12"
                ' passes, while "1-2" and "--5" put a minus at index 1 and are rejected.
                e.Handled = Not options.CanBeNegative OrElse text.LastIndexOf("-"c) <> 0
            ElseIf e.KeyChar < "0"c OrElse e.KeyChar > "9"c Then
                e.Handled = True
            Else
                ' Digits are counted after the selection is removed, so typing over selected
                ' digits is allowed. With IntegerLength 3, "-12" plus "3" keeps 3 digits, but one
                ' more digit makes 4 and is rejected.
                e.Handled = options.IntegerLength > 0 AndAlso text.Count(Function(c) c >= "0"c AndAlso c <= "9"c) > options.IntegerLength
            End If
        End Sub

    End Class

End Namespace
