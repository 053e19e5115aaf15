Imports pricebook
Imports Xunit

''' <summary>
''' The price book's price rule (priceModule), as the part screen works out its boxes
''' (partInputForm's markup boxes and CALCbox_Leave): the sell price from cost, markup and tax, and
''' the markup and tax read back from it. nogst 0 puts the tax on the marked-up price, 1 on the cost.
''' </summary>
Public Class PriceBookMarkupTests

    <Fact>
    Public Sub TheMarkupAndTaxComeBackFromTheSellPrice()
        ' Tax on the marked-up price: cost 100, markup 20 %, tax 10 % sells at 132, 12 of it tax.
        Dim sell = priceModule.GetSellF(100, 20, 10, 0)
        Assert.Equal(132D, sell)
        Assert.Equal(20D, priceModule.GetMarkupF(100, sell, 10, 0))
        Assert.Equal(12D, priceModule.GetTaxF(100, sell, 10, 0))
        ' Tax on the cost: 100 + 10 + 20 sells at 130, 10 of it tax.
        sell = priceModule.GetSellF(100, 20, 10, 1)
        Assert.Equal(130D, sell)
        Assert.Equal(20D, priceModule.GetMarkupF(100, sell, 10, 1))
        Assert.Equal(10D, priceModule.GetTaxF(100, sell, 10, 1))
        ' A part with no cost yet shows no markup and no tax.
        Assert.Equal(0D, priceModule.GetMarkupF(0, 50, 10, 0))
        Assert.Equal(0D, priceModule.GetTaxF(0, 50, 10, 0))
    End Sub
End Class
