' Moves a preparation detail line between the form's entry controls and in-memory DataTables, and
' sets how three read-only DataGrids show those tables. MakeDataSet and MakeDataSetDetVenta
' register their tables in myDataSet on first use. Each then either overwrites the row chosen by
' Linea or appends a new numbered row, depending on EstadoDetalle. CargarLinea takes the reverse
' path: it copies row Linea - 1 of detPreparar back into the controls and sets EstadoDetalle to 2,
' so the next save edits that row instead of adding one. Linea and EstadoDetalle are the shared
' state tying these calls together, and detPrepararDetVentas is filled as a row-for-row copy of
' detPreparar at the same index.
Option Compare Text
Imports System.Data.OleDb
Imports System.Data.SqlClient
Namespace stock
Partial Public Class OrdenPreparacionJefe
    Inherits System.Windows.Forms.Form

#Region "Detalle"

    ''' <summary>
    ''' Saves the current entry controls into detPreparar and copies the same values into
    ''' detPrepararDetVentas. With EstadoDetalle = 2 it overwrites row Linea - 1, which CargarLinea
    ''' set earlier; any other value appends a new line. Both tables are addressed by the same
    ''' position, so they must hold the same number of rows in the same order for the copy to land
    ''' on the matching line.
    ''' </summary>
    Private Sub MakeDataSet()
        'agregar la tabla detPreparar a myDataSet si aún no existe.
        If myDataSet.Tables.Contains("detPreparar") = False Then
            myDataSet.Tables.Add(detPreparar)
        End If
        If myDataSet.Tables.Contains("detPrepararDetVentas") = False Then
            myDataSet.Tables.Add(detPrepararDetVentas)
        End If

        ' Edit path. Linea is 1-based, so Linea = 1 writes Rows(0); a Linea of 0, or one above the
        ' row count, makes Rows throw IndexOutOfRangeException.
        If EstadoDetalle = 2 Then
            detPreparar.Rows(Linea - 1).Item("Codigo") = TextBox9.Text
            detPreparar.Rows(Linea - 1).Item("Descripcion") = TextBox10.Text
            detPreparar.Rows(Linea - 1).Item("CodPreparada") = TextBox12.Text
            ' CodProducto is not typed by the user: it is the value Validar_Tabla returns for the
            ' code in TextBox9, called with the company code from Principal.EmpCodigo.
            detPreparar.Rows(Linea - 1).Item("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, CStr(Principal.EmpCodigo), True)

            detPreparar.Rows(Linea - 1).Item("CantidadVendida") = TxtMoneda3.Text
            detPreparar.Rows(Linea - 1).Item("CantidadApreparar") = TxtMoneda13.Text
            detPreparar.Rows(Linea - 1).Item("CantidadPreparada") = TxtMoneda11.Text
            detPreparar.Rows(Linea - 1).Item("PendientePreparar") = TxtMoneda12.Text

            detPreparar.Rows(Linea - 1).Item("CantidadEntregada") = TxtMoneda2.Text
            detPreparar.Rows(Linea - 1).Item("PendienteEntregar") = TxtMoneda4.Text
            detPreparar.Rows(Linea - 1).Item("Deposito") = TextBox32.Text

            ' The mirror row is filled from detPreparar's cells, not from the controls, so both
            ' tables hold identical values after the edit.
            detPrepararDetVentas.Rows(Linea - 1).Item("Codigo") = detPreparar.Rows(Linea - 1).Item("Codigo")
            detPrepararDetVentas.Rows(Linea - 1).Item("Descripcion") = detPreparar.Rows(Linea - 1).Item("Descripcion")
            detPrepararDetVentas.Rows(Linea - 1).Item("CodPreparada") = detPreparar.Rows(Linea - 1).Item("CodPreparada")
            detPrepararDetVentas.Rows(Linea - 1).Item("CodProducto") = detPreparar.Rows(Linea - 1).Item("CodProducto")
            detPrepararDetVentas.Rows(Linea - 1).Item("CantidadVendida") = detPreparar.Rows(Linea - 1).Item("CantidadVendida")
            detPrepararDetVentas.Rows(Linea - 1).Item("CantidadPreparada") = detPreparar.Rows(Linea - 1).Item("CantidadPreparada")
            detPrepararDetVentas.Rows(Linea - 1).Item("PendientePreparar") = detPreparar.Rows(Linea - 1).Item("PendientePreparar")

            detPrepararDetVentas.Rows(Linea - 1).Item("CantidadEntregada") = detPreparar.Rows(Linea - 1).Item("CantidadEntregada")
            detPrepararDetVentas.Rows(Linea - 1).Item("PendienteEntregar") = detPreparar.Rows(Linea - 1).Item("PendienteEntregar")
            detPrepararDetVentas.Rows(Linea - 1).Item("CantidadApreparar") = detPreparar.Rows(Linea - 1).Item("CantidadApreparar")
            detPrepararDetVentas.Rows(Linea - 1).Item("Deposito") = detPreparar.Rows(Linea - 1).Item("Deposito")

            ' Clearing Linea and EstadoDetalle returns the form to add mode; a later save without
            ' a new CargarLinea appends rather than overwrites.
            Linea = 0
            EstadoDetalle = 0
        Else
            Dim fila As DataRow
            Dim fila2 As DataRow
            Dim nroFila As Integer
            Dim stex As String
            ' New lines are numbered one past the current count. Example: with 3 rows, nroFila is
            ' 4, the row gets Lin = 4, and after Rows.Add it sits at index 3, which is what
            ' Rows(nroFila - 1) reads below.
            nroFila = detPreparar.Rows.Count + 1
            fila = detPreparar.NewRow
            fila2 = detPrepararDetVentas.NewRow
            fila("Lin") = nroFila
            ' The row is added before its fields are set, so the cells below are written on a row
            ' already in the table; columns not assigned keep DBNull.
            detPreparar.Rows.Add(fila)
            detPreparar.Rows(nroFila - 1).Item("Codigo") = TextBox9.Text
            detPreparar.Rows(nroFila - 1).Item("Descripcion") = TextBox10.Text
            detPreparar.Rows(nroFila - 1).Item("CodPreparada") = TextBox12.Text

            detPreparar.Rows(nroFila - 1).Item("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, CStr(Principal.EmpCodigo), True)
            detPreparar.Rows(nroFila - 1).Item("CantidadVendida") = TxtMoneda3.Text
            detPreparar.Rows(nroFila - 1).Item("CantidadApreparar") = TxtMoneda13.Text
            detPreparar.Rows(nroFila - 1).Item("CantidadPreparada") = TxtMoneda11.Text

            detPreparar.Rows(nroFila - 1).Item("PendientePreparar") = TxtMoneda12.Text

            detPreparar.Rows(nroFila - 1).Item("CantidadEntregada") = TxtMoneda4.Text
            detPreparar.Rows(nroFila - 1).Item("PendienteEntregar") = TxtMoneda2.Text
            detPreparar.Rows(nroFila - 1).Item("Deposito") = TextBox32.Text
            ' CodProducto must convert to Long here and TextBox1 must hold a whole number; CLng
            ' throws InvalidCastException on empty text or DBNull. The returned string is shown in
            ' TxtMoneda1 with every dot replaced by a comma, so "12.5" becomes "12,5".
            stex = sentOrdenPreparacion.Producto_TotalEnt(CLng(TextBox1.Text), CLng(detPreparar.Rows(nroFila - 1).Item("CodProducto")), Principal.EmpCodigo)
            TxtMoneda1.Text = stex.Replace(".", ",")

            ' fila2 takes the same Lin as the detPreparar row, and that number comes from
            ' detPreparar's count. Index nroFila - 1 in detPrepararDetVentas is therefore the new
            ' row only when both tables had equal counts before the add.
            fila2("Lin") = nroFila
            detPrepararDetVentas.Rows.Add(fila2)
            detPrepararDetVentas.Rows(nroFila - 1).Item("Codigo") = detPreparar.Rows(nroFila - 1).Item("Codigo")
            detPrepararDetVentas.Rows(nroFila - 1).Item("Descripcion") = detPreparar.Rows(nroFila - 1).Item("Descripcion")
            detPrepararDetVentas.Rows(nroFila - 1).Item("CodPreparada") = detPreparar.Rows(nroFila - 1).Item("CodPreparada")
            detPrepararDetVentas.Rows(nroFila - 1).Item("CodProducto") = detPreparar.Rows(nroFila - 1).Item("CodProducto")
            detPrepararDetVentas.Rows(nroFila - 1).Item("CantidadVendida") = detPreparar.Rows(nroFila - 1).Item("CantidadVendida")

            detPrepararDetVentas.Rows(nroFila - 1).Item("CantidadPreparada") = detPreparar.Rows(nroFila - 1).Item("CantidadPreparada")
            detPrepararDetVentas.Rows(nroFila - 1).Item("CantidadEntregada") = detPreparar.Rows(nroFila - 1).Item("CantidadEntregada")
            detPrepararDetVentas.Rows(nroFila - 1).Item("PendienteEntregar") = detPreparar.Rows(nroFila - 1).Item("PendienteEntregar")
            detPrepararDetVentas.Rows(nroFila - 1).Item("PendientePreparar") = detPreparar.Rows(nroFila - 1).Item("PendientePreparar")
            detPrepararDetVentas.Rows(nroFila - 1).Item("CantidadApreparar") = detPreparar.Rows(nroFila - 1).Item("CantidadApreparar")
            detPrepararDetVentas.Rows(nroFila - 1).Item("Deposito") = detPreparar.Rows(nroFila - 1).Item("Deposito")
        End If
    End Sub

    ''' <summary>
    ''' Uses the same save pattern as MakeDataSet for the single table DetEntregaVentas: it
    ''' overwrites row Linea - 1 when EstadoDetalle = 2 and appends otherwise. It reads and resets
    ''' the same Linea and EstadoDetalle fields, so an edit started by CargarLinea is consumed by
    ''' whichever of the two save methods runs first.
    ''' </summary>
    Private Sub MakeDataSetDetVenta()
        'agregar la tabla DetEntregaVentas a myDataSet si aún no existe.

        If myDataSet.Tables.Contains("DetEntregaVentas") = False Then
            myDataSet.Tables.Add(DetEntregaVentas)
        End If
        If EstadoDetalle = 2 Then
            DetEntregaVentas.Rows(Linea - 1).Item("CodPreparada") = TextBox28.Text
            ' CodDeposito comes from the Tag of TextBox27 and Deposito from its Text, so that
            ' control must already carry the code in Tag when this runs.
            DetEntregaVentas.Rows(Linea - 1).Item("CodDeposito") = TextBox27.Tag
            DetEntregaVentas.Rows(Linea - 1).Item("Deposito") = TextBox27.Text
            DetEntregaVentas.Rows(Linea - 1).Item("NumOrPreparacion") = TextBox34.Text
            DetEntregaVentas.Rows(Linea - 1).Item("FechaPreparacion") = TextBox26.Text
            DetEntregaVentas.Rows(Linea - 1).Item("CantidadVendida") = TxtMoneda9.Text
            DetEntregaVentas.Rows(Linea - 1).Item("CantidadPreparada") = TxtMoneda17.Text
            DetEntregaVentas.Rows(Linea - 1).Item("CantidadApreparar") = TxtMoneda18.Text
            DetEntregaVentas.Rows(Linea - 1).Item("PendientePreparar") = TxtMoneda16.Text
            ' Returns the form to add mode after the overwrite, as MakeDataSet does.
            Linea = 0
            EstadoDetalle = 0
        Else
            Dim fila As DataRow
            Dim nroFila As Integer
            ' Numbering works as in MakeDataSet: with 0 rows the new line gets Lin 1 and sits at
            ' index 0.
            nroFila = DetEntregaVentas.Rows.Count + 1
            fila = DetEntregaVentas.NewRow
            fila("Lin") = nroFila
            DetEntregaVentas.Rows.Add(fila)
            DetEntregaVentas.Rows(nroFila - 1).Item("CodPreparada") = TextBox28.Text
            DetEntregaVentas.Rows(nroFila - 1).Item("CodDeposito") = TextBox27.Tag
            DetEntregaVentas.Rows(nroFila - 1).Item("Deposito") = TextBox27.Text
            DetEntregaVentas.Rows(nroFila - 1).Item("NumOrPreparacion") = TextBox34.Text
            DetEntregaVentas.Rows(nroFila - 1).Item("FechaPreparacion") = TextBox26.Text
            DetEntregaVentas.Rows(nroFila - 1).Item("CantidadVendida") = TxtMoneda9.Text
            DetEntregaVentas.Rows(nroFila - 1).Item("CantidadPreparada") = TxtMoneda17.Text
            DetEntregaVentas.Rows(nroFila - 1).Item("CantidadApreparar") = TxtMoneda18.Text
            DetEntregaVentas.Rows(nroFila - 1).Item("PendientePreparar") = TxtMoneda16.Text

        End If

    End Sub

    ''' <summary>
    ''' Builds the look of dgDetalle for the detPreparar table. A DataGridTableStyle applies only
    ''' when its MappingName equals the bound table's TableName, and each column style's MappingName
    ''' must equal a column name. Once column styles are added, only those columns show, so
    ''' CodPreparada, CodProducto and Deposito stay hidden in this grid.
    ''' </summary>
    Private Sub MakeDataStyle()

        Dim aStyle As New DataGridTableStyle
        aStyle.MappingName = "detPreparar"
        aStyle.AlternatingBackColor = Color.LightGray

        Dim stringCol As New DataGridTextBoxColumn
        stringCol.MappingName = "Lin"
        stringCol.HeaderText = "Linea"
        stringCol.Width = 45
        stringCol.Alignment = HorizontalAlignment.Right
        aStyle.GridColumnStyles.Add(stringCol)

        stringCol = New DataGridTextBoxColumn
        stringCol.MappingName = "Codigo"
        stringCol.HeaderText = "Codigo"
        stringCol.Width = 75
        stringCol.Alignment = HorizontalAlignment.Right
        aStyle.GridColumnStyles.Add(stringCol)

        stringCol = New DataGridTextBoxColumn
        stringCol.MappingName = "Descripcion"
        stringCol.HeaderText = "Descripción"
        stringCol.Width = 160
        aStyle.GridColumnStyles.Add(stringCol)

        stringCol = New DataGridTextBoxColumn
        stringCol.MappingName = "CantidadVendida"
        stringCol.HeaderText = "Cant.Venta"
        stringCol.Alignment = HorizontalAlignment.Right
        stringCol.Width = 65
        aStyle.GridColumnStyles.Add(stringCol)

        stringCol = New DataGridTextBoxColumn
        stringCol.MappingName = "CantidadPreparada"
        stringCol.HeaderText = "Cant.Preparada"
        stringCol.Alignment = HorizontalAlignment.Right
        stringCol.Width = 65
        aStyle.GridColumnStyles.Add(stringCol)

        stringCol = New DataGridTextBoxColumn
        stringCol.MappingName = "PendientePreparar"
        stringCol.HeaderText = "Pend.Preparar"
        stringCol.Alignment = HorizontalAlignment.Right
        stringCol.Width = 65
        aStyle.GridColumnStyles.Add(stringCol)

        stringCol = New DataGridTextBoxColumn
        stringCol.MappingName = "CantidadEntregada"
        stringCol.HeaderText = "Cant.Entregada"
        stringCol.Width = 65
        stringCol.Alignment = HorizontalAlignment.Right
        aStyle.GridColumnStyles.Add(stringCol)

        stringCol = New DataGridTextBoxColumn
        stringCol.MappingName = "PendienteEntregar"
        stringCol.HeaderText = "Pend.Entregar"
        stringCol.Width = 65
        stringCol.Alignment = HorizontalAlignment.Right
        aStyle.GridColumnStyles.Add(stringCol)

        stringCol = New DataGridTextBoxColumn
        stringCol.MappingName = "CantidadApreparar"
        stringCol.HeaderText = "Cant.A.Preparar"
        stringCol.Width = 65
        stringCol.Alignment = HorizontalAlignment.Right
        aStyle.GridColumnStyles.Add(stringCol)

        'Propiedad Grilla de Detalle
        aStyle.SelectionBackColor = Color.PaleGreen

        ' Clear runs before Add because the collection rejects a second style with the same
        ' MappingName; this lets the method be called more than once.
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(aStyle)

    End Sub
    ''' <summary>
    ''' Styles dgDetVentas over detPrepararDetVentas. Unlike dgDetalle, this grid shows Deposito and
    ''' leaves CantidadApreparar out, and its Lin column has no header and a 20-pixel width.
    ''' </summary>
    Private Sub MakeDataStyleDetVentas()

        Dim aStyle As New DataGridTableStyle
        aStyle.MappingName = "detPrepararDetVentas"
        aStyle.AlternatingBackColor = Color.LightGray

        Dim stringCol As New DataGridTextBoxColumn
        stringCol.MappingName = "Lin"
        stringCol.HeaderText = ""
        stringCol.Width = 20
        aStyle.GridColumnStyles.Add(stringCol)

        stringCol = New DataGridTextBoxColumn
        stringCol.MappingName = "Codigo"
        stringCol.HeaderText = "Codigo"
        stringCol.Width = 60
        aStyle.GridColumnStyles.Add(stringCol)

        stringCol = New DataGridTextBoxColumn
        stringCol.MappingName = "Descripcion"
        stringCol.HeaderText = "Descripción"
        stringCol.Width = 166
        aStyle.GridColumnStyles.Add(stringCol)

        stringCol = New DataGridTextBoxColumn
        stringCol.MappingName = "CantidadVendida"
        stringCol.HeaderText = "Cant.Venta"
        stringCol.Alignment = HorizontalAlignment.Right
        stringCol.Width = 60
        aStyle.GridColumnStyles.Add(stringCol)

        stringCol = New DataGridTextBoxColumn
        stringCol.MappingName = "CantidadPreparada"
        stringCol.HeaderText = "Cant.Preparada"
        stringCol.Alignment = HorizontalAlignment.Right
        stringCol.Width = 60
        aStyle.GridColumnStyles.Add(stringCol)

        stringCol = New DataGridTextBoxColumn
        stringCol.MappingName = "PendientePreparar"
        stringCol.HeaderText = "Pend.Preparar"
        stringCol.Alignment = HorizontalAlignment.Right
        stringCol.Width = 70
        aStyle.GridColumnStyles.Add(stringCol)

        stringCol = New DataGridTextBoxColumn
        stringCol.MappingName = "CantidadEntregada"
        stringCol.HeaderText = "Cant.Entregada"
        stringCol.Alignment = HorizontalAlignment.Right
        stringCol.Width = 65
        aStyle.GridColumnStyles.Add(stringCol)

        stringCol = New DataGridTextBoxColumn
        stringCol.MappingName = "PendienteEntregar"
        stringCol.HeaderText = "Pend.Entregar"
        stringCol.Width = 65
        stringCol.Alignment = HorizontalAlignment.Right
        aStyle.GridColumnStyles.Add(stringCol)

        stringCol = New DataGridTextBoxColumn
        stringCol.MappingName = "Deposito"
        stringCol.HeaderText = "Deposito"
        stringCol.Width = 65
        stringCol.Alignment = HorizontalAlignment.Right
        aStyle.GridColumnStyles.Add(stringCol)

        'Propiedad Grilla de Detalle
        aStyle.SelectionBackColor = Color.PaleGreen

        ' Uses the same Clear-then-Add order as MakeDataStyle, so repeated calls don't clash on
        ' the mapping name.
        dgDetVentas.ReadOnly = True
        dgDetVentas.TableStyles.Clear()
        dgDetVentas.TableStyles.Add(aStyle)
    End Sub
    ''' <summary>
    ''' Styles dgDetEntregas over DetEntregaVentas. CodPreparada and CodDeposito are filled by
    ''' MakeDataSetDetVenta but have no column style here, so they are not shown. PendientePreparar
    ''' is headed "Cant.Pendiente" in this grid.
    ''' </summary>
    Private Sub MakeDataStyleDetEntrega()

        Dim aStyle As New DataGridTableStyle
        aStyle.MappingName = "DetEntregaVentas"
        aStyle.AlternatingBackColor = Color.LightGray

        Dim stringCol As New DataGridTextBoxColumn
        stringCol.MappingName = "Lin"
        stringCol.HeaderText = ""
        stringCol.Width = 20
        aStyle.GridColumnStyles.Add(stringCol)

        stringCol = New DataGridTextBoxColumn
        stringCol.MappingName = "Deposito"
        stringCol.HeaderText = "Deposito"
        stringCol.Width = 127
        aStyle.GridColumnStyles.Add(stringCol)

        stringCol = New DataGridTextBoxColumn
        stringCol.MappingName = "NumOrPreparacion"
        stringCol.HeaderText = "NroOrden"
        stringCol.Width = 80
        aStyle.GridColumnStyles.Add(stringCol)

        stringCol = New DataGridTextBoxColumn
        stringCol.MappingName = "FechaPreparacion"
        stringCol.HeaderText = "FechaPreparacion"
        stringCol.Width = 97
        aStyle.GridColumnStyles.Add(stringCol)

        stringCol = New DataGridTextBoxColumn
        stringCol.MappingName = "CantidadVendida"
        stringCol.HeaderText = "Cant.Venta"
        stringCol.Width = 74
        stringCol.Alignment = HorizontalAlignment.Right
        aStyle.GridColumnStyles.Add(stringCol)

        stringCol = New DataGridTextBoxColumn
        stringCol.MappingName = "CantidadPreparada"
        stringCol.HeaderText = "Cant.Preparada"
        stringCol.Width = 75
        stringCol.Alignment = HorizontalAlignment.Right
        aStyle.GridColumnStyles.Add(stringCol)

        stringCol = New DataGridTextBoxColumn
        stringCol.MappingName = "CantidadApreparar"
        stringCol.HeaderText = "Cant.A.Preparar"
        stringCol.Width = 85
        stringCol.Alignment = HorizontalAlignment.Right
        aStyle.GridColumnStyles.Add(stringCol)

        stringCol = New DataGridTextBoxColumn
        stringCol.MappingName = "PendientePreparar"
        stringCol.HeaderText = "Cant.Pendiente"
        stringCol.Width = 65
        stringCol.Alignment = HorizontalAlignment.Right
        aStyle.GridColumnStyles.Add(stringCol)

        'Propiedad Grilla de Detalle
        aStyle.SelectionBackColor = Color.PaleGreen

        dgDetEntregas.ReadOnly = True
        dgDetEntregas.TableStyles.Clear()
        dgDetEntregas.TableStyles.Add(aStyle)
    End Sub

    ''' <summary>
    ''' Public entry for starting a new line: it clears the detail through limpiarDetalle and puts
    ''' the cursor in TxtMoneda2. It changes neither EstadoDetalle nor Linea, so a pending edit
    ''' state is left as it was.
    ''' </summary>
    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        TxtMoneda2.Focus()
    End Sub


    ''' <summary>
    ''' Reverse of MakeDataSet: copies row Linea - 1 of detPreparar into the entry controls and ends
    ''' by setting EstadoDetalle = 2, so the next MakeDataSet call overwrites this row. Linea must
    ''' already point at an existing row, counting from 1.
    ''' </summary>
    Private Sub CargarLinea()
        'Traigo el codigo de producto
        TextBox9.Text = detPreparar.Rows(Linea - 1).Item("Codigo")
        ' TextBox9.Tag keeps the value Validar_Tabla returns for the row's code. The next line
        ' converts it with CLng, together with TextBox4.Tag, so both must be numeric.
        TextBox9.Tag = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, CStr(Principal.EmpCodigo), True)
        'Traigo el stock disponible del producto
        TxtMoneda1.Text = sentOrdenPreparacion.Producto_TotalEnt(CLng(TextBox4.Tag), CLng(TextBox9.Tag), Principal.EmpCodigo)
        'Traigo la descripcion
        TextBox10.Text = detPreparar.Rows(Linea - 1).Item("Descripcion")
        'Traigo la cantidad vendida
        Dim ctV As Decimal
        ' Each quantity passes through a Decimal local before reaching its text box. A DBNull cell
        ' throws InvalidCastException here, and the Decimal-to-String conversion formats the
        ' number with the current culture.
        ctV = detPreparar.Rows(Linea - 1).Item("CantidadVendida")
        TxtMoneda3.Text = ctV
        'Traigo cantidad preparada
        Dim ctPrep As Decimal
        ctPrep = detPreparar.Rows(Linea - 1).Item("CantidadPreparada")
        TxtMoneda11.Text = ctPrep
        ' TextoSQL receives the freshly assigned text of the same control; the same
        ' assign-then-TextoSQL pair repeats for each quantity field below.
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        'Traigo la cantidad pendiente de preparar
        Dim ctPendPrepara As Decimal
        ctPendPrepara = detPreparar.Rows(Linea - 1).Item("PendientePreparar")
        TxtMoneda12.Text = ctPendPrepara
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        'traigo la cantidad traida
        Dim ctTrayd As Decimal
        ctTrayd = detPreparar.Rows(Linea - 1).Item("CantidadEntregada")
        TxtMoneda2.Text = ctTrayd
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        'traigo la cantidad pendiente 
        Dim ctPend As Decimal
        ctPend = detPreparar.Rows(Linea - 1).Item("PendienteEntregar")
        TxtMoneda4.Text = ctPend
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        'traigo la cantidad a preparar
        Dim ctPrepara As Decimal
        ctPrepara = detPreparar.Rows(Linea - 1).Item("CantidadApreparar")
        TxtMoneda13.Text = ctPrepara
        TxtMoneda13.TextoSQL(TxtMoneda13.Text)
        ' aux4 and every quantity field are filled before Calculos is called, so Calculos runs
        ' only after the whole row is loaded.
        aux4.Text = TxtMoneda4.Text
        Calculos()
        TxtMoneda13.Focus()
        ' EstadoDetalle is set last: if any earlier step throws, the form stays out of edit mode
        ' and a later save appends.
        EstadoDetalle = 2
    End Sub
#End Region

End Class
End Namespace
