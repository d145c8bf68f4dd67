' The PawCom2 core's rules that no job test reaches.
Public Class CoreTests
    ' Kept: amounts of versions before 19 (12-byte packed) and before 13 (8-byte double), which no
    ' job test reaches, as the sample company is version 21. DiscountPercent, CreditLimit and
    ' ChargeFinanceCharges follow each other at the amount width: a wrong width overwrites a
    ' neighbour.
    <Theory>
    <InlineData(18.0)>
    <InlineData(12.0)>
    Public Sub AmountsTakeTheWidthOfTheirVersion(ByVal Version As Double)
        Dim c As New Customers
        Dim bt As New Btrieve
        ThreadArray(bt.ThreadIndex).PeachtreeVersion = Version
        ClearBuffer(bt.ThreadIndex)
        c.Initialize(bt.ThreadIndex)
        c.ChargeFinanceCharges = True
        c.DiscountPercent = 2.5
        c.CreditLimit = -1234.56
        Assert.Equal(2.5, c.DiscountPercent)
        Assert.Equal(-1234.56, c.CreditLimit)
        Assert.True(c.ChargeFinanceCharges)
    End Sub
End Class
