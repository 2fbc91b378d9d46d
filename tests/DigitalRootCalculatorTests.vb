Imports Xunit

Public Class DigitalRootCalculatorTests
    <Fact>
    Public Sub SumsDigitsDownToTheRootAndRejectsNonDigits()
        ' Here 9+8+7+5 = 29; the digital root then repeats the step, 2+9 = 11 and 1+1 = 2.
        Assert.Equal(29, DigitalRootCalculator.SumDigits("9875"))
        Assert.Equal(2, DigitalRootCalculator.DigitalRoot("9875"))
        Assert.Throws(Of FormatException)(Function() DigitalRootCalculator.SumDigits("-12"))
        Assert.Throws(Of FormatException)(Function() DigitalRootCalculator.DigitalRoot("9a"))
    End Sub
End Class
