Namespace FenvoVia.PackandShip
''' <summary>
''' A modal dialog that asks for a whole number on the touch screen pad. Enter closes it with OK,
''' Cancel with Cancel.
''' </summary>
Public Class frmKeypad

    Public Property Caption As String
        Get
            Return lblCaption.Text
        End Get
        Set(value As String)
            lblCaption.Text = value
        End Set
    End Property

    ''' <summary>
    ''' The number keyed in; 0 when nothing was keyed in.
    ''' </summary>
    Public Property InputAsInt As Integer

    Private Sub PinPad1_PinEntered(ByVal sender As Object, ByVal e As PinPad.PinEnteredEventArgs) Handles PinPad1.PinEntered
        If e.Pin.Length > 0 Then InputAsInt = Integer.Parse(e.Pin)
        DialogResult = DialogResult.OK
    End Sub

End Class
End Namespace
