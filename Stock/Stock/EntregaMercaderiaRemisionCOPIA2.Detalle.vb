' Builds and shows the in-memory detail of a goods delivery on this form. MakeDataSet copies the
' entry fields into detEntrega and into a mirror table, detEntregaDetVentas, and
' MakeDataSetDetVenta appends delivery history rows to DetEntregaVentas. The three MakeDataStyle
' routines bind column layouts to dgDetalle, dgDetEntregas and dgDetVentas by table name. This
' code keeps the two detail tables in step row for row, so index n-1 in each holds line n.
' CargarLinea loads a detEntrega row back into the fields and sets EstadoDetalle to 2, which makes
' the next MakeDataSet call overwrite that row instead of appending one; Option Compare Text makes
' the string equality tests here ignore case.
Option Compare Text
Namespace stock
Partial Public Class EntregaMercaderiaRemisionCOPIA2
    Inherits System.Windows.Forms.Form

#Region "AvMakeDataSet"
    ''' <summary>
    ''' Writes the entry fields into an existing line when EstadoDetalle is 2, or as a new line at
    ''' the end otherwise. Inside this method Linea is the parameter, since VB names ignore case, so
    ''' the edit branch needs the caller to pass the 1-based line number; with the default 0 it
    ''' would index Rows(-1) and throw.
    ''' </summary>
    Private Sub MakeDataSet(Optional ByVal linea As Integer = 0)
        ' Tables are added on first use only. The check is by name, so it relies on detEntrega
        ' having the TableName detEntrega, because a table already in the set cannot be added a
        ' second time.
        If myDataSet.Tables.Contains("detEntrega") = False Then
            myDataSet.Tables.Add(detEntrega)
        End If
        If myDataSet.Tables.Contains("detEntregaDetVentas") = False Then
            myDataSet.Tables.Add(detEntregaDetVentas)
        End If
        If EstadoDetalle = 2 Then ' Si se edita el dato
            detEntrega.Rows(Linea - 1)!Codigo = TextBox9.Text
            detEntrega.Rows(Linea - 1)!Descripcion = TextBox10.Text
            detEntrega.Rows(Linea - 1)!CantidadVentas = TxtMoneda3.Text
            detEntrega.Rows(Linea - 1)!Pendientes = cantPendiente
            ' The delivered quantity is what was already delivered plus this delivery:
            ' cantEntregada 5 and cantEntrega 3 store 8, while TotalEntrega below keeps the
            ' earlier 5.
            detEntrega.Rows(Linea - 1)!CantidadEntregada = cantEntregada + cantEntrega
            detEntrega.Rows(Linea - 1)!CantidadAEntregar = cantEntrega
            detEntrega.Rows(Linea - 1)!CantidadPreparada = TxtMoneda14.Text
            detEntrega.Rows(Linea - 1)!Sucursal = TextBox8.Text
            detEntrega.Rows(Linea - 1)!CodEntrega = TextBox12.Text
            detEntrega.Rows(Linea - 1)!Eliminado = 0
            ' CodProducto is looked up again from the barcode in TextBox9, so changing the code on
            ' an edited line also changes the product the row points to.
            detEntrega.Rows(Linea - 1)!CodProducto = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo, True)
            detEntrega.Rows(Linea - 1)!TotalEntrega = cantEntregada
            detEntrega.Rows(Linea - 1)!CostoUltimo = TxtMoneda11.Text
            detEntrega.Rows(Linea - 1)!CostoPromedio = TxtMoneda12.Text
            '----------------------------detEntregaDetVentas----------------------------
            detEntregaDetVentas.Rows(Linea - 1)!Codigo = TextBox9.Text
            detEntregaDetVentas.Rows(Linea - 1)!Descripcion = TextBox10.Text
            ' The mirror row copies quantities, delivery code, product and totals from the
            ' detEntrega row just written, so both tables show the same figures; only code,
            ' description and branch come from the text boxes.
            detEntregaDetVentas.Rows(Linea - 1)!CantidadVentas = detEntrega.Rows(Linea - 1)!CantidadVentas
            detEntregaDetVentas.Rows(Linea - 1)!CantidadPreparada = detEntrega.Rows(Linea - 1)!CantidadPreparada
            detEntregaDetVentas.Rows(Linea - 1)!CantidadEntregada = detEntrega.Rows(Linea - 1)!CantidadEntregada
            detEntregaDetVentas.Rows(Linea - 1)!Sucursal = TextBox8.Text
            detEntregaDetVentas.Rows(Linea - 1)!CodEntrega = detEntrega.Rows(Linea - 1)!CodEntrega
            detEntregaDetVentas.Rows(Linea - 1)!Eliminado = 0
            detEntregaDetVentas.Rows(Linea - 1)!CodProducto = detEntrega.Rows(Linea - 1)!CodProducto
            detEntregaDetVentas.Rows(Linea - 1)!TotalEntrega = detEntrega.Rows(Linea - 1)!TotalEntrega
            detEntregaDetVentas.Rows(Linea - 1)!Pendientes = detEntrega.Rows(Linea - 1)!Pendientes
            ' Clearing Linea and EstadoDetalle returns to the no-edit state; Linea here is the
            ' parameter, so only its local value is reset.
            Linea = 0
            EstadoDetalle = 0 '-> No agregar ni editar
        Else
            'Agrega Datos en el DataSet
            Dim nrofilas As Integer
            Dim fila As DataRow
            Dim aux, impor As String
            Dim DesCH As Decimal
            ' Lines are numbered 1-based by count: with 3 rows, nrofilas is 4, Lin gets 4 and the
            ' new row sits at index 3. Rows(nrofilas - 1) finds it only because Rows.Add appends
            ' at the end.
            nrofilas = detEntrega.Rows.Count() + 1
            fila = detEntrega.NewRow()
            Dim filaVentas As DataRow
            ' The mirror row is created now but added only after the total lookup below succeeds,
            ' so a failure there leaves detEntregaDetVentas untouched.
            filaVentas = detEntregaDetVentas.NewRow()
            fila!Lin = nrofilas
            detEntrega.Rows.Add(fila)
            detEntrega.Rows(nrofilas - 1)!Codigo = TextBox9.Text
            detEntrega.Rows(nrofilas - 1)!Descripcion = TextBox10.Text
            detEntrega.Rows(nrofilas - 1)!CantidadVentas = TxtMoneda3.Text
            detEntrega.Rows(nrofilas - 1)!CantidadEntregada = TxtMoneda2.Text
            detEntrega.Rows(nrofilas - 1)!CantidadAEntregar = TxtMoneda13.Text
            detEntrega.Rows(nrofilas - 1)!CantidadPreparada = TxtMoneda14.Text
            ' The branch falls back from TextBox8 to TextBox37 and then to TextBox17, taking the
            ' first one that is not empty; the mirror row below takes TextBox8 as it is.
            If TextBox8.Text = "" Then
                If TextBox37.Text = "" Then
                    detEntrega.Rows(nrofilas - 1)!Sucursal = TextBox17.Text
                Else
                    detEntrega.Rows(nrofilas - 1)!Sucursal = TextBox37.Text
                End If
            Else
                detEntrega.Rows(nrofilas - 1)!Sucursal = TextBox8.Text
            End If
            detEntrega.Rows(nrofilas - 1)!CodEntrega = TextBox12.Text
            detEntrega.Rows(nrofilas - 1)!Eliminado = 0
            detEntrega.Rows(nrofilas - 1)!CodProducto = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo, True)
            ' CLng throws if TextBox1 or the CodProducto just looked up cannot be read as a whole
            ' number. In that case the row already added is taken out of detEntrega again and the
            ' error is passed on, so both detail tables keep the same rows.
            Try
                aux = sentEntregaMercaderia.Producto_TotalEnt(CLng(TextBox1.Text), CLng(detEntrega.Rows(nrofilas - 1)!CodProducto), Principal.EmpCodigo)
            Catch
                detEntrega.Rows.Remove(fila)
                Throw
            End Try
            ' Any dot in the returned total is changed to a comma before it is shown and stored,
            ' so 12.5 becomes 12,5.
            TxtMoneda1.Text = aux.Replace(".", ",")
            detEntrega.Rows(nrofilas - 1)!TotalEntrega = TxtMoneda1.Text
            ' Pendientes and the two costs are taken from fields filled beforehand and are not
            ' computed here.
            detEntrega.Rows(nrofilas - 1)!Pendientes = TxtMoneda4.Text
            detEntrega.Rows(nrofilas - 1)!CostoUltimo = TxtMoneda11.Text
            detEntrega.Rows(nrofilas - 1)!CostoPromedio = TxtMoneda12.Text
            '----------------------------------------------------------------------------------------------------------------------
            filaVentas!Ven = nrofilas
            detEntregaDetVentas.Rows.Add(filaVentas)
            detEntregaDetVentas.Rows(nrofilas - 1)!Codigo = TextBox9.Text
            detEntregaDetVentas.Rows(nrofilas - 1)!Descripcion = TextBox10.Text
            detEntregaDetVentas.Rows(nrofilas - 1)!CantidadVentas = detEntrega.Rows(nrofilas - 1)!CantidadVentas
            detEntregaDetVentas.Rows(nrofilas - 1)!CantidadPreparada = detEntrega.Rows(nrofilas - 1)!CantidadPreparada
            detEntregaDetVentas.Rows(nrofilas - 1)!CantidadEntregada = detEntrega.Rows(nrofilas - 1)!CantidadEntregada
            detEntregaDetVentas.Rows(nrofilas - 1)!Sucursal = TextBox8.Text
            detEntregaDetVentas.Rows(nrofilas - 1)!CodEntrega = detEntrega.Rows(nrofilas - 1)!CodEntrega
            detEntregaDetVentas.Rows(nrofilas - 1)!Eliminado = 0
            ' The product code is looked up once more by barcode instead of being copied from the
            ' detEntrega row.
            detEntregaDetVentas.Rows(nrofilas - 1)!CodProducto = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo, True)
            detEntregaDetVentas.Rows(nrofilas - 1)!TotalEntrega = detEntrega.Rows(nrofilas - 1)!TotalEntrega
            detEntregaDetVentas.Rows(nrofilas - 1)!Pendientes = detEntrega.Rows(nrofilas - 1)!Pendientes

        End If
    End Sub

#End Region

#Region "AMakeDataSet"
    ''' <summary>
    ''' This appends one row of delivery history to DetEntregaVentas. CargarDetalleVenta refills a
    ''' new table from the database, so the edit state of dgDetalle (EstadoDetalle, Linea) is
    ''' neither used nor cleared here.
    ''' </summary>
    Private Sub MakeDataSetDetVenta()
        If myDataSet.Tables.Contains("DetEntregaVentas") = False Then
            myDataSet.Tables.Add(DetEntregaVentas)
        End If
        'Agrega Datos en el DataSet
        Dim nrofilas2 As Integer
        Dim fila2 As DataRow
        ' Ent numbers history rows from 1 in the order they are added, as Lin does in detEntrega.
        nrofilas2 = DetEntregaVentas.Rows.Count() + 1
        fila2 = DetEntregaVentas.NewRow()
        fila2!Ent = nrofilas2
        DetEntregaVentas.Rows.Add(fila2)
        DetEntregaVentas.Rows(nrofilas2 - 1)!CodEntrega = TextBox28.Text
        ' The branch code is read from the Tag of TextBox27 and the branch name from its Text.
        DetEntregaVentas.Rows(nrofilas2 - 1)!CodSucursal = TextBox27.Tag
        DetEntregaVentas.Rows(nrofilas2 - 1)!DesSucursal = TextBox27.Text
        DetEntregaVentas.Rows(nrofilas2 - 1)!FechaEntrega = TextBox26.Text
        DetEntregaVentas.Rows(nrofilas2 - 1)!CantidadEntregada = TxtMoneda9.Text
        DetEntregaVentas.Rows(nrofilas2 - 1)!NumRemision = TextBox34.Text
        DetEntregaVentas.Rows(nrofilas2 - 1)!NumReparto = TextBox36.Text
    End Sub
#End Region

#Region "MakeDataStyle"
    ''' <summary>
    ''' Shows detEntrega in dgDetalle. The DataGrid applies a style whose MappingName equals the
    ''' bound table's name, and only the listed columns appear, so CodProducto, CodEntrega,
    ''' Eliminado, TotalEntrega and the cost columns stay hidden.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim dgTableStyle As New DataGridTableStyle
        dgTableStyle.MappingName = "detEntrega"
        dgTableStyle.AlternatingBackColor = Color.LightGray

        Dim boolCol As DataGridTextBoxColumn
        boolCol = New DataGridTextBoxColumn
        boolCol.MappingName = "Lin"
        boolCol.HeaderText = ""
        boolCol.Width = 20
        dgTableStyle.GridColumnStyles.Add(boolCol)

        boolCol = New DataGridTextBoxColumn
        boolCol.MappingName = "Codigo"
        boolCol.HeaderText = "Codigo"
        boolCol.Width = 92
        dgTableStyle.GridColumnStyles.Add(boolCol)

        boolCol = New DataGridTextBoxColumn
        boolCol.MappingName = "Descripcion"
        boolCol.HeaderText = "Descripción"
        boolCol.Width = 213
        dgTableStyle.GridColumnStyles.Add(boolCol)

        boolCol = New DataGridTextBoxColumn
        boolCol.MappingName = "CantidadVentas"
        boolCol.HeaderText = "Cant.Venta"
        boolCol.Alignment = HorizontalAlignment.Right
        boolCol.Width = 75
        dgTableStyle.GridColumnStyles.Add(boolCol)

        boolCol = New DataGridTextBoxColumn
        boolCol.MappingName = "CantidadPreparada"
        boolCol.HeaderText = "Cant.Preparada"
        boolCol.Alignment = HorizontalAlignment.Right
        boolCol.Width = 75
        dgTableStyle.GridColumnStyles.Add(boolCol)

        boolCol = New DataGridTextBoxColumn
        boolCol.MappingName = "CantidadEntregada"
        boolCol.HeaderText = "Cant.Entregada"
        boolCol.Alignment = HorizontalAlignment.Right
        boolCol.Width = 75
        dgTableStyle.GridColumnStyles.Add(boolCol)

        boolCol = New DataGridTextBoxColumn
        boolCol.MappingName = "Pendientes"
        boolCol.HeaderText = "Pendientes"
        boolCol.Width = 75
        boolCol.Alignment = HorizontalAlignment.Right
        dgTableStyle.GridColumnStyles.Add(boolCol)

        boolCol = New DataGridTextBoxColumn
        boolCol.MappingName = "CantidadAEntregar"
        boolCol.HeaderText = "Cant.Entregar"
        boolCol.Width = 75
        boolCol.Alignment = HorizontalAlignment.Right
        dgTableStyle.GridColumnStyles.Add(boolCol)

        boolCol = New DataGridTextBoxColumn
        boolCol.MappingName = "Sucursal"
        boolCol.HeaderText = "Sucursal"
        boolCol.Width = 60
        dgTableStyle.GridColumnStyles.Add(boolCol)

        dgTableStyle.SelectionBackColor = Color.PaleGreen
        ' The grid is read-only; lines change only through the entry fields and MakeDataSet, not
        ' by typing in cells.
        dgDetalle.ReadOnly = True
        ' Clearing first lets this run more than once, since the style collection does not accept
        ' two styles with the same MappingName.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(dgTableStyle)


    End Sub
#End Region

#Region "MakeDataStyleDetEntrega"
    ''' <summary>
    ''' Same layout pattern for the delivery history in dgDetEntregas; CodEntrega and CodSucursal
    ''' stay in the table but are not shown.
    ''' </summary>
    Private Sub MakeDataStyleDetEntrega()
        Dim dgTableStyle As New DataGridTableStyle
        dgTableStyle.MappingName = "DetEntregaVentas"
        dgTableStyle.AlternatingBackColor = Color.LightGray

        Dim boolCol As DataGridTextBoxColumn
        boolCol = New DataGridTextBoxColumn
        boolCol.MappingName = "Ent"
        boolCol.HeaderText = ""
        boolCol.Width = 20
        dgTableStyle.GridColumnStyles.Add(boolCol)

        boolCol = New DataGridTextBoxColumn
        boolCol.MappingName = "DesSucursal"
        boolCol.HeaderText = "Sucursal"
        boolCol.Width = 100
        dgTableStyle.GridColumnStyles.Add(boolCol)

        boolCol = New DataGridTextBoxColumn
        boolCol.MappingName = "NumRemision"
        boolCol.HeaderText = "Remision"
        boolCol.Width = 105
        dgTableStyle.GridColumnStyles.Add(boolCol)

        boolCol = New DataGridTextBoxColumn
        boolCol.MappingName = "FechaEntrega"
        boolCol.HeaderText = "Fecha"
        boolCol.Width = 98
        dgTableStyle.GridColumnStyles.Add(boolCol)

        boolCol = New DataGridTextBoxColumn
        boolCol.MappingName = "CantidadEntregada"
        boolCol.HeaderText = "Cant.Entregada"
        boolCol.Width = 110
        boolCol.Alignment = HorizontalAlignment.Right
        dgTableStyle.GridColumnStyles.Add(boolCol)

        boolCol = New DataGridTextBoxColumn
        boolCol.MappingName = "NumReparto"
        boolCol.HeaderText = "NºReparto"
        boolCol.Width = 97
        boolCol.Alignment = HorizontalAlignment.Right
        dgTableStyle.GridColumnStyles.Add(boolCol)

        dgTableStyle.SelectionBackColor = Color.PaleGreen
        dgDetEntregas.ReadOnly = True
        dgDetEntregas.TableStyles.Clear()
        dgDetEntregas.TableStyles.Add(dgTableStyle)

    End Sub
#End Region

#Region "MakeDataStyleDetVentas"
    ''' <summary>
    ''' Layout for the mirror table in dgDetVentas; it shows the same columns as dgDetalle except
    ''' the quantity to deliver.
    ''' </summary>
    Private Sub MakeDataStyleDetVentas()
        Dim dgTableStyle As New DataGridTableStyle
        dgTableStyle.MappingName = "detEntregaDetVentas"
        dgTableStyle.AlternatingBackColor = Color.LightGray

        Dim boolCol As DataGridTextBoxColumn
        boolCol = New DataGridTextBoxColumn
        boolCol.MappingName = "Ven"
        boolCol.HeaderText = ""
        boolCol.Width = 20
        dgTableStyle.GridColumnStyles.Add(boolCol)

        boolCol = New DataGridTextBoxColumn
        boolCol.MappingName = "Codigo"
        boolCol.HeaderText = "Codigo"
        boolCol.Width = 90
        dgTableStyle.GridColumnStyles.Add(boolCol)

        boolCol = New DataGridTextBoxColumn
        boolCol.MappingName = "Descripcion"
        boolCol.HeaderText = "Descripción"
        boolCol.Width = 150
        dgTableStyle.GridColumnStyles.Add(boolCol)

        boolCol = New DataGridTextBoxColumn
        boolCol.MappingName = "CantidadVentas"
        boolCol.HeaderText = "Cant.Venta"
        boolCol.Width = 90
        boolCol.Alignment = HorizontalAlignment.Right
        dgTableStyle.GridColumnStyles.Add(boolCol)

        boolCol = New DataGridTextBoxColumn
        boolCol.MappingName = "CantidadPreparada"
        boolCol.HeaderText = "Cant.Preparada"
        boolCol.Alignment = HorizontalAlignment.Right
        boolCol.Width = 90
        dgTableStyle.GridColumnStyles.Add(boolCol)

        boolCol = New DataGridTextBoxColumn
        boolCol.MappingName = "CantidadEntregada"
        boolCol.HeaderText = "Cant.Entregada"
        boolCol.Width = 90
        boolCol.Alignment = HorizontalAlignment.Right
        dgTableStyle.GridColumnStyles.Add(boolCol)

        boolCol = New DataGridTextBoxColumn
        boolCol.MappingName = "Pendientes"
        boolCol.HeaderText = "Pendientes"
        boolCol.Width = 90
        boolCol.Alignment = HorizontalAlignment.Right
        dgTableStyle.GridColumnStyles.Add(boolCol)

        boolCol = New DataGridTextBoxColumn
        boolCol.MappingName = "Sucursal"
        boolCol.HeaderText = "Sucursal"
        boolCol.Width = 130
        dgTableStyle.GridColumnStyles.Add(boolCol)

        dgTableStyle.SelectionBackColor = Color.PaleGreen
        dgDetVentas.ReadOnly = True
        dgDetVentas.TableStyles.Clear()
        dgDetVentas.TableStyles.Add(dgTableStyle)

    End Sub
#End Region

#Region "Grilla Detalle"
    ''' <summary>
    ''' Prepares the fields for a new line and puts the cursor on the quantity to deliver.
    ''' </summary>
    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        TxtMoneda13.Focus()
    End Sub

    ''' <summary>
    ''' Loads line Linea (1-based, and not a parameter here) from detEntrega into the entry fields,
    ''' then sets EstadoDetalle to 2 so the next MakeDataSet call overwrites this row. Each quantity
    ''' and cost is read through a Decimal, so a null in any of those columns throws an invalid
    ''' cast.
    ''' </summary>
    Private Sub CargarLinea()
        TextBox9.Text = detEntrega.Rows(Linea - 1)!Codigo
        ' The product code goes into TextBox9.Tag and is then used together with TextBox4.Tag to
        ' fetch the product total shown in TxtMoneda1.
        TextBox9.Tag = sentFuncion.Descripcion_Tabla("CodProducto", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo, True)
        TxtMoneda1.Text = sentEntregaMercaderia.Producto_TotalEnt(TextBox4.Tag, TextBox9.Tag, Principal.EmpCodigo)
        TextBox10.Text = detEntrega.Rows(Linea - 1)!Descripcion
        Dim aux6 As Decimal = detEntrega.Rows(Linea - 1)!CantidadVentas
        TxtMoneda3.Text = aux6
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        aux6 = detEntrega.Rows(Linea - 1)!CantidadPreparada
        TxtMoneda14.Text = aux6
        TxtMoneda14.TextoSQL(TxtMoneda14.Text)
        aux6 = detEntrega.Rows(Linea - 1)!Pendientes
        TxtMoneda4.Text = aux6
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        aux6 = detEntrega.Rows(Linea - 1)!CantidadEntregada
        TxtMoneda2.Text = aux6
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        aux6 = detEntrega.Rows(Linea - 1)!CantidadAEntregar
        TxtMoneda13.Text = aux6
        TxtMoneda13.TextoSQL(TxtMoneda13.Text)
        ' Upper-case column names still resolve, because DataRow lookup by column name falls back
        ' to a case-insensitive match.
        TextBox8.Text = detEntrega.Rows(Linea - 1)!SUCURSAL
        ' aux3 and aux4 keep the stored total and the pending amount as they were when the line
        ' was loaded.
        aux3.Text = detEntrega.Rows(Linea - 1)!TOTALENTREGA
        aux4.Text = TxtMoneda4.Text
        aux6 = detEntrega.Rows(Linea - 1)!COSTOULTIMO
        TxtMoneda11.Text = aux6
        aux6 = detEntrega.Rows(Linea - 1)!COSTOPROMEDIO
        TxtMoneda12.Text = aux6
        TxtMoneda13.Focus()
        ' Set last, after all fields are filled, to mark the form as editing this line.
        EstadoDetalle = 2
    End Sub
#End Region


End Class
End Namespace
