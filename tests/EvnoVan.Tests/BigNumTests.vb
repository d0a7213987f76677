Imports CommonClass

Public Class BigNumTests

    ' A bill's amount field in the "<人民币大写>" mode shows the figure in Chinese capitals; a zero
    ' ten-thousands digit above a hundred million keeps the 万 unit.
    <Fact>
    Public Sub AmountInCapitalsAsABillFieldAsksForIt()
        Assert.Equal("壹仟贰佰叁拾肆元伍角陆分", BigNum.FormatString("1234.56", "<人民币大写>", 2, True))
        Assert.Equal("壹亿零壹佰贰拾万元整", BigNum.FormatString("101200000", "<人民币大写>", 2, True))
    End Sub

End Class
