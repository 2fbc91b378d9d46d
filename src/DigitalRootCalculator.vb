''' <summary>
''' Reduces a decimal digit string to one digit by repeatedly summing its digits, with SumDigits
''' doing each pass.
''' </summary>
Friend Class DigitalRootCalculator

    Public Shared Function SumDigits(ByVal num As String) As Integer
        Dim total As Integer = 0

        For i As Integer = 0 To num.Length - 1
            ' Each character is parsed on its own, so any non-digit character makes the conversion
            ' fail.
            total += Convert.ToInt32(num(i).ToString())
        Next

        Return total
    End Function

    Public Shared Function DigitalRoot(ByVal num As String) As Integer
        ' Loops until one character remains, e.g. "987" becomes "24" then "6".
        While (num.Length > 1)
            num = SumDigits(num).ToString()
            DigitalRoot += Convert.ToInt32(num)
        End While

        Return Convert.ToInt32(num)
    End Function
End Class
