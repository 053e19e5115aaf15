Namespace pricebook
Partial Module rwmod
    ''' <summary>The record that PUP writes (typ 30 of saveNoPath and loadNoPath).</summary>
    Public pupfile0 As String

    ''' <summary>
    ''' Writes text, padded with pad to length characters, as record 1 of Pup.fil in the program's
    ''' folder, beside Util.fil: the price book's start records there the first characters of its
    ''' serial ("Tri" while it has none). A string record takes two bytes for its length.
    ''' </summary>
    Public Sub PUP(ByVal text As String, ByVal pad As String, ByVal length As Integer)
        pupfile0 = Mid(text & StrDup(length, pad), 1, length)
        saveNoPath("Pup.fil", 0, 1, 30, length + 2)
    End Sub

    ''' <summary>
    ''' Blanks the sales record salefileRec0: the year and its twelve months, each amount "0" in its
    ''' 12 characters, as a new part's sales records are written.
    ''' </summary>
    Public Sub clearsales()
        ReDim salefileRec0.salesmonth0(12)
        For K As Integer = 0 To 12
            salefileRec0.salesmonth0(K).partcost0 = "0" & Space(11)
            salefileRec0.salesmonth0(K).partSoldEx0 = "0" & Space(11)
            salefileRec0.salesmonth0(K).partsold0 = "0" & Space(11)
            salefileRec0.salesmonth0(K).partsoldQut0 = "0" & Space(11)
        Next
    End Sub
End Module
End Namespace
