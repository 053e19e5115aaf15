' Builds and prints a plain-text receipt. Callers first set the font, line width, separator string
' and an optional header image, then queue header, underlined-header, item, total and footer
' lines, and finally call ImprimirTicket with a printer name. Items and totals are stored as
' single strings joined by Delimitador and are split apart again while drawing. Printing raises
' one PrintPage event, whose handler draws every section in a fixed order on a single page
' measured in millimeters. All drawing shares Grafico and the row counter contador, and YPosition
' turns that counter into the vertical offset of the next row.
Imports System.Drawing

Public Class Ticket

    Dim Cabecera As ArrayList
    Dim CabeceraLinea As ArrayList
    ''' <summary>
    ''' Each entry is quantity, description and price joined by Delimitador, in that order, as the
    ''' Sacar functions expect.
    ''' </summary>
    Dim Detalle As ArrayList
    Dim Pie As ArrayList
    ''' <summary>
    ''' Each entry is description then amount joined by Delimitador; SacarDescripcionTotal reads
    ''' part 0 and SacarCantidadTotal reads part 1.
    ''' </summary>
    Dim Total As ArrayList

    Dim Fuente As String
    Dim Tamaño As Integer

    Dim myColor As SolidBrush
    Dim Grafico As Graphics
    ' Imagen
    Dim Imagen As Image = Nothing
    ' Longitud de Linea 
    Dim LongitudMax As Integer 'CARACTERES
    ''' <summary>
    ''' Width at which item descriptions wrap; it is separate from LongitudMax because descriptions
    ''' are indented six spaces.
    ''' </summary>
    Dim LongitudMaxDes As Integer 'CARACTERES
    ' Delimitador
    Dim Delimitador As Char = Nothing
    ' Limites 
    Dim lefMargin As Integer = 0
    ' Contador
    Dim contador As Long = 0
    ' Margin de la parte superior
    Dim TopMargin As Long = 0
    ' Fuente
    Dim printFont As Font
    ''' <summary>
    ''' Stays 0 until a header image is drawn; after that it is added to the Y of every later row so
    ''' text starts below the image.
    ''' </summary>
    Dim imageHeight As Integer = 0
    ''' <summary>
    ''' This string is repeated LongitudMax times by AgregarLineas to form separator rows.
    ''' </summary>
    Dim Cadena As String

    Sub New()
        Cabecera = New ArrayList
        CabeceraLinea = New ArrayList
        Detalle = New ArrayList
        Pie = New ArrayList
        Total = New ArrayList

        myColor = New SolidBrush(System.Drawing.Color.Black)
        ' Fields given to AgregarDetalle or AgregarTotal must not contain this character, or Split
        ' returns extra parts and the indexed parts shift.
        Delimitador = "?"
    End Sub

#Region "Propiedades del Control"
    Public Property ImagenCabecera() As Image
        Get
            Return Imagen
        End Get
        Set(ByVal Value As Image)
            Imagen = Value
        End Set
    End Property
    Public Property LongitudMaxima() As Integer
        Get
            Return LongitudMax
        End Get
        Set(ByVal Value As Integer)
            LongitudMax = Value
        End Set
    End Property
    Public Property LongitudMaximaDescripcion() As Integer
        Get
            Return LongitudMaxDes
        End Get
        Set(ByVal Value As Integer)
            LongitudMaxDes = Value
        End Set
    End Property
    Public Property TamañoFuente() As Integer
        Get
            Return Tamaño
        End Get
        Set(ByVal Value As Integer)
            Tamaño = Value
        End Set
    End Property
    Public Property NombreFuente() As String
        Get
            Return Fuente
        End Get
        Set(ByVal Value As String)
            Fuente = Value
        End Set
    End Property
    Public Property Margen() As Long
        Get
            Return TopMargin
        End Get
        Set(ByVal Value As Long)
            TopMargin = Value
        End Set
    End Property
    Public Property CaracterParaLineas() As String
        Get
            Return Cadena
        End Get
        Set(ByVal Value As String)
            Cadena = Value
        End Set
    End Property
#End Region

#Region "Metodos del Control"

    Public Sub AgregarCabecera(ByVal CadEdu As String)
        Cabecera.Add(CadEdu)
    End Sub
    Public Sub AgregarCabeceraLinea(ByVal CadEdu As String)
        CabeceraLinea.Add(CadEdu)
    End Sub
    Public Sub AgregarDetalle(ByVal cantidad As String, ByVal descripcion As String, ByVal precio As String)
        Detalle.Add(GenerarDetalle(cantidad, descripcion, precio))
    End Sub
    Public Sub AgregarPie(ByVal CadEdu As String)
        Pie.Add(CadEdu)
    End Sub
    Public Sub AgregarTotal(ByVal descripcion As String, ByVal monto As String)
        Total.Add(GenerarTotal(descripcion, monto))
    End Sub
    ''' <summary>
    ''' Concatenates Cadena LongitudMax times, so a one-character Cadena fills exactly one row; with
    ''' LongitudMax 40 and Cadena "-", the result is 40 dashes.
    ''' </summary>
    Private Function AgregarLineas() As String
        Dim sr As String = ""
        Dim i As Long
        For i = 0 To LongitudMax - 1
            sr = sr & Cadena
        Next
        Return sr
    End Function
    Private Function GenerarDetalle(ByVal cantidad As String, ByVal descripcion As String, ByVal precio As String) As String
        Dim Cadena As String
        Cadena = cantidad & Delimitador & descripcion & Delimitador & precio
        Return Cadena
    End Function
    Private Function GenerarTotal(ByVal descripcion As String, ByVal monto As String)
        Return descripcion & Delimitador & monto
    End Function
    ''' <summary>
    ''' Returns LongitudMax minus longitudCadena spaces, which pushes a value to the right edge:
    ''' with width 40 and a 6-character price, 34 spaces. When the value is as long as the width or
    ''' longer, the loop does not run and the result is empty.
    ''' </summary>
    Private Function AlinearDerecha(ByVal longitudCadena As Integer)
        Dim sr As String = ""
        Dim i As Long
        For i = 0 To LongitudMax - longitudCadena - 1
            sr = sr & " "
        Next
        Return sr
    End Function
    ''' <summary>
    ''' Returns True only when one of the installed printer names equals the given name under the =
    ''' comparison.
    ''' </summary>
    Public Function VerificarImpresora(ByVal nombreimpresora As String) As Boolean
        Dim impresora As String
        For Each impresora In System.Drawing.Printing.PrinterSettings.InstalledPrinters
            If impresora = nombreimpresora Then
                Return True
            End If
        Next
        Return False
    End Function
    Public Sub ImprimirTicket(ByVal nombreimpresora)
        ' A new font is built on each call, so changes to NombreFuente or TamañoFuente between
        ' prints take effect; the previous font is disposed first.
        If Not (printFont Is Nothing) Then
            printFont.Dispose()
        End If
        printFont = New Font(Fuente, Tamaño, FontStyle.Regular)

        Dim objImprimirAdelante As New System.Drawing.Printing.PrintDocument()
        objImprimirAdelante.PrinterSettings.PrinterName = nombreimpresora
        AddHandler objImprimirAdelante.PrintPage, AddressOf doc_printpage
        ' Print raises PrintPage, which draws everything; the handler never sets HasMorePages, so
        ' the whole ticket goes on one page.
        objImprimirAdelante.Print()
        objImprimirAdelante.Dispose()
    End Sub
    Private Sub doc_printpage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        ' Every coordinate below, including row heights from GetHeight(Grafico), is in
        ' millimeters.
        e.Graphics.PageUnit = GraphicsUnit.Millimeter
        Grafico = e.Graphics
        ' Resetting the counter makes rows start again at TopMargin on each page.
        contador = 0
        DibujarImagenCabecera()
        DibujarCabecera()
        DibujarCabeceraLinea()
        DibujarDetalles()
        DibujarTotales()
        DibujarPie()
        ' The header image is disposed once the page is drawn, so ImagenCabecera has to be given a
        ' new image before another ticket uses one.
        If Not (Imagen Is Nothing) Then
            Imagen.Dispose()
        End If
    End Sub
    Private Sub DibujarImagenCabecera()
        If Not (Imagen Is Nothing) Then
            Try
                Grafico.DrawImage(Imagen, New Point(lefMargin, YPosition()))
                Dim ddd As Double
                ' The image height is scaled by 15/58 and 3 is added: a 116-pixel image gives 116
                ' / 58 * 15 = 30, so imageHeight is 33. A failure here leaves imageHeight
                ' unchanged.
                ddd = (Imagen.Height / 58 * 15)
                imageHeight = Math.Round(ddd) + 3
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub DibujarCabecera()
        For Each linea As String In Cabecera
            Dim Espacio As Integer
            If (linea.Length > LongitudMax) Then
                Dim ind As Integer = 0
                Dim tam As Integer = linea.Length
                Dim sr As String = ""
                ' Prints full-width slices: with width 40 and a 95-character line, slices 0 to 39
                ' and 40 to 79 are drawn, leaving ind 80 and 15 characters for the last row.
                While (tam > LongitudMax)
                    sr = linea.Substring(ind, LongitudMax)
                    Grafico.DrawString(sr, printFont, myColor, lefMargin, YPosition, New StringFormat())
                    contador = contador + 1
                    ind = ind + LongitudMax
                    tam = tam - LongitudMax
                End While
                sr = linea
                ' Espacio uses the whole line length, which is negative here, so Math.Max gives
                ' zero padding and the remainder prints left-aligned.
                Espacio = ((LongitudMax - sr.Length) / 2)
                Grafico.DrawString(Space(Math.Max(Espacio - 1, 0)) & sr.Substring(ind, sr.Length - ind) & Space(Math.Max(Espacio - 1, 0)), printFont, myColor, lefMargin, YPosition, New StringFormat())
                contador = contador + 1
            Else
                ' Centering: width 40 and a 10-character line give Espacio 15, so 14 spaces go on
                ' each side. Odd halves are rounded when they are assigned to the Integer.
                Espacio = ((LongitudMax - linea.Length) / 2)
                Grafico.DrawString(Space(Math.Max(Espacio - 1, 0)) & linea.Trim() & Space(Math.Max(Espacio - 1, 0)), printFont, myColor, lefMargin, YPosition, New StringFormat())
                contador = contador + 1
            End If
        Next
    End Sub

    Private Sub DibujarCabeceraLinea()
        For Each linea As String In CabeceraLinea
            Dim Espacio As Integer
            Dim sr As String
            sr = ""
            If (linea.Length > LongitudMax) Then
                Dim ind As Integer = 0
                Dim tam As Integer = linea.Length
                While (tam > LongitudMax)
                    sr = linea
                    Grafico.DrawString(sr.Substring(ind, LongitudMax), printFont, myColor, lefMargin, YPosition, New StringFormat())
                    contador = contador + 1
                    ind = ind + LongitudMax
                    tam = tam - LongitudMax
                End While
                sr = linea
                Espacio = ((LongitudMax - sr.Length) / 2)
                Grafico.DrawString(Space(Math.Max(Espacio - 1, 0)) & sr.Substring(ind, sr.Length - ind) & Space(Math.Max(Espacio - 1, 0)), printFont, myColor, lefMargin, YPosition, New StringFormat())
                contador = contador + 1
            Else
                sr = linea
                Espacio = ((LongitudMax - sr.Length) / 2)
                Grafico.DrawString(Space(Math.Max(Espacio - 1, 0)) & sr & Space(Math.Max(Espacio - 1, 0)), printFont, myColor, lefMargin, YPosition, New StringFormat())
                contador = contador + 1
                ' A separator row follows only lines that fit within the width; wrapped lines get
                ' none.
                sr = AgregarLineas()
                Grafico.DrawString(sr, printFont, myColor, lefMargin, YPosition, New StringFormat())
                contador = contador + 1
            End If
        Next
    End Sub

    Private Sub DibujarDetalles()
        ' LeftMargin is never assigned, so as an Object it is Nothing, which converts to 0 when
        ' used as the x coordinate.
        Dim LeftMargin
        Grafico.DrawString("CANT  DESCRIPCION               IMPORTE", printFont, myColor, LeftMargin, YPosition, New StringFormat())
        contador = contador + 1
        Grafico.DrawString(AgregarLineas(), printFont, myColor, LeftMargin, YPosition, New StringFormat())
        contador = contador + 1

        For Each linea As String In Detalle
            Dim sr As String
            ' Quantity and right-aligned price are drawn without advancing contador, so they share
            ' a row with the first description row drawn below.
            sr = SacarCantidad(linea)
            Grafico.DrawString(sr, printFont, myColor, lefMargin, YPosition, New StringFormat())
            sr = SacarPrecio(linea)
            sr = AlinearDerecha(sr.Length) + sr
            Grafico.DrawString(sr, printFont, myColor, lefMargin, YPosition, New StringFormat())

            Dim sr2 As String
            sr2 = SacarDescripcion(linea)
            lefMargin = 0
            ' Descriptions wrap at LongitudMaxDes and are indented six spaces, which puts them
            ' past the quantity column; each slice advances one row.
            If sr2.Length > LongitudMaxDes Then
                Dim ind As Integer = 0
                Dim tam As Integer = sr2.Length
                While (tam > LongitudMaxDes)
                    sr = SacarDescripcion(linea)
                    Grafico.DrawString("      " & sr.Substring(ind, LongitudMaxDes), printFont, myColor, LeftMargin, YPosition, New StringFormat())
                    contador = contador + 1
                    ind = ind + LongitudMaxDes
                    tam = tam - LongitudMaxDes
                End While
                sr = sr2
                Grafico.DrawString("      " & sr.Substring(ind, sr.Length - ind), printFont, myColor, LeftMargin, YPosition, New StringFormat())
                contador = contador + 1
            Else
                Grafico.DrawString("      " & sr2, printFont, myColor, LeftMargin, YPosition, New StringFormat())
                contador = contador + 1
            End If
        Next
        lefMargin = 0
        Grafico.DrawString(AgregarLineas(), printFont, myColor, LeftMargin, YPosition, New StringFormat())
        contador = contador + 1
    End Sub

    Private Sub DibujarTotales()
        Dim LeftMargin
        Dim sr As String = ""
        For Each linea As String In Total
            ' The amount is padded to the right edge and the description is drawn at x 0 on the
            ' same row; the row advances only once per total.
            sr = SacarCantidadTotal(linea)
            sr = AlinearDerecha(sr.Length) + sr
            Grafico.DrawString(sr, printFont, myColor, LeftMargin, YPosition, New StringFormat())
            LeftMargin = 0
            sr = SacarDescripcionTotal(linea)
            Grafico.DrawString(sr, printFont, myColor, LeftMargin, YPosition, New StringFormat())
            contador = contador + 1
        Next
        LeftMargin = 0
    End Sub

    Private Sub DibujarPie()
        Dim LeftMargin
        ' Footer lines are left-aligned and wrap at LongitudMax in the same way as the header,
        ' without centering.
        For Each linea As String In Pie
            Dim sr
            Dim ind As Integer = 0
            If linea.Length > LongitudMax Then
                Dim tam As Integer = linea.Length
                While (tam > LongitudMax)
                    sr = linea
                    Grafico.DrawString(sr.Substring(ind, LongitudMax), printFont, myColor, LeftMargin, YPosition, New StringFormat())
                    contador = contador + 1
                    ind = ind + LongitudMax
                    tam = tam - LongitudMax
                End While
                sr = linea
                Grafico.DrawString(sr.Substring(ind, sr.Length - ind), printFont, myColor, LeftMargin, YPosition, New StringFormat())
                contador = contador + 1
            Else
                sr = linea
                Grafico.DrawString(sr.Substring(ind, sr.Length - ind), printFont, myColor, LeftMargin, YPosition, New StringFormat())
                contador = contador + 1
            End If
        Next
        LeftMargin = 0
    End Sub

    ''' <summary>
    ''' Drawing an empty string and then advancing contador leaves one blank row.
    ''' </summary>
    Private Sub DibujarEspacios()
        Dim LeftMargin
        Dim sr As Object = ""
        Grafico.DrawString(sr, printFont, myColor, LeftMargin, YPosition, New StringFormat())
        contador = contador + 1
    End Sub
    ''' <summary>
    ''' Splits on Delimitador and takes part 0; an entry that has no delimiter returns the whole
    ''' string here, while SacarDescripcion and SacarPrecio would index past the end.
    ''' </summary>
    Private Function SacarCantidad(ByVal item As String) As String
        Dim Total As String = item
        Dim Resultado() As String
        Dim Nadas(0) As Char
        Nadas(0) = Delimitador
        Resultado = Total.Split(Nadas)
        Return Resultado(0)
    End Function
    Private Function SacarDescripcion(ByVal item As String) As String
        Dim Total As String = item
        Dim Resultado() As String
        Dim Nadas(0) As Char
        Nadas(0) = Delimitador
        Resultado = Total.Split(Nadas)
        Return Resultado(1)
    End Function

    Private Function SacarPrecio(ByVal item As String) As String
        Dim Total As String = item
        Dim Resultado() As String
        Dim Nadas(0) As Char
        Nadas(0) = Delimitador
        Resultado = Total.Split(Nadas)
        Return Resultado(2)
    End Function
    Private Function SacarDescripcionTotal(ByVal item As String) As String
        Dim Total As String = item
        Dim Resultado() As String
        Dim Nadas(0) As Char
        Nadas(0) = Delimitador
        Resultado = Total.Split(Nadas)
        Return Resultado(0)
    End Function
    Private Function SacarCantidadTotal(ByVal item As String) As String
        Dim Total As String = item
        Dim Resultado() As String
        Dim Nadas(0) As Char
        Nadas(0) = Delimitador
        Resultado = Total.Split(Nadas)
        Return Resultado(1)
    End Function
    ''' <summary>
    ''' Gives the Y of the current row: TopMargin plus contador row heights plus imageHeight. With
    ''' TopMargin 0, contador 2, a 4 mm font and imageHeight 33, that is 41 mm.
    ''' </summary>
    Private Function YPosition() As Long
        Return TopMargin + ((contador * printFont.GetHeight(Grafico)) + imageHeight)
    End Function
#End Region

End Class
