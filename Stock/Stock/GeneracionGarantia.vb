' Lets the user step through the company's sales whose ESTADO is null or zero, and generate, print
' or delete warranties for the products on each. Load fills dtVentas with their codes in CODVENTA
' order and shows the last one. Every move goes through Mostrar, which clamps the index into
' posicion, clears the screen and calls MostrarVenta. MostrarVenta fills the header controls,
' keeps the customer code in TextBox2.Tag and binds the grid to the warranty-bearing lines, with
' only SERIE editable. Generating and deleting both read the grid and the header, then call
' MostrarVenta again so the grid and the enabled buttons match the stored warranties.
Imports System.Windows.Forms
#Const SinCuenta = 0
#Const DESCRIPCIONALTERNATIVA = 1
#Const FACTURAPRODUCTO = 1 'si se hace en 2 pasos
#Const FACTURACLIENTE = 1
#Const MODIFICACIONCANT = 1


Namespace Stock
Partial Public Class GeneracionGarantia
    Inherits System.Windows.Forms.Form
    ' Funcion
    Dim sentFuncion As New Funcion.Funcion
    Dim sentfuncion2 As New Funcion.Cadenas
    'sentVentas
    Dim sentVentas As New SentVentas.Ventas
    Dim sentIva As New SentIva.IVA
    Dim SentSaldoCliente As New SentSaldoCliente.SaldoCliente
    Dim sentautorizacion As New SentAutorizacion.Autorizacion
    Dim sentdetpc As New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
    'Variables de uso Interno normal
    Dim sentVtaGarantia As New sentVentasGarantia

    'Para grabar y usar datos
    Private WithEvents myDataGrid As DataGrid
    Private WithEvents mydatagrid2 As DataGrid
    Dim hola As System.Data.DataSet
    Dim myDataSet As New System.Data.DataSet("myDataSet")
    Dim myDataSet2 As New System.Data.DataSet("myDataSet2")
    Dim detVentas As New DataTable("detVentas")
    Dim detCobranza As New DataTable("detCobranza")
    Dim detPrecio As New DataTable()
    Dim detRemision As New DataTable("detRemision")
    Dim CargarDatos As Boolean = True
    ' para proximo registro 
    Dim dsRecorrer As New DataSet
    'para regisros en foco
    Dim dsMoverVentas As New DataSet
    Dim detVentas2 As New DataTable
    Dim txtPrecio As New TxtMoneda.TxtMoneda
    Dim autorizavenci As Long = 0
    Dim autorizalimi As Long = 0
    Dim estadotxt As New TextBox()
    Dim activotxt As New TextBox()
    ' iva
    Dim TablaIva As New DataTable
    Dim dsIva2 As New DataSet
    'descuento
    Dim TablaDescuento As New DataTable
    Dim dsDescuento As New DataSet

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are only released on an explicit dispose, not from the finalizer path.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region "Generación de Garantías"

    ' The sales in force of the company, oldest first: the records this screen goes through.
    Private dtVentas As DataTable
    ''' <summary>
    ''' Index in dtVentas of the sale on screen; Mostrar always stores it clamped to 0..Count-1.
    ''' </summary>
    Private posicion As Integer

    ''' <summary>
    ''' Generación de Garantías goes through the sales; each shows its products that carry a
    ''' warranty (PRODUCTOS.GARANTIA, in months) with the warranties already generated for them
    ''' (VENTASGARANTIA), whose series are typed in the grid.
    ''' </summary>
    Private Sub GeneracionGarantia_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Text = "Generación de Garantías"
        ' A null ESTADO counts as 0, so sales without a state are included.
        dtVentas = sentFuncion.TraerDataTable("SELECT CODVENTA FROM VENTAS WHERE ISNULL(ESTADO, 0) = 0 AND CODEMPRESA = " & EmpCodigo & " ORDER BY CODVENTA")
        Mostrar(dtVentas.Rows.Count - 1)
    End Sub

    ''' <summary>F1 generates, F2 prints, Escape closes.</summary>
    Private Sub GeneracionGarantia_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            ' A key only acts while its button is enabled, so F1 does nothing once every line
            ' already has a warranty.
            Case Keys.F1 : If cmdGrabar.Enabled Then cmdGrabar.PerformClick()
            Case Keys.F2 : If cmdImprimir.Enabled Then cmdImprimir.PerformClick()
            Case Keys.Escape : Close()
        End Select
    End Sub

    ''' <summary>
    ''' Clamping makes Anterior on the first sale and Siguiente on the last reshow the same sale,
    ''' and -1 from a failed lookup shows the first. With no sales the screen stays cleared and
    ''' posicion keeps its old value.
    ''' </summary>
    Private Sub Mostrar(ByVal nueva As Integer)
        LimpiarGarantia()
        If dtVentas.Rows.Count = 0 Then Exit Sub
        posicion = Math.Max(0, Math.Min(nueva, dtVentas.Rows.Count - 1))
        MostrarVenta(CLng(dtVentas.Rows(posicion)("CODVENTA")))
    End Sub

    Private Sub LimpiarGarantia()
        For Each caja As Control In New Control() {TextBox1, TextBox2, TextBox3, TextBox4, TextBox5, TextBox7, Label19, Label20, Label29}
            caja.Text = ""
        Next
        ' The customer code lives in the Tag, so it is reset along with the visible fields.
        TextBox2.Tag = 0
        dgDetalle.DataSource = Nothing
        cmdGrabar.Enabled = False
        cmdEliminar.Enabled = False
    End Sub

    ''' <summary>The sale's header and its products under warranty, each with its warranty if generated.</summary>
    Private Sub MostrarVenta(ByVal codVenta As Long)
        Dim venta As DataTable = sentFuncion.TraerDataTable("SELECT V.CODVENTA, RTRIM(V.NUMVENTA) AS NUMVENTA, CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS FECHAVENTA, " &
            "V.CODCLIENTE, RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, LTRIM(RTRIM(ISNULL(C.APELLIDO, '')) + ' ' + RTRIM(ISNULL(C.NOMBRE, ''))) AS CLIENTE, " &
            "RTRIM(T.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTE, RTRIM(VE.NUMVENDEDOR) AS NUMVENDEDOR, RTRIM(VE.DESVENDEDOR) AS DESVENDEDOR " &
            "FROM VENTAS V LEFT JOIN CLIENTES C ON C.CODCLIENTE = V.CODCLIENTE LEFT JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = V.CODCOMPROBANTE " &
            "LEFT JOIN VENDEDOR VE ON VE.CODVENDEDOR = V.CODVENDEDOR WHERE V.CODVENTA = " & codVenta)
        ' If the sale is gone, the cleared screen from Mostrar stays and both action buttons
        ' remain disabled.
        If venta.Rows.Count = 0 Then Exit Sub
        Dim fila As DataRow = venta.Rows(0)
        TextBox1.Text = CStr(codVenta)
        TextBox3.Text = fila("NUMTIPOCOMPRO") & ""
        Label20.Text = fila("DESCOMPROBANTE") & ""
        TextBox4.Text = fila("NUMVENTA") & ""
        TextBox5.Text = fila("FECHAVENTA") & ""
        TextBox2.Text = fila("NUMCLIENTE") & ""
        ' The code, not the shown number, is what cmdGrabar passes to Insertar.
        TextBox2.Tag = fila("CODCLIENTE")
        Label19.Text = fila("CLIENTE") & ""
        TextBox7.Text = fila("NUMVENDEDOR") & ""
        Label29.Text = fila("DESVENDEDOR") & ""
        ' The left join means a product with no warranty yet still appears, with CODVTAGARANTIA 0
        ' and an empty SERIE. Products whose GARANTIA is 0 or null are left out.
        Dim garantias As DataTable = sentFuncion.TraerDataTable("SELECT VD.CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGO, RTRIM(P.DESPRODUCTO) AS DESCRIPCION, " &
            "VD.CANTIDADVENTA AS CANTIDAD, ISNULL(P.GARANTIA, 0) AS GARANTIA, ISNULL(VG.CODVTAGARANTIA, 0) AS CODVTAGARANTIA, RTRIM(ISNULL(VG.SERIE, '')) AS SERIE, " &
            "CONVERT(VARCHAR(10), VG.FECFINGARANTIA, 103) AS VENCE FROM VENTASDETALLE VD INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = VD.CODPRODUCTO " &
            "LEFT JOIN VENTASGARANTIA VG ON VG.CODVENTA = VD.CODVENTA AND VG.CODPRODUCTO = VD.CODPRODUCTO " &
            "WHERE VD.CODVENTA = " & codVenta & " AND ISNULL(P.GARANTIA, 0) > 0 ORDER BY VD.LINEANUMERO")
        For Each columna As DataColumn In garantias.Columns
            ' Only SERIE can be typed in the grid; the other columns feed the insert and must stay
            ' as read.
            columna.ReadOnly = columna.ColumnName <> "SERIE"
        Next
        dgDetalle.DataSource = garantias
        ' A sale with some lines generated and some not enables both buttons.
        cmdGrabar.Enabled = garantias.Select("CODVTAGARANTIA = 0").Length > 0
        cmdEliminar.Enabled = garantias.Select("CODVTAGARANTIA <> 0").Length > 0
    End Sub

    ''' <summary>
    ''' Generates the warranty of each product of the sale that has none yet: from the sale's date,
    ''' for the product's months, with the series typed, for the sale's customer.
    ''' </summary>
    Private Sub cmdGrabar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Dim garantias As DataTable = CType(dgDetalle.DataSource, DataTable)
        If garantias Is Nothing Then Exit Sub
        ' Commits the cell being edited so a series still in the editor reaches the row before it
        ' is read.
        BindingContext(garantias).EndCurrentEdit()
        ' FECHAVENTA was formatted dd/mm/yyyy (style 103) and is parsed back with CDate, so the
        ' current culture must read it in that order.
        Dim desde As Date = CDate(TextBox5.Text)
        Dim generadas As Integer = 0
        ' Only lines without a warranty are inserted; existing ones are never overwritten.
        For Each fila As DataRow In garantias.Select("CODVTAGARANTIA = 0")
            ' The end date is the sale date plus GARANTIA months. For example, 15/03 with 12 ends
            ' on 15/03 of the next year, and AddMonths clamps the day, so the 31st plus 1 month
            ' ends on the last day of the next month. The customer code is passed in both of the
            ' last two arguments.
            If sentVtaGarantia.Insertar(TextBox1.Text, CLng(fila("CODPRODUCTO")), EmpCodigo, fila("SERIE") & "", CInt(fila("GARANTIA")), "MESES", desde.ToString("dd/MM/yyyy"),
                                        desde.AddMonths(CInt(fila("GARANTIA"))).ToString("dd/MM/yyyy"), UsuCodigo, CStr(TextBox2.Tag), CStr(TextBox2.Tag)) Then generadas += 1
        Next
        ' The message only reflects whether at least one insert returned True, not whether all
        ' did.
        Mensaje(If(generadas > 0, "Garantías generadas correctamente", "No se han generado garantías"), WinPopup1)
        ' Reloading picks up the new CODVTAGARANTIA values and re-evaluates which buttons are
        ' enabled.
        MostrarVenta(CLng(TextBox1.Text))
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        If MsgBox("¿Desea eliminar las garantías de esta venta?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Eliminar") <> MsgBoxResult.Yes Then Exit Sub
        ' Every stored warranty of the sale is deleted, not just a selected line.
        For Each fila As DataRow In CType(dgDetalle.DataSource, DataTable).Select("CODVTAGARANTIA <> 0")
            sentVtaGarantia.Eliminar(CLng(fila("CODVTAGARANTIA")), CLng(TextBox1.Text), CLng(fila("CODPRODUCTO")), UsuCodigo, EmpCodigo)
        Next
        MostrarVenta(CLng(TextBox1.Text))
    End Sub

    Private Sub cmdImprimir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click
        ' TextBox1 is empty after LimpiarGarantia, so nothing prints when no sale is shown.
        If TextBox1.Text <> "" Then ImprimirComprobante()
    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click, cmdCancelar.Click
        ' Reloads the current sale, dropping any series typed but not generated.
        Mostrar(posicion)
    End Sub

    Private Sub BuscarXNumero()
        Buscar_Tabla_Ultimo("VENTAS V INNER JOIN CLIENTES C ON V.CODCLIENTE = C.CODCLIENTE", "LTRIM(RTRIM(C.APELLIDO) + ' ' + RTRIM(C.NOMBRE))", "V.CODVENTA", "V.NUMVENTA",
                            "Buscar Venta", "ISNULL(V.ESTADO, 0) = 0 AND V.CODEMPRESA = ", "", "", "CONVERT(VARCHAR(10), V.FECHAVENTA, 103)", "Fecha")
        ' A chosen sale that is not in dtVentas gives Nothing, IndexOf returns -1, and Mostrar
        ' then shows the first sale.
        If Campo_clave_tablas <> "0" Then Mostrar(dtVentas.Rows.IndexOf(dtVentas.Select("CODVENTA = " & CLng(Campo_clave_tablas)).FirstOrDefault()))
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Mostrar(0)
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Mostrar(posicion - 1)
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Mostrar(posicion + 1)
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Mostrar(dtVentas.Rows.Count - 1)
    End Sub

#End Region

End Class
End Namespace
