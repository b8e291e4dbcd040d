Namespace RenleTro.GS1

    ''' <summary>
    ''' A GS1 Global Trade Item Number. Scans of one product as UPC-A, UPC-E, EAN-13 or RSS-14 give
    ''' the same GTIN-14 form, which the station uses as the item lookup key.
    ''' </summary>
    Public Class GTIN

        Public Enum enumGS1IdentifierType
            GTIN14
        End Enum

        Private ReadOnly _data As String

        ''' <summary>Takes a valid GTIN (see IsValidGtin) and keeps it in the form asked for.</summary>
        Public Sub New(text As String, identifierType As enumGS1IdentifierType)
            If Not IsValidGtin(text) Then Throw New ArgumentException("Not a valid GTIN: " & text, NameOf(text))
            If identifierType <> enumGS1IdentifierType.GTIN14 Then Throw New ArgumentOutOfRangeException(NameOf(identifierType))
            _data = Expanded(text).PadLeft(14, "0"c)
        End Sub

        ''' <summary>The GTIN in the form given to the constructor: GTIN-14, 14 digits, zero-padded.</summary>
        Public ReadOnly Property Data As String
            Get
                Return _data
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return _data
        End Function

        ''' <summary>
        ''' True for digits only, 8, 12, 13 or 14 of them, whose last digit is the GS1 check digit
        ''' of the others. An 8-digit UPC-E is checked on its expanded UPC-A form.
        ''' </summary>
        Public Shared Function IsValidGtin(text As String) As Boolean
            If text Is Nothing Then Return False
            Select Case text.Length
                Case 8, 12, 13, 14
                Case Else
                    Return False
            End Select
            For Each c As Char In text
                If c < "0"c OrElse c > "9"c Then Return False
            Next
            Dim full As String = Expanded(text)
            Return CheckDigit(full.Substring(0, full.Length - 1)) = full(full.Length - 1)
        End Function

        ''' <summary>The GS1 check digit of the digits given: weights 3, 1, 3, … from the right.</summary>
        Private Shared Function CheckDigit(digits As String) As Char
            Dim sum As Integer = 0
            Dim weight As Integer = 3
            For i As Integer = digits.Length - 1 To 0 Step -1
                sum += (AscW(digits(i)) - AscW("0"c)) * weight
                weight = 4 - weight
            Next
            Return ChrW(AscW("0"c) + (10 - sum Mod 10) Mod 10)
        End Function

        ''' <summary>
        ''' Expands a UPC-E (number system, six digits, check digit) to its 12-digit UPC-A form by
        ''' the last of the six digits: 0-2 manufacturer ab+d6, product 00cde; 3 abc, 000de; 4 abcd,
        ''' 0000e; 5-9 abcde, 0000+d6. The check digit is kept.
        ''' </summary>
        Private Shared Function ExpandUpcE(upcE As String) As String
            Dim ns As String = upcE.Substring(0, 1)
            Dim d As String = upcE.Substring(1, 6)
            Dim body As String
            Select Case d(5)
                Case "0"c, "1"c, "2"c
                    body = d.Substring(0, 2) & d(5) & "0000" & d.Substring(2, 3)
                Case "3"c
                    body = d.Substring(0, 3) & "00000" & d.Substring(3, 2)
                Case "4"c
                    body = d.Substring(0, 4) & "00000" & d(4)
                Case Else
                    body = d.Substring(0, 5) & "0000" & d(5)
            End Select
            Return ns & body & upcE.Substring(7, 1)
        End Function

        ' Only the text reaches here, not the symbology: an 8-digit code starting with 0 or 1 is taken as UPC-E, any other as EAN-8.
        Private Shared Function Expanded(text As String) As String
            If text.Length = 8 AndAlso (text(0) = "0"c OrElse text(0) = "1"c) Then Return ExpandUpcE(text)
            Return text
        End Function

    End Class

End Namespace
