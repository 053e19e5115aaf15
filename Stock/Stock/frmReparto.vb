Imports System.Data.SqlClient
Imports SentReparto.Reparto
Imports SentReparto
Imports BD
Namespace stock
Partial Public Class frmReparto
    Inherits System.Windows.Forms.Form
    Dim sentReparto As New Global.SentReparto.Reparto
    Dim sentFuncion As New Funcion.Funcion
    Dim dsVentas, dsDetalle As DataSet
    Dim ser As BD.ABD
    Dim sql As String
    Dim cmd As SqlCommand
    Dim cnn As SqlConnection
    Private Linea_2 As Integer
    Dim dr As SqlDataReader
    Dim dtVentas, dtDetalle As DataTable
    Dim faltante As Decimal
    Dim falta As Boolean
    Dim FechaFormato As Date
    Dim VentaAnterior, CODVENTA As Long
    Dim NUMVENTA As String
    Dim FECHAVENTA As Date
    Dim FECHAENTREGA As Date
    Dim CODPRODUCTO As String
    Dim CANTIDAD, CANTENTREGADA, CANTVENDIDA As Decimal
    Dim CODCOMPROBANTE As Integer
    Dim TIPOCOMPROBANTE As String
    Dim ESTADO As String
    Dim CLIENTE, NOMBRE, APELLIDO, DESPRODUCTO, CODIGOBARRA As String
    Dim campo_clave_tablas As String

    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents DgDetalle As System.Windows.Forms.DataGrid
    Friend WithEvents DgVentas As System.Windows.Forms.DataGrid
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda6 As TxtMoneda.TxtMoneda
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Protected Friend WithEvents Label48 As System.Windows.Forms.Label

    Private Sub TextBox6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim k As Short
        Dim carac As Object
        k = Asc(e.KeyChar)
        carac = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " " & "*"
        If InStr(carac, Chr(k)) = 0 Then
            k = 0
        Else
            If k = 13 Then
                TextBox3.Focus()
            End If
        End If
        If k = 42 Then
            buscar_tabla("VEHICULOS", "DESVEHICULO", "CODVEHICULO", "NUMVEHICULO")
            If campo_clave_tablas = 0 Then
                TextBox6.Tag = 0
                TextBox6.Text = ""
            Else
                TextBox6.Tag = campo_clave_tablas
                TextBox6.Text = sentFuncion.Descripcion_Tabla("NUMVEHICULO", "VEHICULOS", "CODVEHICULO", campo_clave_tablas, Principal.EmpCodigo)
            End If

            e.Handled = True
        End If
        If k = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim k As Short
        Dim carac As Object
        k = Asc(e.KeyChar)
        carac = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " " & "*"
        If InStr(carac, Chr(k)) = 0 Then
            k = 0
        Else
            If k = 13 Then
                TextBox8.Focus()
            End If
            If k = 42 Then
                buscar_tabla("RUTAS", "DESRUTA", "CODRUTA", "NUMRUTA")
                If campo_clave_tablas = 0 Then
                    TextBox5.Tag = 0
                    TextBox5.Text = ""
                Else
                    TextBox5.Tag = campo_clave_tablas
                    TextBox5.Text = sentFuncion.Descripcion_Tabla("NUMRUTA", "RUTAS", "CODRUTA", campo_clave_tablas, Principal.EmpCodigo)
                End If

                e.Handled = True
            End If
        End If
        If k = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim k As Short
        Dim carac As Object
        k = Asc(e.KeyChar)
        carac = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " " & "*"
        If InStr(carac, Chr(k)) = 0 Then
            k = 0
        Else
            If k = 13 Then
                TextBox5.Focus()
            End If
            If k = 42 Then
                buscar_tabla("CHOFERES", "DESCHOFER", "CODCHOFER", "NUMCHOFER")
                If campo_clave_tablas = 0 Then
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                Else
                    TextBox3.Tag = campo_clave_tablas
                    TextBox3.Text = sentFuncion.Descripcion_Tabla("NUMCHOFER", "CHOFERES", "CODCHOFER", campo_clave_tablas, Principal.EmpCodigo)
                End If

                e.Handled = True
            End If
        End If
        If k = 0 Then
            e.Handled = True
        End If

    End Sub

    Function Validar_Sin_Empresa(ByVal nombre_campo As String, ByVal nombre_tabla As String, ByVal campo_buscado1 As String, ByVal campo_buscado2 As String, ByVal variable_ingresada As String, ByVal variable_ingresada2 As String) As String
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT SUM (" & nombre_campo & ") as maximo FROM " & nombre_tabla & " where " & campo_buscado1 & " = @valor1" & " and " & campo_buscado2 & " = @valor2"
        Try
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@valor1", If(variable_ingresada, ""))
            cmd.Parameters.AddWithValue("@valor2", If(variable_ingresada2, ""))
            dr = cmd.ExecuteReader
            Try
                dr.Read()
                Validar_Sin_Empresa = dr("maximo")
            Catch ex As Exception
                Validar_Sin_Empresa = 0

            Finally
                dr.Close()
                cnn.Close()
            End Try
        Finally
            cnn.Close()
        End Try
    End Function
    Private Sub maketables()
        MakeTableVentas()
        MakeTableDetalle()
    End Sub

    Private Sub MostrarDataGrid()
        Try


            If dtVentas.Rows.Count <> 0 Then
                DgVentas.DataSource = dsVentas.Tables("dtVentas")
                Dim a As Integer = dtVentas.Rows.Count - 1
                Dim b As New DataGridCell(a, 0)
                DgVentas.CurrentCell = b
            Else
                DgVentas.TableStyles.Clear()
                DgVentas.DataSource = Nothing
            End If
            If dtDetalle.Rows.Count <> 0 Then
                DgDetalle.DataSource = dsDetalle.Tables("dtDetalle")
                Dim a As Integer = dtDetalle.Rows.Count - 1
                Dim b As New DataGridCell(a, 0)
                DgDetalle.CurrentCell = b
            Else
                DgDetalle.TableStyles.Clear()
                DgDetalle.DataSource = Nothing

            End If
        Catch ex As Exception
            MsgBox(ex.ToString)

        End Try
    End Sub

    Private Sub MakeTableVentas()
        dtVentas = New DataTable("dtVentas")
        dtVentas.Clear()
        Dim prikey(1) As DataColumn
        Dim dcVenta As New DataColumn("Venta", GetType(String))
        Dim dcTipoComprobante As New DataColumn("TipoComprobante", GetType(String))
        Dim dcNumVenta As New DataColumn("NumVenta", GetType(Integer))
        Dim dcFechaVenta As New DataColumn("FechaVenta", GetType(String))
        Dim dcCliente As New DataColumn("Cliente", GetType(String))

        dtVentas.Columns.Add(dcVenta)
        dtVentas.Columns.Add(dcTipoComprobante)
        dtVentas.Columns.Add(dcNumVenta)
        dtVentas.Columns.Add(dcFechaVenta)
        dtVentas.Columns.Add(dcCliente)
    End Sub

    Private Sub MakeTableDetalle()
        dtDetalle = New DataTable("dtDetalle")
        dtDetalle.Clear()
        Dim dcDetalle As New DataColumn("Detalle", GetType(String))
        Dim dcTipoComprobante As New DataColumn("TipoComprobante", GetType(String))
        Dim dcNumVenta As New DataColumn("NumVenta", GetType(Integer))
        Dim dcVenta As New DataColumn("Venta", GetType(Integer))
        Dim dcCodProducto As New DataColumn("CodProducto", GetType(String))
        Dim dcDesProducto As New DataColumn("DesProducto", GetType(String))
        Dim dcCantidad As New DataColumn("Cantidad", GetType(Decimal))
        Dim dcTotalVend As New DataColumn("Vendidas", GetType(Decimal))
        Dim dcTotalEnt As New DataColumn("Entregadas", GetType(Decimal))
        Dim dcFaltante As New DataColumn("Faltante", GetType(Decimal))
        Dim dcFechaEntre As New DataColumn("FechaEntrega", GetType(String))
        Dim dcEstado As New DataColumn("Estado", GetType(String))
        Dim dcDescripcion As New DataColumn("Descripcion", GetType(String))
        dtDetalle.Columns.Add(dcDetalle)
        dtDetalle.Columns.Add(dcTipoComprobante)
        dtDetalle.Columns.Add(dcVenta)
        dtDetalle.Columns.Add(dcNumVenta)
        dtDetalle.Columns.Add(dcCodProducto)
        dtDetalle.Columns.Add(dcDesProducto)
        dtDetalle.Columns.Add(dcCantidad)
        dtDetalle.Columns.Add(dcTotalVend)
        dtDetalle.Columns.Add(dcTotalEnt)
        dtDetalle.Columns.Add(dcFaltante)
        dtDetalle.Columns.Add(dcFechaEntre)
        dtDetalle.Columns.Add(dcEstado)
        dtDetalle.Columns.Add(dcDescripcion)
    End Sub
    Private Sub MakeDatasetVentas()
        If dsVentas.Tables.Contains("dtVentas") = False Then
            dsVentas.Tables.Add(dtVentas)
        End If
        Try
            Dim dr As DataRow
            Dim a As Integer = dtVentas.Rows.Count + 1
            dr = dtVentas.NewRow
            dtVentas.Rows.Add(dr)
            dtVentas.Rows(a - 1).Item("Venta") = a
            dtVentas.Rows(a - 1).Item("TipoComprobante") = TIPOCOMPROBANTE
            dtVentas.Rows(a - 1).Item("NumVenta") = NUMVENTA
            dtVentas.Rows(a - 1).Item("FechaVenta") = FECHAVENTA
            dtVentas.Rows(a - 1).Item("Cliente") = CLIENTE
        Catch ex As Exception
            MsgBox(ex.ToString)

        End Try
    End Sub
    Private Sub MakeDatasetDetalle()
        If dsDetalle.Tables.Contains("dtDetalle") = False Then
            dsDetalle.Tables.Add(dtDetalle)
        End If
        Try
            Dim dr As DataRow
            Dim a As Integer = dtDetalle.Rows.Count + 1
            dr = dtDetalle.NewRow
            dtDetalle.Rows.Add(dr)
            dtDetalle.Rows(a - 1).Item("Detalle") = a
            dtDetalle.Rows(a - 1).Item("TipoComprobante") = TIPOCOMPROBANTE
            dtDetalle.Rows(a - 1).Item("Venta") = CODVENTA
            dtDetalle.Rows(a - 1).Item("NumVenta") = NUMVENTA
            dtDetalle.Rows(a - 1).Item("CodProducto") = CODPRODUCTO
            dtDetalle.Rows(a - 1).Item("DesProducto") = DESPRODUCTO
            dtDetalle.Rows(a - 1).Item("Cantidad") = CANTIDAD
            If cmdGrabar.Enabled = True Then
                dtDetalle.Rows(a - 1).Item("FechaEntrega") = ""
                dtDetalle.Rows(a - 1).Item("Estado") = ""
                dtDetalle.Rows(a - 1).Item("Faltante") = 0
                dtDetalle.Rows(a - 1).Item("Vendidas") = CANTVENDIDA
                dtDetalle.Rows(a - 1).Item("Entregadas") = CANTENTREGADA
            Else
                dtDetalle.Rows(a - 1).Item("FechaEntrega") = FECHAENTREGA
                dtDetalle.Rows(a - 1).Item("Estado") = ESTADO
                dtDetalle.Rows(a - 1).Item("Vendidas") = CANTVENDIDA
                dtDetalle.Rows(a - 1).Item("Entregadas") = CANTENTREGADA
                dtDetalle.Rows(a - 1).Item("Faltante") = faltante

            End If
            dtDetalle.Rows(a - 1).Item("Descripcion") = ""


        Catch ex As Exception
            MsgBox(ex.ToString)

        End Try
    End Sub
    Private Sub MakeStyleVenta()
        Dim grd_ts As New DataGridTableStyle
        Dim c1 As DataGridTextBoxColumn
        grd_ts.MappingName = "dtVentas"
        grd_ts.AlternatingBackColor = Color.LightGray
        c1 = New DataGridTextBoxColumn
        c1.MappingName = "Venta"
        c1.HeaderText = "Ventas"
        c1.Width = 60
        grd_ts.GridColumnStyles.Add(c1)
        c1 = New DataGridTextBoxColumn
        c1.MappingName = "TipoComprobante"
        c1.HeaderText = "Tipo"
        c1.Width = 60
        grd_ts.GridColumnStyles.Add(c1)
        c1 = New DataGridTextBoxColumn
        c1.MappingName = "NumVenta"
        c1.HeaderText = "venta"
        c1.Width = 60
        grd_ts.GridColumnStyles.Add(c1)
        c1 = New DataGridTextBoxColumn
        c1.MappingName = "FechaVenta"
        c1.HeaderText = "Fecha"
        c1.Width = 80
        grd_ts.GridColumnStyles.Add(c1)
        c1 = New DataGridTextBoxColumn
        c1.MappingName = "Cliente"
        c1.HeaderText = "Cliente"
        c1.Width = 318
        grd_ts.GridColumnStyles.Add(c1)
        grd_ts.SelectionBackColor = Color.PaleGreen
        DgVentas.ReadOnly = True
        DgVentas.TableStyles.Clear()
        DgVentas.TableStyles.Add(grd_ts)
    End Sub
    Private Sub AgregarVenta()
        MakeDatasetVentas()
    End Sub
    Private Sub AgregarDetalle()
        MakeDatasetDetalle()
    End Sub
    Public Sub LimpiarVenta()
        TextBox7.Text = ""
        TextBox7.Tag = ""
        Label9.Text = ""
        Label10.Text = ""
        Label11.Text = ""
        Label12.Text = ""
        TxtMoneda1.Text = ""

    End Sub
    Private Sub MakeStyleDetalle()
        Dim grd_ts As New DataGridTableStyle
        Dim c1 As DataGridTextBoxColumn
        grd_ts.MappingName = "dtDetalle"
        grd_ts.AlternatingBackColor = Color.LightGray
        c1 = New DataGridTextBoxColumn
        c1.MappingName = "Detalle"
        c1.HeaderText = "Nº"
        c1.Width = 20
        grd_ts.GridColumnStyles.Add(c1)
        c1 = New DataGridTextBoxColumn
        c1.MappingName = "TipoComprobante"
        c1.HeaderText = "Tipo"
        c1.Width = 40
        grd_ts.GridColumnStyles.Add(c1)
        c1 = New DataGridTextBoxColumn
        c1.MappingName = "NumVenta"
        c1.HeaderText = "Venta"
        c1.Width = 50
        grd_ts.GridColumnStyles.Add(c1)
        c1 = New DataGridTextBoxColumn
        c1.MappingName = "CodProducto"
        c1.HeaderText = "Producto"
        c1.Width = 70
        grd_ts.GridColumnStyles.Add(c1)
        c1 = New DataGridTextBoxColumn
        c1.MappingName = "DesProducto"
        c1.HeaderText = "Descripción"
        c1.Width = 200
        grd_ts.GridColumnStyles.Add(c1)
        c1 = New DataGridTextBoxColumn
        c1.MappingName = "Cantidad"
        c1.HeaderText = "CantEnt"
        c1.Width = 60
        grd_ts.GridColumnStyles.Add(c1)
        c1 = New DataGridTextBoxColumn
        c1.MappingName = "Vendidas"
        c1.HeaderText = "CantVend"
        c1.Width = 60
        grd_ts.GridColumnStyles.Add(c1)
        c1 = New DataGridTextBoxColumn
        c1.MappingName = "Entregadas"
        c1.HeaderText = "TotalEnt"
        c1.Width = 60
        grd_ts.GridColumnStyles.Add(c1)
        c1 = New DataGridTextBoxColumn
        c1.MappingName = "FechaEntrega"
        c1.HeaderText = "FechaEnt"
        c1.Width = 80
        grd_ts.GridColumnStyles.Add(c1)
        c1 = New DataGridTextBoxColumn
        c1.MappingName = "Estado"
        c1.HeaderText = "Estado"
        c1.Width = 100
        grd_ts.GridColumnStyles.Add(c1)
        c1 = New DataGridTextBoxColumn
        c1.MappingName = "Descripcion"
        c1.HeaderText = "Observación"
        c1.Width = 100
        grd_ts.GridColumnStyles.Add(c1)
        grd_ts.SelectionBackColor = Color.PaleGreen
        DgDetalle.ReadOnly = True
        DgDetalle.TableStyles.Clear()
        DgDetalle.TableStyles.Add(grd_ts)

    End Sub

    Private Sub TextBox7_KeyPress1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim k As Short
        Dim carac As Object
        k = Asc(e.KeyChar)
        carac = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " " & "*"
        If InStr(carac, Chr(k)) = 0 Then
            k = 0
        Else
            If k = 13 Then
                cmdGrabar.Focus()
            End If
        End If
        If k = 42 Then
            k = 0
            Buscar_Venta()
        End If
        If k = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        'ESTA PARTE SIRVE PARA VALIDAR QUE LA VENTA EXISTA
        Dim texto, tipocomrpo As String

        Dim cant, empre As Integer

        Dim Reader As SqlDataReader

        cant = 0
        empre = 0


        If TextBox7.Text.Trim = "" Then
            Exit Sub
        End If
        For i = 1 To dtVentas.Rows.Count
            If dtVentas.Rows(i - 1).Item("NumVenta") = TextBox7.Text Then
                Mensaje("Venta ya ingresada")
                TextBox7.Text = ""
                TextBox7.Focus()
                Exit Sub
            End If
        Next
        texto = TextBox7.Text.Trim
        If TextBox8.Text = "" Then
            Mensaje("Debe cargar un tipo de comprobante")
            TextBox8.Focus()
            Exit Sub
        End If
        If TextBox8.Tag = 0 Then
            'MENSAJE CUANDO EL CODIGO NO ES VALIDO O ES CERO
            Mensaje("Tipo de Comprobante inexistente..verifique!!")

            'ENFOCAMOS EL OBJETO
            TextBox8.Text = ""
            TextBox8.Focus()
            Exit Sub
        End If
        tipocomrpo = TextBox8.Tag

        TextBox7.Tag = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", texto, Principal.EmpCodigo & " and CODCOMPROBANTE = " & tipocomrpo)
        If TextBox7.Tag = 0 Then
            'MENSAJE CUANDO EL CODIGO NO ES VALIDO O ES CERO
            Mensaje("Codigo no existe...Verifique!!!")

            'ENFOCAMOS EL OBJETO
            TextBox7.Text = ""
            TextBox8.Text = ""
            TextBox8.Focus()
        Else
            CODPRODUCTO = sentFuncion.Validar_Tabla_Sin_Empresa("CODPRODUCTO", "VENTASDETALLE", "CODVENTA", TextBox7.Tag)
            VentaAnterior = TextBox7.Tag
            NUMVENTA = TextBox7.Text
            CODVENTA = TextBox7.Tag
            FechaFormato = sentFuncion.Descripcion_Tabla("FECHAVENTA", "VENTAS", "CODVENTA", TextBox7.Tag, Principal.EmpCodigo)
            FECHAVENTA = Format(FechaFormato, "dd/MM/yyyy")
            CLIENTE = sentFuncion.Descripcion_Tabla("CODCLIENTE", "VENTAS", "CODVENTA", TextBox7.Tag, Principal.EmpCodigo)
            NOMBRE = sentFuncion.Descripcion_Tabla("NOMBRE", "CLIENTES", "CODCLIENTE", CLIENTE, Principal.EmpCodigo)
            APELLIDO = sentFuncion.Descripcion_Tabla("APELLIDO", "CLIENTES", "CODCLIENTE", CLIENTE, Principal.EmpCodigo)
            CLIENTE = NOMBRE & " " & APELLIDO
            CODCOMPROBANTE = sentFuncion.Descripcion_Tabla("CODCOMPROBANTE", "VENTAS", "CODVENTA", TextBox7.Tag, Principal.EmpCodigo)
            TIPOCOMPROBANTE = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CODCOMPROBANTE, Principal.EmpCodigo)
            Reader = sentReparto.DsDetalles(TextBox7.Tag)
            Try
            Do While Reader.Read()
                empre += 1
                falta = True
                CODPRODUCTO = Reader("CODPRODUCTO")
                If CODPRODUCTO = 0 Then
                    Mensaje("PRODUCTO NO DETALLADO")
                    TextBox7.Focus()
                    TextBox7.Text = ""
                    Exit Sub
                End If
                CODIGOBARRA = Reader("CODBARRA")
                DESPRODUCTO = Reader("DESPRODUCTO")


                CANTVENDIDA = 0
                CANTENTREGADA = 0

                TxtMoneda6.Text = Reader("CANTIDAD")
                TxtMoneda6.TextoSQL(TxtMoneda6.Text)
                CANTVENDIDA = TxtMoneda6.Text

                TxtMoneda2.Text = 0
                TxtMoneda2.Text = Reader("ENTREGADOS")
                TxtMoneda2.TextoSQL(TxtMoneda2.Text)
                CANTENTREGADA = TxtMoneda2.Text

                If CANTENTREGADA > 0 Then
                    CANTIDAD = 0
                    CANTIDAD = CANTVENDIDA - CANTENTREGADA
                    If CANTIDAD <= 0 Then
                        falta = False
                        cant += 1
                        TextBox7.Focus()
                    End If
                Else
                    TxtMoneda2.Text = 0
                    TxtMoneda2.Text = Reader("CANTIDAD")
                    TxtMoneda2.TextoSQL(TxtMoneda2.Text)
                    CANTIDAD = TxtMoneda2.Text
                    CANTENTREGADA = 0
                End If
                If falta = True Then
                    AgregarDetalle()
                End If
            Loop
            If empre <> cant Then
                AgregarVenta()
            Else
                Mensaje("Mercaderia entregada!!!")
                TextBox7.Text = ""
                TextBox8.Text = ""
                TextBox8.Focus()

            End If
            Finally
                Reader.Close()
            End Try
            MakeStyleVenta()
            MakeStyleDetalle()
            MostrarDataGrid()
            TextBox7.Text = ""
            TextBox8.Text = ""
            TextBox8.Focus()
            Limpiar_DgVenta()
            Limpiar_DgDetalle()

        End If
    End Sub
    Private Sub CargarLinea1()

        Dim ln As Integer = 0
        Limpiar_DgVenta()
        Label48.Text = dtVentas.Rows(Linea_2 - 1).Item("Venta")
        TextBox7.Text = dtVentas.Rows(Linea_2 - 1).Item("NumVenta")
        TextBox8.Text = dtVentas.Rows(Linea_2 - 1).Item("TipoComprobante")
        Label9.Text = dtVentas.Rows(Linea_2 - 1).Item("FechaVenta")
        Label10.Text = dtVentas.Rows(Linea_2 - 1).Item("Cliente")

        Try

            Dim ln2 As Integer = dtDetalle.Rows.Count
            ln = 1
            While ln <= ln2
                DgDetalle.UnSelect(ln - 1)
                ln = ln + 1
            End While
            ln2 = 0
            ln = 0
            ln2 = dtDetalle.Rows.Count
            ln = 1
            While ln <= ln2
                If TextBox7.Text = DgDetalle.Item(ln - 1, 2) Then
                    DgDetalle.Select(ln - 1)
                End If
                ln = ln + 1
            End While
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

    End Sub


End Class
End Namespace
