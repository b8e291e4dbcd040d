Namespace FenvoVia.PackandShip
''' <summary>
''' A touch-screen number pad: digit keys, Clear and Enter. Enter raises PinEntered with the digits
''' keyed in.
''' </summary>
Public Class PinPad

    Public Delegate Sub PinEnteredEventHandler(ByVal sender As Object, ByVal e As PinEnteredEventArgs)

    Public Event PinEntered As PinEnteredEventHandler

    Public Class PinEnteredEventArgs
        Inherits EventArgs

        Public Sub New(ByVal Pin As String)
            Me.Pin = Pin
        End Sub

        Public ReadOnly Property Pin As String
    End Class

    Private mPin As String = ""

    ''' <summary>
    ''' When True, the display shows a dot for each digit instead of the digit.
    ''' </summary>
    Public Property MaskPin As Boolean = True

    Public Sub ClearPin()
        mPin = ""
        lblPin.Text = ""
    End Sub

    Private Sub OnDigitClick(sender As Object, e As EventArgs) Handles btn0.Click, btn1.Click, btn2.Click, btn3.Click, btn4.Click, btn5.Click, btn6.Click, btn7.Click, btn8.Click, btn9.Click
        mPin &= CType(sender, Control).Text
        lblPin.Text = If(MaskPin, New String(ChrW(&H25CF), mPin.Length), mPin)
    End Sub

    Private Sub OnClearClick(sender As Object, e As EventArgs) Handles btnClear.Click
        ClearPin()
    End Sub

    Private Sub OnEnterClick(sender As Object, e As EventArgs) Handles btnEnter.Click
        RaiseEvent PinEntered(Me, New PinEnteredEventArgs(mPin))
    End Sub

End Class
End Namespace
