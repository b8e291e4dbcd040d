Imports System.Drawing
Imports System.Windows.Forms

Namespace RenleTro.Windows.Forms

    ''' <summary>
    ''' A large-print modal message box for the touch screen: big text, big buttons. The form is
    ''' named "BigMessageBox"; each button is named "btn" plus its DialogResult (btnOK, btnCancel,
    ''' btnYes, btnNo, btnAbort, btnRetry, btnIgnore) and carries that DialogResult.
    ''' </summary>
    Public NotInheritable Class BigMessageBox
        Inherits Form

        ''' <summary>
        ''' Holds the DialogResult of each button from left to right. The constructor lays out one
        ''' button per entry, and Show checks the dialog's result against it.
        ''' </summary>
        Private ReadOnly _results As DialogResult()

        Private Sub New(text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon, defaultButton As MessageBoxDefaultButton, options As MessageBoxOptions)
            Name = "BigMessageBox"
            Me.Text = If(caption, String.Empty)
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterScreen
            MinimizeBox = False
            MaximizeBox = False
            ShowInTaskbar = False
            BackColor = Color.White
            Font = New Font(FontFamily.GenericSansSerif, 20.0F)
            ' The MessageBoxOptions flags are bits, so each flag is tested with And; RightAlign is
            ' tested the same way when the label is built.
            If (options And MessageBoxOptions.RtlReading) <> 0 Then RightToLeft = RightToLeft.Yes

            ' Case Else covers MessageBoxButtons.OK and any value not listed, so every box has at
            ' least one button.
            Select Case buttons
                Case MessageBoxButtons.OKCancel : _results = {DialogResult.OK, DialogResult.Cancel}
                Case MessageBoxButtons.AbortRetryIgnore : _results = {DialogResult.Abort, DialogResult.Retry, DialogResult.Ignore}
                Case MessageBoxButtons.YesNoCancel : _results = {DialogResult.Yes, DialogResult.No, DialogResult.Cancel}
                Case MessageBoxButtons.YesNo : _results = {DialogResult.Yes, DialogResult.No}
                Case MessageBoxButtons.RetryCancel : _results = {DialogResult.Retry, DialogResult.Cancel}
                Case Else : _results = {DialogResult.OK}
            End Select

            ' All layout is in pixels. Button rows and the icon share the same 24-pixel padding.
            Const pad As Integer = 24, buttonW As Integer = 180, buttonH As Integer = 72
            Dim left As Integer = pad
            Dim image As Image = IconImage(icon)
            If image IsNot Nothing Then
                Controls.Add(New PictureBox With {.Name = "picIcon", .Image = image, .SizeMode = PictureBoxSizeMode.Zoom,
                                                  .Location = New Point(pad, pad), .Size = New Size(64, 64)})
                ' With an icon, the message starts 88 pixels further right (64 for the icon plus
                ' 24 for padding).
                left += 64 + pad
            End If
            ' A proposed height of 0 with WordBreak measures the text wrapped at 900 pixels. The
            ' label is then sized from that, and it is never shorter than the 64-pixel icon.
            Dim textSize As Size = TextRenderer.MeasureText(If(text, String.Empty), Font, New Size(900, 0), TextFormatFlags.WordBreak)
            Dim label As New Label With {.Name = "lblMessage", .Text = If(text, String.Empty), .AutoSize = False,
                                         .Location = New Point(left, pad), .Size = New Size(textSize.Width + 8, Math.Max(textSize.Height + 8, 64)),
                                         .TextAlign = If((options And MessageBoxOptions.RightAlign) <> 0, ContentAlignment.MiddleRight, ContentAlignment.MiddleLeft)}
            Controls.Add(label)

            ' For example, three buttons give 3*180 + 2*24 = 588 pixels.
            Dim rowWidth As Integer = _results.Length * buttonW + (_results.Length - 1) * pad
            ' The form is as wide as the label plus padding or the button row plus padding on both
            ' sides, whichever is larger. For three buttons the minimum is 588 + 48 = 636.
            Dim width As Integer = Math.Max(label.Right + pad, rowWidth + 2 * pad)
            Dim top As Integer = label.Bottom + pad
            ClientSize = New Size(width, top + buttonH + pad)
            ' Starting at this x right-aligns the button row. When the row decides the width, x
            ' equals pad.
            Dim x As Integer = width - pad - rowWidth
            ' Button1, Button2 and Button3 are 0, &H100 and &H200, so the integer division gives
            ' 0, 1 or 2. That index is capped at the last button, so Button3 with YesNo selects
            ' No.
            Dim defaultIndex As Integer = Math.Min(CInt(defaultButton) \ &H100, _results.Length - 1)
            For i As Integer = 0 To _results.Length - 1
                Dim r As DialogResult = _results(i)
                Dim b As New Button With {.Name = "btn" & r.ToString(), .Text = r.ToString(), .DialogResult = r,
                                          .Location = New Point(x, top), .Size = New Size(buttonW, buttonH), .BackColor = SystemColors.Control}
                Controls.Add(b)
                ' With a single button, Escape presses that button even though it is not Cancel.
                If r = DialogResult.Cancel OrElse _results.Length = 1 Then CancelButton = b
                If i = defaultIndex Then
                    AcceptButton = b
                    ' Setting ActiveControl gives the default button the initial focus as well as
                    ' the Enter key.
                    ActiveControl = b
                End If
                x += buttonW + pad
            Next
            ' Like MessageBox: no close box when no button answers Cancel (Yes/No, Abort/Retry/Ignore).
            ControlBox = CancelButton IsNot Nothing
        End Sub

        ''' <summary>
        ''' Hand and Stop share Error's value, Exclamation shares Warning's, and Asterisk shares
        ''' Information's, so the calls above land in these cases. Other values show no picture.
        ''' </summary>
        Private Shared Function IconImage(icon As MessageBoxIcon) As Image
            Select Case icon
                Case MessageBoxIcon.Error : Return SystemIcons.Error.ToBitmap()
                Case MessageBoxIcon.Question : Return SystemIcons.Question.ToBitmap()
                Case MessageBoxIcon.Warning : Return SystemIcons.Warning.ToBitmap()
                Case MessageBoxIcon.Information : Return SystemIcons.Information.ToBitmap()
                Case Else : Return Nothing
            End Select
        End Function

        ''' <summary>Shows the box modally and returns the button pressed (its Cancel, or its only button, when closed otherwise).</summary>
        Public Overloads Shared Function Show(text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon, defaultButton As MessageBoxDefaultButton, options As MessageBoxOptions) As DialogResult
            ' Using disposes the form and its controls once the dialog returns.
            Using box As New BigMessageBox(text, caption, buttons, icon, defaultButton, options)
                Dim result As DialogResult = box.ShowDialog()
                ' For example, closing an OK-only box from its close box gives Cancel, which is
                ' not in _results, so OK is returned.
                If Array.IndexOf(box._results, result) < 0 Then result = If(box._results.Length = 1, box._results(0), DialogResult.Cancel)
                Return result
            End Using
        End Function

    End Class

End Namespace
