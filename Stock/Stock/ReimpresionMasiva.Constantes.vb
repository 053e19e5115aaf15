Namespace Stock
Partial Public Class ReimpresionMasiva

    ''' <summary>The keys that the number boxes take: digits, the number's dashes, "*" (the search), Backspace and Enter.</summary>
    Private Const StringNumerico As String = "0123456789-*" & vbBack & vbCr

End Class
End Namespace
