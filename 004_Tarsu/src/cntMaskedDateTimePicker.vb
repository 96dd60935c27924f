''' <summary>
''' Pairs a masked text box with a date picker. Choosing a date copies its short date string into
''' the text box. The text box holds the control's Text, and focus given to the control moves to it.
''' </summary>
Public Class cntMaskedDateTimePicker

    Private Sub DateTimePicker1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker1.ValueChanged
        Me.MaskedTextBox1.Text = Me.DateTimePicker1.Value.ToShortDateString()
    End Sub

    <System.ComponentModel.Browsable(False)> _
    Public Overrides Property Text() As String
        Get
            ' The mask with nothing typed trims to "/  /", which is reported as an empty string so
            ' callers can test for no date.
            If Me.MaskedTextBox1.Text.Trim() = "/  /" Then
                Return ""
            Else
                Return Me.MaskedTextBox1.Text
            End If
        End Get
        Set(ByVal value As String)
            Me.MaskedTextBox1.Text = value
        End Set
    End Property


    Private Sub MaskedDateTimePicker_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' When the operating system major version is below 6, the picker is made 15 pixels
        ' narrower.
        If Environment.OSVersion.Version.Major < 6 Then
            Me.DateTimePicker1.Width -= 15
        End If
    End Sub

    Protected Overrides Sub OnGotFocus(ByVal e As System.EventArgs)
        Me.MaskedTextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Also copies on CloseUp, because choosing the date already shown raises no ValueChanged and
    ''' would otherwise leave edited text unchanged.
    ''' </summary>
    Private Sub DateTimePicker1_CloseUp(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker1.CloseUp
        Me.MaskedTextBox1.Text = Me.DateTimePicker1.Value.ToShortDateString()
    End Sub
End Class
