Namespace Stock
''' <summary>
''' The stock of a product in each branch, under the name that the sales screens give it: they put
''' the product's code in Tag and show it. VerificarVencimientos is this screen (its designer names it
''' "existencias" and it keeps its settings under Existencias in ElriVo.xml).
''' </summary>
Public Class existencias
    Inherits VerificarVencimientos
End Class
End Namespace
