' Keeps a list of products flagged as missing from stock in the FALTA_PROD table and shows it in
' the DGproducto grid. On load, a checkbox column is added before the grid is bound, so the
' checkbox sits in cell 0; the grid is then filled with the rows currently flagged. The Agregar
' and Eliminar buttons flag or unflag products through InsertarEnFalta. They take the products
' from one of three sources: the rows picked in a multiple search (held in dt), the ticked grid
' rows, or a single barcode typed in TextBox1. InsertarEnFalta updates a product that already has
' a FALTA_PROD row and inserts one otherwise, then reloads the grid.
Imports System.Data.SqlClient
Imports BD.ABD
Imports Funcion

Namespace Stock
Partial Public Class StockEnFalta
    Inherits MetroFramework.Forms.MetroForm
    Dim ser As New BD.ABD
    Private serM As BD.ABD
    Private sqlc As SqlConnection
    Private sqlc2 As SqlConnection
    Private ReadOnly cmd As SqlCommand
    Private cmdM As SqlCommand
    Private myTrans As SqlTransaction
    Private sql As String
    Private ReadOnly dtCodigo As DataTable
    ''' <summary>
    ''' Both DsRecorrerDescripcion and DsRecorrerTablaParaComparar clear and refill this one table,
    ''' and the grid is bound to it, so whichever query ran last decides what the grid shows.
    ''' </summary>
    Private ReadOnly dtDescripcion As DataTable
    Private dr As SqlDataReader
    Private da As SqlDataAdapter
    Private ds As DataSet
    ''' <summary>
    ''' Holds the rows returned by the multiple product search; while it has rows, Agregar and
    ''' Eliminar act on it rather than on the ticked grid rows, and the grid is locked read-only.
    ''' </summary>
    Dim dt As New DataTable
    ''' <summary>
    ''' Stays Nothing; passing it to InsertarEnFalta sends that method down its single-barcode
    ''' branch, which uses prodPorCod.
    ''' </summary>
    Dim DtVacio As DataTable = Nothing
    Dim dtSeleccionados As DataTable

    Public Sub New()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")

        cmd = New SqlCommand
        sqlc = New SqlConnection
        sqlc2 = New SqlConnection

        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Rebinding also clears dt, which drops any pending multiple-search selection after each
    ''' reload.
    ''' </summary>
    Public Sub CargarDataGrid()
        DGproducto.DataSource = DsRecorrerDescripcion()
        DGproducto.Columns("Descripcion").Width = 250
        dt.Rows.Clear()
    End Sub
    ''' <summary>
    ''' Locks every bound column so the checkbox column is the only one the user can edit.
    ''' </summary>
    Public Sub ReadOnlyDatagrid()
        For Each col As DataGridViewColumn In DGproducto.Columns
            If Not TypeOf col Is DataGridViewCheckBoxColumn Then
                col.ReadOnly = True
            End If
        Next
    End Sub

    ''' <summary>
    ''' Lists the PCs of one company, ordered by branch and then IP. The table is cleared first, so
    ''' repeated calls don't pile up rows. On a query error the message is shown and the cleared,
    ''' possibly partial, table is still returned.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal Codigo_De_Empresa As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)

        sql = ""
        sql = "SELECT RTRIM(IP) AS IP, CODSUCURSAL, CODEMPRESA " _
            & "FROM PC WHERE CODEMPRESA = " & Codigo_De_Empresa & " " _
            & "ORDER BY CODSUCURSAL, IP"

        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc

            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)

        Catch ex As Exception
            MsgBox("Error" & vbNewLine & ex.Message)
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtCodigo
    End Function

    ''' <summary>
    ''' Inserts one FALTA_PROD row flagged 1 for each row in dt. The date comes from the client
    ''' clock (Date.Now), while InsertarEnFalta uses the server's GETDATE().
    ''' </summary>
    Public Function Comparar() As Boolean
        ser.Abrir(sqlc)
        sql = ""
        sql = sql + "INSERT INTO FALTA_PROD(CODPRODUCTO, CODUSUARIO, CODEMPRESA, CODSUCURSAL, FECHAFALTA, FALTA)" & vbNewLine
        sql = sql + "VALUES(@CODPRODUCTO, @CODUSUARIO, @CODEMPRESA, @CODSUCURSAL, @FECHAFALTA, @FALTA)"
        Try
            Using cc = New SqlCommand(sql, sqlc)

                For Each row As DataRow In dt.Rows
                    cc.Parameters.Clear()
                    cc.Parameters.AddWithValue("@CODPRODUCTO", row("CODIGO"))
                    cc.Parameters.AddWithValue("@CODUSUARIO", row("NUMCODIGO"))
                    cc.Parameters.AddWithValue("@CODEMPRESA", Principal.EmpCodigo)
                    cc.Parameters.AddWithValue("@CODSUCURSAL", Principal.SucCodigo)
                    cc.Parameters.AddWithValue("@FECHAFALTA", Date.Now)
                    cc.Parameters.AddWithValue("@FALTA", 1)

                    cc.ExecuteNonQuery()
                Next


            End Using
        Catch ex As Exception
            MsgBox("Error" & vbNewLine & ex.Message)
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Flags (SiNo = 1) or unflags (SiNo = 0) products. For each input row it counts how many
    ''' comparison rows share its barcode. With no match it inserts a new FALTA_PROD row; with a
    ''' match it updates the existing row found by product code. NuevoONo picks the barcode column:
    ''' 0 reads "NUMCODIGO" (search results in dt), any other value reads "Codigo de Barra" (rows
    ''' copied from the grid). When datos is Nothing, prodPorCod is the only barcode handled.
    ''' </summary>
    Public Function InsertarEnFalta(datos As DataTable, SiNo As Byte, Optional ByVal NuevoONo As Byte = 0, Optional ByVal prodPorCod As String = "") As Boolean
        'Datos = Tabla Con datos de productos a marcar o desmarcar(DataTable dt, dtSeleccionados, DtVacio)

        ser.Abrir(sqlc2)

        Dim dtComparador As New DataTable
        ' This table includes unflagged rows (FALTA = 0), so a product that was flagged earlier
        ' and later unflagged is updated in place rather than inserted a second time.
        dtComparador = DsRecorrerTablaParaComparar()

        Dim Funcion As New Funcion.Funcion
        Dim CodProd As Integer
        Dim ContadorComp As Byte = 0

        If datos IsNot Nothing Then
            For Each rowDatos As DataRow In datos.Rows
                'SE LLENA EL CONTADOR RECORRIENDO LA TABLA COMPARADORA
                For Each rowComp As DataRow In dtComparador.Rows
                    If NuevoONo = 0 Then

                        If rowDatos("NUMCODIGO").Equals(rowComp("Codigo de Barra")) Then
                            ContadorComp += 1
                            ' Turns the matched barcode into the internal product code; that code
                            ' is what the UPDATE below uses in its WHERE clause.
                            CodProd = Funcion.Descripcion_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", rowDatos("NUMCODIGO"), Principal.EmpCodigo)

                        Else

                        End If
                    Else
                        If rowDatos("Codigo de Barra").Equals(rowComp("Codigo de Barra")) Then
                            ContadorComp += 1
                            CodProd = Funcion.Descripcion_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", rowDatos("Codigo de Barra"), Principal.EmpCodigo)

                        Else

                        End If

                    End If
                Next

                'SI EL CONTADOR ES 0 SE INSERTA, AHORA SI EXISTE SE HACE UN UPDATE
                If ContadorComp = 0 Then
                    sql = ""
                    sql = sql + "INSERT INTO FALTA_PROD(CODPRODUCTO, CODUSUARIO, CODEMPRESA, CODSUCURSAL, FECHAFALTA, FALTA)" & vbNewLine
                    sql = sql + "VALUES(@CODPRODUCTO, @CODUSUARIO, @CODEMPRESA, @CODSUCURSAL, GETDATE(), @FALTA)"
                    Try

                        Using cc = New SqlCommand(sql, sqlc2)


                            ' The insert takes the product code straight from the row's "CODIGO"
                            ' column rather than from a lookup.
                            cc.Parameters.AddWithValue("@CODPRODUCTO", rowDatos("CODIGO"))
                            cc.Parameters.AddWithValue("@CODUSUARIO", Principal.UsuCodigo)
                            cc.Parameters.AddWithValue("@CODEMPRESA", Principal.EmpCodigo)
                            cc.Parameters.AddWithValue("@CODSUCURSAL", Principal.SucCodigo)
                            cc.Parameters.AddWithValue("@FALTA", SiNo)
                            cc.ExecuteNonQuery()
                        End Using
                    Catch ex As Exception
                        MsgBox("Error" & vbNewLine & ex.Message)
                    Finally
                        ' The counter is reset in Finally so the next input row starts its count
                        ' from zero, even if this statement failed.
                        ContadorComp = 0
                    End Try
                Else
                    sql = ""
                    sql = sql + "UPDATE FALTA_PROD SET CODPRODUCTO = @CODPRODUCTO, CODUSUARIO = @CODUSUARIO, CODEMPRESA = @CODEMPRESA, CODSUCURSAL = @CODSUCURSAL," & vbNewLine
                    sql = sql + "FECHAFALTA = GETDATE(), FALTA = @FALTA WHERE CODPRODUCTO = @CODPRODUCTO"
                    Try

                        Using cc = New SqlCommand(sql, sqlc2)

                            cc.Parameters.AddWithValue("@CODPRODUCTO", CodProd)
                            cc.Parameters.AddWithValue("@CODUSUARIO", Principal.UsuCodigo)
                            cc.Parameters.AddWithValue("@CODEMPRESA", Principal.EmpCodigo)
                            cc.Parameters.AddWithValue("@CODSUCURSAL", Principal.SucCodigo)
                            cc.Parameters.AddWithValue("@FALTA", SiNo)
                            cc.ExecuteNonQuery()
                        End Using
                    Catch ex As Exception
                        MsgBox("Error" & vbNewLine & ex.Message)
                    Finally
                        ContadorComp = 0
                    End Try

                End If

            Next
        Else
            ' Single-barcode path: the same count decides between insert and update, using the
            ' text typed in TextBox1.
            For Each rowCodigo As DataRow In dtComparador.Rows

                If prodPorCod.Equals(rowCodigo("Codigo de Barra")) Then
                    ContadorComp += 1
                    CodProd = Funcion.Descripcion_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", prodPorCod, Principal.EmpCodigo)
                End If
            Next

            'SI EL CONTADOR ES 0 SE INSERTA, AHORA SI EXISTE SE HACE UN UPDATE
            If ContadorComp = 0 Then
                sql = ""
                sql = sql + "INSERT INTO FALTA_PROD(CODPRODUCTO, CODUSUARIO, CODEMPRESA, CODSUCURSAL, FECHAFALTA, FALTA)" & vbNewLine
                sql = sql + "VALUES(@CODPRODUCTO, @CODUSUARIO, @CODEMPRESA, @CODSUCURSAL, GETDATE(), @FALTA)"

                ' No comparison row matched here, so the product code is looked up directly from
                ' the barcode before inserting.
                CodProd = Funcion.Descripcion_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", prodPorCod, Principal.EmpCodigo)

                Try

                    Using cc = New SqlCommand(sql, sqlc2)

                        cc.Parameters.AddWithValue("@CODPRODUCTO", CodProd)
                        cc.Parameters.AddWithValue("@CODUSUARIO", Principal.UsuCodigo)
                        cc.Parameters.AddWithValue("@CODEMPRESA", Principal.EmpCodigo)
                        cc.Parameters.AddWithValue("@CODSUCURSAL", Principal.SucCodigo)
                        cc.Parameters.AddWithValue("@FALTA", SiNo)
                        cc.ExecuteNonQuery()
                    End Using
                Catch ex As Exception
                    MsgBox("Error" & vbNewLine & ex.Message)
                Finally
                    ContadorComp = 0
                End Try
            Else

                sql = ""
                sql = sql + "UPDATE FALTA_PROD SET CODPRODUCTO = @CODPRODUCTO, CODUSUARIO = @CODUSUARIO, CODEMPRESA = @CODEMPRESA, CODSUCURSAL = @CODSUCURSAL," & vbNewLine
                sql = sql + "FECHAFALTA = GETDATE(), FALTA = @FALTA WHERE CODPRODUCTO = @CODPRODUCTO"
                Try
                    Using cc = New SqlCommand(sql, sqlc2)
                        cc.Parameters.AddWithValue("@CODPRODUCTO", CodProd)
                        cc.Parameters.AddWithValue("@CODUSUARIO", Principal.UsuCodigo)
                        cc.Parameters.AddWithValue("@CODEMPRESA", Principal.EmpCodigo)
                        cc.Parameters.AddWithValue("@CODSUCURSAL", Principal.SucCodigo)
                        cc.Parameters.AddWithValue("@FALTA", SiNo)
                        cc.ExecuteNonQuery()
                    End Using
                Catch ex As Exception
                    MsgBox("Error" & vbNewLine & ex.Message)
                Finally
                    ContadorComp = 0
                End Try
            End If

        End If

        ser.Cerrar(sqlc2)

        ' Refills the table shared with the grid so that only flagged products are shown after the
        ' change; without this call the grid would keep the unfiltered comparison rows.
        DsRecorrerDescripcion()

    End Function

    ''' <summary>
    ''' Ticks or unticks the checkbox in cell 0 of every real row, skipping the new-row placeholder.
    ''' This depends on the checkbox column having been added before the grid was bound.
    ''' </summary>
    Public Sub MarcarTodo(ValorDelCheck As Boolean)
        If DGproducto.Rows.Count > 0 Then

            For Each fila As DataGridViewRow In DGproducto.Rows
                If (Not fila Is Nothing AndAlso Not fila.IsNewRow) Then
                    Dim cell As DataGridViewCheckBoxCell = DirectCast(fila.Cells(0), DataGridViewCheckBoxCell)
                    cell.Value = ValorDelCheck
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Loads the flagged products for the grid. The RIGHT OUTER JOIN keeps every FALTA_PROD row
    ''' even when no product matches, leaving barcode and description null. Because of WHERE F.FALTA
    ''' = 1, the 'EN FALTA' column always reads 'SI' here.
    ''' </summary>
    Public Function DsRecorrerDescripcion() As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)

        sql = ""
        sql = sql & "select RTRIM(PRO.CODIGOBARRA) as  'Codigo de Barra', PRO.DESPRODUCTO AS Descripcion,PRO.CANTIDAD, " & vbCrLf
        sql = sql & "IIf(isnull(F.FALTA,0)=0,'NO','SI') as 'EN FALTA' " & vbCrLf
        sql = sql & "From PRODUCTOS PRO " & vbCrLf
        sql = sql & "Right OUTER JOIN FALTA_PROD F ON PRO.CODPRODUCTO = F.CODPRODUCTO WHERE F.FALTA = 1 ORDER by 'EN FALTA' DESC "

        Try

            cmd.Connection = sqlc
            cmd.CommandText = sql

            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)

        Catch ex As Exception
            MsgBox("Error" & vbNewLine & ex.Message)
        Finally
            ser.Cerrar(sqlc)

        End Try

        ' dt is replaced with an empty copy that has the same columns, so the multiple-search
        ' selection is discarded.
        dt = dtDescripcion.Clone

        Return dtDescripcion

    End Function

    ''' <summary>
    ''' Same query without the FALTA filter, so it returns every FALTA_PROD row, flagged or not;
    ''' InsertarEnFalta uses it to tell an update from an insert.
    ''' </summary>
    Public Function DsRecorrerTablaParaComparar() As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)

        sql = ""
        sql = sql & "select RTRIM(PRO.CODIGOBARRA) as  'Codigo de Barra', PRO.DESPRODUCTO AS Descripcion,PRO.CANTIDAD, " & vbCrLf
        sql = sql & "IIf(isnull(F.FALTA,0)=0,'NO','SI') as 'EN FALTA' " & vbCrLf
        sql = sql & "From PRODUCTOS PRO " & vbCrLf
        sql = sql & "Right OUTER JOIN FALTA_PROD F ON PRO.CODPRODUCTO = F.CODPRODUCTO /*WHERE F.FALTA = 1*/ ORDER by 'EN FALTA' DESC "

        Try

            cmd.Connection = sqlc
            cmd.CommandText = sql

            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)

        Catch ex As Exception
            MsgBox("Error" & vbNewLine & ex.Message)
        Finally
            ser.Cerrar(sqlc)

        End Try

        dt = dtDescripcion.Clone

        Return dtDescripcion

    End Function

    ''' <summary>
    ''' The four columns follow the grid's bound columns in order, because CargarSeleccionados fills
    ''' them by position.
    ''' </summary>
    Private Sub MakeTableDT()
        dtSeleccionados = New DataTable("dtSeleccionados")

        Dim CODIGO_ As New DataColumn("Codigo de Barra")
        Dim DESCRIPCION_ As New DataColumn("Descripcion")
        Dim CANTIDAD_ As New DataColumn("CANTIDAD")
        Dim EnFalta_ As New DataColumn("EN FALTA")



        dtSeleccionados.Columns.Add(CODIGO_)
        dtSeleccionados.Columns.Add(DESCRIPCION_)
        dtSeleccionados.Columns.Add(CANTIDAD_)
        dtSeleccionados.Columns.Add(EnFalta_)

    End Sub

    ''' <summary>
    ''' Copies each ticked grid row into a new dtSeleccionados. The non-checkbox cells are written
    ''' in order into columns 0 to 3, so the grid's column order must match MakeTableDT. It returns
    ''' an empty table when nothing is ticked.
    ''' </summary>
    Public Function CargarSeleccionados() As DataTable
        MakeTableDT()
        dtSeleccionados.Rows.Clear()
        Dim row As DataGridViewRow
        'Agrega los productos seleccionados a la tabla dtSeleccionados
        For Each row In DGproducto.Rows
            'Chequea si la casilla fue tildada
            If Convert.ToBoolean(row.Cells(0).Value) = True Then
                Dim rowProd As DataRow
                Dim i As Integer
                rowProd = dtSeleccionados.NewRow
                i = 0
                For Each celda As DataGridViewCell In row.Cells
                    If TypeOf (celda) IsNot DataGridViewCheckBoxCell Then
                        rowProd(i) = celda.Value
                        i = i + 1
                    End If
                Next
                dtSeleccionados.Rows.Add(rowProd)
            End If
        Next
        Return dtSeleccionados
    End Function

    ''' <summary>
    ''' Opens the missing-stock report for the current branch in a maximized viewer held by
    ''' Principal, with the group tree hidden.
    ''' </summary>
    Public Sub infReposicionStock()
        Principal.Ver = New VerInformes()
        Principal.reporte = New Reportes.StockEnFalta()
        Principal.reporte.SetDataSource(Principal.informe.InfStockEnFalta(Principal.SucCodigo, "", ""))

        Principal.Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Principal.Ver.MyCrystalReportViewer1.ReportSource = Principal.reporte
        Principal.Ver.WindowState = FormWindowState.Maximized
        Principal.Ver.Show()
    End Sub

    ''' <summary>
    ''' Looks for an MDI child with the same Name as formulario. If it finds one, it disposes the
    ''' new instance and focuses the open one; otherwise it shows formulario as a child of this
    ''' form's parent and reloads the grid.
    ''' </summary>
    Public Sub AbreForm(formulario As MetroFramework.Forms.MetroForm)
        Dim i As Integer
        Dim hijos As Form() = If(ParentForm IsNot Nothing, ParentForm.MdiChildren, MdiChildren)
        For i = 0 To hijos.Length - 1 Step 1
            With hijos(i)
                If .Name Is formulario.Name Then
                    formulario.Dispose()
                    .Focus()
                    Exit Sub
                End If
            End With
        Next
        formulario.MdiParent = ParentForm
        formulario.WindowState = FormWindowState.Normal
        formulario.Show()
        Refresh()
    End Sub
    ''' <summary>
    ''' Source priority: pending multiple-search rows in dt, then ticked grid rows, then the barcode
    ''' in TextBox1; if none of these holds anything, the user is asked to pick a product.
    ''' </summary>
    Private Sub Agregar_Click(sender As Object, e As EventArgs) Handles Agregar.Click
        If dt.Rows.Count > 0 Then
            Call InsertarEnFalta(dt, 1)
        Else

            If CargarSeleccionados.Rows.Count > 0 Then
                Call InsertarEnFalta(dtSeleccionados, 1, 1)
            Else
                If Not TextBox1.Text Is "" Then
                    Call InsertarEnFalta(DtVacio, 1, 1, TextBox1.Text)
                    TextBox1.Text = ""
                Else
                    MsgBox("Debe seleccionar algun producto")
                End If
            End If


        End If
    End Sub

    ''' <summary>
    ''' Mirrors Agregar_Click but passes SiNo = 0, which keeps the FALTA_PROD row and sets its flag
    ''' to 0, so the grid no longer lists the product.
    ''' </summary>
    Private Sub Eliminar_Click(sender As Object, e As EventArgs) Handles Eliminar.Click
        If dt.Rows.Count > 0 Then
            Call InsertarEnFalta(dt, 0)
        Else
            If CargarSeleccionados.Rows.Count > 0 Then
                Call InsertarEnFalta(dtSeleccionados, 0, 1)
            Else
                If TextBox1.Text <> "" Then
                    Call InsertarEnFalta(DtVacio, 0, 1, TextBox1.Text)
                    TextBox1.Text = ""
                Else
                    MsgBox("Debe seleccionar algun producto")
                End If
            End If
        End If
    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged
    End Sub

    ''' <summary>
    ''' Pressing '*' opens the product search. In multiple mode the chosen rows go into dt;
    ''' otherwise the single pick fills TextBox1. Setting e.Handled keeps the asterisk out of the
    ''' box.
    ''' </summary>
    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = 42 Then
            ' *BUSCAR Y MOSTRAR EN EL TEXTBOX
            If multiple.Checked = True Then
                dt = Buscar_Tabla_Modificable("PRODUCTOS P LEFT JOIN LINEA L ON L.CODLINEA = P.CODLINEA LEFT JOIN MARCA M ON M.CODMARCA = P.CODMARCA",
                                          "RTRIM(DESPRODUCTO) +' '+ ISNULL(DESMARCA, '')",
                                          "RTRIM(CODPRODUCTO)",
                                          "RTRIM(CODIGOBARRA)",
                                          "Buscar Productos",
                                          "PRODUCTOACTIVO = 1 AND P.CODEMPRESA = ",
                                           "TOP 150",
                                           "",
                                          "",
                                          "CODIGOORIGINAL",
                                          "Código Original",
                                          "CONVERT(VARCHAR, FECHAINGRESO, 103)",
                                          "Ingreso",
                                          "DESMARCA",
                                          "MARCA",
                                          "DESLINEA",
                                          "LINEA")
            Else
                Buscar_Tabla("PRODUCTOS P LEFT JOIN LINEA L ON L.CODLINEA = P.CODLINEA LEFT JOIN MARCA M ON M.CODMARCA = P.CODMARCA" & vbCrLf &
                             "                LEFT JOIN CATEGORIAPRODUCTO CP ON CP.CODCATEGORIA = P.CODCATEGORIA LEFT JOIN RUBRO R ON R.CODRUBRO = P.CODRUBRO",
                        "RTRIM(DESPRODUCTO) +' '+ ISNULL(DESMARCA, '')",
                                         "CODPRODUCTO",
                                          "CODIGOBARRA",
                                         "Buscar Productos",
                                         "P.CODEMPRESA = ",
                                         "",
                                         "",
                                          "DESCATEGORIA",
                                         "Categoria",
                                         "DESRUBRO",
                                         "Rubro", "DESMARCA",
                                         "MARCA",
                                         "DESLINEA",
                                         "LINEA",
                                         "")
            End If
            ' A key of 0 means no product was picked, so the text box is left unchanged.
            If CDbl(Campo_clave_tablas) <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas


            End If

            e.Handled = True

        End If
    End Sub

    ''' <summary>
    ''' The checkbox column has to be added before binding so it ends up at index 0, which
    ''' MarcarTodo and CargarSeleccionados rely on.
    ''' </summary>
    Private Sub Class1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CargarCheckboxColumn()
        CargarDataGrid()
        ReadOnlyDatagrid()

    End Sub

    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles Label1.Click

    End Sub

    ''' <summary>
    ''' While search rows are pending in dt, the whole grid is locked so checkboxes can't be mixed
    ''' with them; otherwise only the checkbox column stays editable.
    ''' </summary>
    Private Sub DGproducto_Click(sender As Object, e As EventArgs) Handles DGproducto.Click

        If dt.Rows.Count > 0 Then
            DGproducto.ReadOnly = True
        Else
            DGproducto.ReadOnly = False
            ReadOnlyDatagrid()
        End If
    End Sub

    Public Sub CargarCheckboxColumn()
        Dim colCheck As New DataGridViewCheckBoxColumn
        colCheck.HeaderText = "Seleccionar"
        DGproducto.Columns.Add(colCheck)
    End Sub

    Private Sub DGproducto_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGproducto.CellContentClick

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Dim V As New ProductoStockEnFaltaImpresion2
        AbreForm(V)
    End Sub

    Private Sub multiple_CheckedChanged(sender As Object, e As EventArgs) Handles multiple.CheckedChanged
        TextBox1.Focus()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click


        MarcarTodo(True)


    End Sub

    ''' <summary>
    ''' The button is disabled while the reload runs so it can't be clicked again in the meantime.
    ''' </summary>
    Private Sub btnRefresh_Click(sender As Object, e As EventArgs) Handles btnRefresh.Click
        btnRefresh.Enabled = False
        Refresh()
        btnRefresh.Enabled = True
    End Sub

    ''' <summary>
    ''' Hides the base form's Refresh; calls to Refresh() in this class, AbreForm among them, reload
    ''' the grid data instead of just repainting.
    ''' </summary>
    Public Sub Refresh()
        dt.Rows.Clear()
        CargarDataGrid()
        ReadOnlyDatagrid()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        MarcarTodo(False)
    End Sub

    ''' <summary>
    ''' Checks the typed barcode against PRODUCTOS for the current company. A positive product code
    ''' is kept in Tag; anything else clears the box, sets Tag to 0 and asks for a valid code.
    ''' </summary>
    Private Sub TextBox1_Validated(sender As Object, e As EventArgs) Handles TextBox1.Validated
        If Not TextBox1.Text = "" Then
            Dim CodProd As String = Principal.funcion.Descripcion_Tabla("ISNULL(CODPRODUCTO, 0)", "PRODUCTOS", "CODIGOBARRA", TextBox1.Text, Principal.EmpCodigo)
            If CodProd > 0 Then
                TextBox1.Tag = CodProd
            Else
                TextBox1.Text = ""
                TextBox1.Tag = 0
                Principal.Mensaje("Favor, agrege un codigo valido", Nothing)

            End If
        End If

    End Sub
End Class
End Namespace
