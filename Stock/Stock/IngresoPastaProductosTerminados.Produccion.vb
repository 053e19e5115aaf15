Namespace Stock
''' <summary>
''' The pasta entry's fields that its files leave out, its two starts (alone, or from the order screen
''' that has just saved an order, PantallaOrdenPasta, with control 1) and its production lines
''' (dtProduccion, one an order received) kept through LineasProduccion.
''' </summary>
Partial Public Class IngresoPastaProductosTerminados

    Dim sentOrdenProduccion As New SentOrdenProduccionDerivado.OrdenProduccionPasta
    Dim dtCodigo, dtDescripcion, dtDatos As DataTable
    Dim Color1, Color2, usuario, msjCancelar As String
    Dim decimales As Integer
    Dim CargarDatos As Boolean
    Dim sucursalProd, comprobanteProd As Long
    ''' <summary>The order screen (OrdenProduccionPasta) that opened this entry, read through its fields.</summary>
    Dim PantallaOrdenPasta As Object
    ''' <summary>1 while the entry belongs to the order just saved on PantallaOrdenPasta.</summary>
    Dim control As Integer

    Public Sub New()
        InitializeComponent()
        MakeTableProduccion()
    End Sub

    Public Sub New(ByVal pantallaOrden As Object)
        Me.New()
        PantallaOrdenPasta = pantallaOrden
        control = 1
    End Sub

    Private Sub MakeDataStyleProduccion()
        LineasProduccion.Estilo(dgProduccion, Me.Width - 870)
    End Sub

    Public Sub AgregarNuevaProduccion()
        LineasProduccion.Limpiar(TextBox7, TextBox11, TextBox9, TextBox10, TxtMoneda3, TxtMoneda4, TxtMoneda5)
    End Sub

    ''' <summary>Adds the line typed when it is complete.</summary>
    Public Sub AgregarProduccion()
        If Not LineasProduccion.Valida(TextBox7, TextBox11, TxtMoneda3, dtProduccion, False, WinPopup1) Then Exit Sub
        MakeDataSetProduccion()
        MakeDataStyleProduccion()
        dgProduccion.DataSource = dtProduccion
        AgregarNuevaProduccion()
        TextBox7.Focus()
    End Sub

    ''' <summary>The line typed as a new line of the grid.</summary>
    Private Sub MakeDataSetProduccion()
        Dim fila As DataRow = dtProduccion.NewRow
        fila("LIN") = dtProduccion.Rows.Count + 1
        fila("CODCOMPROBANTE") = Val(TextBox7.Tag) : fila("COMPROBANTE") = TextBox7.Text
        fila("CODORDEN") = Val(TextBox11.Tag) : fila("ORDEN") = TextBox11.Text
        fila("CODPRODUCTO") = Val(TextBox9.Tag) : fila("CODIGOBARRA") = TextBox9.Text : fila("PRODUCTO") = TextBox10.Text
        fila("MEDIDA") = funcion.Descripcion_Tabla("U.DESMEDIDA", "UNIDADMEDIDA U INNER JOIN PRODUCTOS P ON P.CODMEDIDA = U.CODMEDIDA", "P.CODPRODUCTO = " & Val(TextBox9.Tag) & "---", "", EmpCodigo)
        fila("CANTIDAD") = TxtMoneda3.Text : fila("COSTO") = TxtMoneda4.Text : fila("TOTAL") = TxtMoneda5.Text
        dtProduccion.Rows.Add(fila)
        LineasProduccion.Totales(dtProduccion, TxtMoneda6, TxtMoneda7)
    End Sub

    ''' <summary>Deletes the grid's current line after asking.</summary>
    Private Sub EliminarDetalleProduccion()
        LineasProduccion.Eliminar(dtProduccion, dgProduccion.CurrentRowIndex, "Ingreso de Producción de Pasta")
        LineasProduccion.Totales(dtProduccion, TxtMoneda6, TxtMoneda7)
    End Sub

End Class
End Namespace
