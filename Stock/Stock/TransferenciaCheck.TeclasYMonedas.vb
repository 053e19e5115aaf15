Option Compare Text

Imports Funcion
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports System.Text
Imports TxtMoneda
Imports TxtConta
Imports BD

Namespace stock
Partial Public Class TransferenciaCheck
    Inherits System.Windows.Forms.Form

    Public Sub buscar_producto()
        Dim frm As New BuscarCodigo
        Dim vFuncion As New Funcion.Funcion

        Campo_clave_tablas = 0

        Principal.CodigoBus = "P.CODPRODUCTO"
        Principal.DescripcionBus = "RTRIM(P.DESPRODUCTO)+' / '+RTRIM(C.DESCOLOR)+' / '+RTRIM(T.DESTALLE)"
        Principal.NumCodigoBus = "P.CODIGOBARRA"
        Principal.NombretablaBus = "PRODUCTOS P, COLOR C, TALLE T"
        frm.sentencia_where = "P.NUMCOLOR = C.NUMCOLOR AND P.NUMTALLE = T.NUMTALLE AND P.CODEMPRESA = C.CODEMPRESA" & _
        " AND P.CODEMPRESA = T.CODEMPRESA AND P.CODEMPRESA = "

        frm.Text = "PRODUCTOS"
        frm.ShowDialog()

        If frm.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim rrb As parametros
            rrb = frm.ResultadoBusqueda ' LEO LO QUE FUE SELECCIONADO
            Campo_clave_tablas = rrb.CodBuscar
        End If
        frm.Dispose()
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress

        Dim cod As Short

        cod = Asc(e.KeyChar)     'le almacena el codigo ascii
        If cod = 13 Then
            TextBox4.Focus()

        End If
        If cod = 42 And cmdGrabar.Enabled Then
            Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", _
            "NUMTIPOCOMPRO", "", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If cod = 0 Then e.Handled = True    'Devuelve el foco
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress

        Dim cod As Short

        cod = Asc(e.KeyChar)     'le almacena el codigo ascii
        If cod = 13 Then
            TextBox5.Focus()
        End If

        If cod = 0 Then e.Handled = True    'Devuelve el foco
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress

        Dim cod As Short

        cod = Asc(e.KeyChar)     'le almacena el codigo ascii
        If cod >= 48 And cod <= 57 Then
            If TextBox5.Text.Length = 2 Or TextBox5.Text.Length = 5 Then
                TextBox5.AppendText("/")
            End If
        End If
        If cod = 13 Then
            TextBox12.Focus()
        End If
        If cod = 0 Then e.Handled = True    'Devuelve el foco
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim cod As Short

        cod = Asc(e.KeyChar)     'le almacena el codigo ascii
        If cod = 42 Then
            Dim ds As New DataSet

            buscar_tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA")
            TextBox6.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = DsRecorrerTabla("NUMMONEDA", "MONEDA", "CODMONEDA", Val(Campo_clave_tablas), EmpCodigo)
            TextBox6.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))

            TextBox6.Text = TextBox6.Text.Trim

            e.Handled = True
        End If
        If cod = 13 Then
            TxtMoneda1.Focus()
        End If

        If cod = 0 Then e.Handled = True    'Devuelve el foco
    End Sub


    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress

        Dim cod As Short

        cod = Asc(e.KeyChar)     'le almacena el codigo ascii
        If cod = 42 Then
            If cmdGrabar.Enabled Then
                BuscarProductos()
                e.Handled = True
            End If
            e.Handled = True

        End If
        If cod = 13 Then
            TxtMoneda3.Focus()
        End If

        If cod = 0 Then e.Handled = True    'Devuelve el foco
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

                TxtMoneda6.Focus()


            Case Keys.Down

                TxtMoneda3.Focus()


        End Select
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress

        Dim cod As Short

        cod = Asc(e.KeyChar)     'le almacena el codigo ascii
        If cod = 13 Then
            TxtMoneda3.Focus()
        End If

        If cod = 0 Then e.Handled = True    'Devuelve el foco
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

                TextBox9.Focus()


            Case Keys.Down

                TxtMoneda3.Focus()

        End Select
    End Sub

    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress

        Dim cod As Short

        cod = Asc(e.KeyChar)
        If cod = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If

        If cod = 0 Then e.Handled = True    'Devuelve el foco
    End Sub

    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

                TextBox9.Focus()


            Case Keys.Down

                TxtMoneda4.Focus()

        End Select

    End Sub

    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress

        Dim cod As Short

        cod = Asc(e.KeyChar)
        If cod = 13 Then
            TxtMoneda6.Focus()
        End If

        If cod = 0 Then e.Handled = True    'Devuelve el foco
    End Sub

    Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

                TxtMoneda3.Focus()


            Case Keys.Down

                TxtMoneda6.Focus()

        End Select
    End Sub

    Private Sub txtmoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress

        Dim cod As Short

        cod = Asc(e.KeyChar)
        If cod = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If

        If cod = 0 Then e.Handled = True    'Devuelve el foco
    End Sub

    Private Sub txtmoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

                TxtMoneda4.Focus()


            Case Keys.Down

                TextBox9.Focus()

        End Select
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated

        If cmdGrabar.Enabled Then
            TextBox3.Text = TextBox3.Text.ToUpper
            Label20.Text = ""
            TextBox3.Tag = Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", _
            TextBox3.Text, EmpCodigo, True)

            If TextBox3.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox3.Focus()
            Else
                Label20.Text = Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo, True)

                nomImpresora = ""
                Try
                    dr = sentdetpc.Ultimo(TextBox3.Tag, IpMaquina, EmpCodigo, SucCodigo)
                    Try
                        While dr.Read()
                            If cmdGrabar.Text = "&Grabar" Then
                                numero = dr.Item("ultimo") + 1
                                TextBox4.Text = numero
                            End If
                            nomImpresora = dr.Item("impresora")
                        End While
                    Catch
                    Finally
                        dr.Close()
                    End Try
                Catch
                    Exit Sub
                End Try
            End If

        End If

    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Dim NumCodFecha As Long
        Dim NumCodTipo As Long
        Dim estadoFecha As String

        If cmdGrabar.Enabled Then
            If cmdGrabar.Text = "&Grabar" Then 'SI ES DOCUMENTO NUEVO VERIFICA Q NO SE REPITA
                '(LE AGREGA LA EMPRESA PORQUE EL CODIGO NO SE REPITE PARA LAS EMPRESAS)
                If TextBox4.Text.Length > 0 Then
                    NumCodTipo = TextBox3.Tag
                    NumCodFecha = Validar_Tabla("CODtransferencia", "tranferencia", "NUMtransferencia", TextBox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & NumCodTipo & " ", True)
                    If NumCodFecha = 0 Then
                        Mensaje("Codigo nuevo")
                    Else
                        If cmdGrabar.Text = "&Grabar" Then
                            TextBox1.Text = NumCodFecha

                            If cmdGrabar.Enabled Then
                                Mensaje("Comprobante ya Existe..!!!")
                            End If

                            HabilitarBotones()
                            AsignarDataBindsBuscar(TextBox1.Text)
                            CargarDatos = True
                            CargarDetalle()
                        End If
                    End If
                Else
                    Mensaje("Debe ingresar un numero de comprobante")
                    TextBox4.Focus()
                End If
            End If
        Else
            If TextBox4.Text.Length > 0 Then
                If TextBox3.Text.Length = 0 Then
                    Mensaje("Ingrese el Tipo de comprobante")
                    TextBox3.Focus()
                    Exit Sub
                End If
                NumCodTipo = TextBox3.Tag

                TextBox4.Text = TextBox4.Text.ToUpper
                NumCodFecha = Validar_Tabla("CODTRANSFERENCIA", "TRANFERENCIA", "NUMTRANSFERENCIA", TextBox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & NumCodTipo & " ", True)
                TextBox1.Text = NumCodFecha

                If NumCodFecha = 0 Then
                    Mensaje("Comprobante no Existe!!!")
                Else
                    HabilitarBotones()
                    AsignarDataBindsBuscar(TextBox1.Text)
                    CargarDatos = True
                    CargarDetalle()
                End If
            End If
        End If
    End Sub

    Private Sub MonedaPredeterminada()
        'trajo la moneda prioridad uno 
        Try
            Dim ds As New DataSet
            ds = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            TextBox6.DataBindings.Add(New Binding("Text", ds, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))
            codmoneda = TextBox6.Tag
            DecimalMoneda()
            MonedaCotizacion()

        Catch
        Finally
            If TextBox6.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try

    End Sub
    Sub DecimalMoneda()
        decimales = Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo, True)
        If decimales = 0 Then
            candecimales = 0
        Else
            candecimales = CANDECIMALESIMPORTE
        End If


    End Sub

    Private Sub MonedaCotizacion()
        Try

            Dim ds As New DataSet
            ds = Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, TextBox5.Text)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1venta"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion2venta"))

            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)

        Catch
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.Text = ""
            TxtMoneda2.Text = ""
        Finally
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox5.Text & " , por favor ingrese una")
            End If
        End Try
    End Sub

    Private Sub dgDetalle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgDetalle.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Delete Then
            If MsgBox("Desea eliminar la linea del Detalle?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Mensaje("Borrando")
            End If
        End If
    End Sub
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _
    dgDetalle.MouseUp
        Try
            Dim dg As DataGrid = sender

            Dim hti As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)
            Linea = dgDetalle(hti.Row, 0)
            dgDetalle.Select(hti.Row)

            If cmdGrabar.Enabled Then

                If dettransferencia.Rows(hti.Row)("Checkear") = False Then
                    dettransferencia.Rows(hti.Row)("Checkear") = True
                Else
                    If Validar_NumCodigo("CODUSUARIOCHECK", "TRANSFERENCIASDETALLE", "CODPRODUCTO = " & dettransferencia.Rows(hti.Row)("CodProducto") & " " & "AND COdTRANSFERENCIA = " & TextBox1.Text.Trim & " --AND CODEMPRESA = ", EmpCodigo) Then
                        Mensaje("El producto " + dettransferencia.Rows(hti.Row)("codigo") + " ya se marcó checkeado, " & "no se puede descmarcar...!")
                        Exit Sub
                    Else
                        dettransferencia.Rows(hti.Row)("Checkear") = False
                    End If

                End If

                ' iterando una DataTable
                Dim cont As Integer
                For cont = 0 To dettransferencia.Rows.Count - 1
                    If dettransferencia.Rows(cont)("Checkear") = True Then
                        dgDetalle.Select(cont)
                    Else
                        dgDetalle.UnSelect(cont)
                    End If
                Next
            End If

        Catch
        Finally

        End Try

    End Sub

    Private Sub MakeTotales()
        Dim totComision As Decimal
        Dim cantidad As Decimal
        Dim cont As Integer
        Dim totcant As Decimal
        totComision = 0

        For cont = 1 To dettransferencia.Rows.Count
            totComision = totComision + dettransferencia.Rows(cont - 1)("Total")
            cantidad = dettransferencia.Rows(cont - 1)("cantidad")
            totcant = totcant + cantidad
        Next
        TxtMoneda26.Text = totcant
        TxtMoneda26.TextoSQL(TxtMoneda26.Text)
        TxtMoneda12.TextoText(totComision)
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated


        If TextBox9.Text.Length <> 0 Then
            TextBox9.Text = Reemplazar(TextBox9.Text.ToString, "-", "/")
            TextBox9.Text = AllTrim(TextBox9.Text.ToString)
            If TextBox8.Text <> "" Then

                Dim Existe As String
                Existe = Descripcion_Tabla("CODPRODUCTO", "PRODUCTOS", _
                    " CODPRODUCTO IN " & _
                    "(SELECT CODPRODUCTO FROM ORDENTRANSFERDETALLE WHERE " & _
                    "CODORDENTRANSFER = " & TextBox8.Tag & ")" & _
                    " AND CODIGOBARRA", TextBox9.Text, EmpCodigo, True)
                If Existe = 0 Then
                    Mensaje("El producto no figura en la orden...")
                    TextBox9.Text = ""
                    TextBox10.Text = ""
                    Exit Sub
                End If

            End If

            Dim cod As Long
            cod = Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, True)

            If cod = 0 Then
                Mensaje("El codigo de producto no existe")
                TextBox9.Focus()
            Else
                TextBox10.Text = ""
                TextBox10.Tag = 0
                Dim w As Integer
                For w = 1 To dettransferencia.Rows.Count
                    'comprueba que el producto no esté
                    If EstadoDetalle = 2 And w <> Linea Then
                        If dettransferencia.Rows(w - 1)("codigo") = TextBox9.Text Then
                            Mensaje("Ya existe este codigo en el detalle...!")
                            TextBox9.Focus()
                            Exit Sub
                        End If
                    Else
                        If EstadoDetalle = 0 Then
                            If dettransferencia.Rows(w - 1)("codigo") = TextBox9.Text Then
                                Mensaje("Ya existe este codigo en el detalle...!")
                                TextBox9.Focus()
                                Exit Sub
                            End If
                        End If

                    End If
                Next
                Dim ds As New DataSet
                TextBox9.Tag = cod
                TextBox10.DataBindings.Clear()
                TxtMoneda4.DataBindings.Clear()
                TxtMoneda6.DataBindings.Clear()
                TxtMoneda18.DataBindings.Clear()
                TxtMoneda19.DataBindings.Clear()
                TxtMoneda20.DataBindings.Clear()
                TxtMoneda21.DataBindings.Clear()
                TextBox19.DataBindings.Clear()
                TxtMoneda30.DataBindings.Clear()

                ds.Dispose()
                ds.Clear()
                ds = senttransferencia.Productos_Datos(cod, EmpCodigo, SucCodigo, tipocliente, TextBox6.Tag)
                TextBox10.DataBindings.Add(New Binding("Text", ds, "Table.DESPRODUCTO"))
                TextBox10.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))
                TxtMoneda4.DataBindings.Add(New Binding("Text", ds, "Table.ULTIMOCOSTO"))
                TxtMoneda18.DataBindings.Add(New Binding("Text", ds, "Table.ULTIMOCOSTO"))
                TxtMoneda19.DataBindings.Add(New Binding("Text", ds, "Table.PORCENTAJEIVA"))
                TxtMoneda20.DataBindings.Add(New Binding("Text", ds, "Table.COHEFICIENTEIVA"))
                TxtMoneda21.DataBindings.Add(New Binding("Text", ds, "Table.PORCENTAJEDESCUENTO"))
                TextBox19.DataBindings.Add(New Binding("Tag", ds, "Table.PRODUCTOACTIVO"))
                TxtMoneda30.DataBindings.Add(New Binding("Text", ds, "Table.COSTOPP"))

                TxtMoneda4.DataBindings.Clear()
                TxtMoneda6.DataBindings.Clear()

                TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                TxtMoneda20.TextoSQL(TxtMoneda20.Text)
                TxtMoneda21.TextoSQL(TxtMoneda21.Text)

                If TextBox19.Tag = 0 Then
                    Mensaje("Este producto ya está INACTIVO...")
                    TextBox9.Text = ""
                    TextBox9.Focus()
                    Exit Sub
                End If

                preciotransferencialista = TxtMoneda4.Text
                codmoneda = TextBox6.Tag
                CotizacionMonedaProducto()

                If TextBox10.Tag <> TextBox6.Tag And (TxtMoneda1.Text.Length = 0 Or TxtMoneda15.Text.Length = 0) Then
                    Mensaje("No existe una cotización cargada para la fecha " & TextBox5.Text & " , por favor ingrese una")
                    TextBox9.Text = ""
                    TextBox9.Focus()
                    Exit Sub
                End If

                If TextBox10.Tag <> TextBox6.Tag Then
                    Dim coetmoneda As Decimal
                    Dim preciotransferencia As Decimal = TxtMoneda4.Text
                    Dim cotizacionproducto As Decimal = TxtMoneda15.Text
                    Dim cotizaciontransferencia As Decimal = TxtMoneda1.Text
                    coetmoneda = 0
                    coetmoneda = preciotransferencia * cotizacionproducto
                    coetmoneda = coetmoneda / cotizaciontransferencia
                    TxtMoneda4.Text = Math.Round(coetmoneda, candecimales)
                    TxtMoneda4.TextoText(TxtMoneda4.Text)
                End If

                costopro = TxtMoneda30.Text
                If TextBox10.Tag <> TextBox6.Tag Then
                    costopro = Ajuste((costopro * TxtMoneda15.Text) / TxtMoneda1.Text, candecimales)
                End If

                TxtMoneda30.Text = costopro
                TxtMoneda30.TextoSQL(TxtMoneda30.Text)

            End If
        End If

    End Sub

    Private Sub CotizacionMonedaProducto()
        Dim ds As New DataSet
        ds = Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, TextBox5.Text)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub

    Private Sub txtmoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        If cmdGrabar.Enabled = True Then
            If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod." Then

                If TxtMoneda3.Text.Length = 0 Then TxtMoneda3.Text = 0
                If TxtMoneda4.Text.Length = 0 Then TxtMoneda4.Text = 0
                Dim cant As Decimal = TxtMoneda3.Text
                Dim precio As Decimal = TxtMoneda4.Text
                TxtMoneda6.TextoText(cant * precio)

            End If
        End If
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown

        Select Case e.KeyCode
            Case Keys.Up

                TextBox3.Focus()

            Case Keys.Down

                TextBox4.Focus()

        End Select


    End Sub

End Class
End Namespace
