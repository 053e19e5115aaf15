Imports System
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared

Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports LaMarvin.Windows.Forms
Imports Stock.BD
Imports Stock.Reportes
Imports Stock.JalvoTec

Namespace Stock
Partial Public Class Reposicion
  Inherits System.Windows.Forms.Form

#Region "Limpiar y asignar campos DataBinds"
   '-----------------------------------------------------------------------------------------------------------------
   Private Sub AsignarDataBinds()
      LimpiarDatabinds()
      TextBox8.DataBindings.Add(New Binding("Text", Me.dtCodigo, "CODREPOSICION"))
      Me.dtDescripcion.Rows.Clear()
      Me.dtDescripcion = Me.JalvoTec.DsRecorrerDescripcion(Val(TextBox8.Text))
      If Val(TextBox8.Text) <> 0 Then
         TextBox1.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMSUCURSAL"))
         TextBox1.DataBindings.Add(New Binding("Tag", Me.dtDescripcion, "CODSUCURSAL"))
         Label2.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "DESSUCURSAL"))
         TextBox2.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMSUCURSALDES"))
         TextBox2.DataBindings.Add(New Binding("Tag", Me.dtDescripcion, "SUCURSALDESTINO"))
         Label3.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "DESSUCURSALDES"))
         TextBox3.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMTIPOCOMPRO"))
         TextBox3.DataBindings.Add(New Binding("Tag", Me.dtDescripcion, "CODCOMPROBANTE"))
         TextBox4.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMREPOSICION"))
         Fecha1.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "FECHAREPOSICION"))
         TextBox5.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMMONEDA"))
         TextBox5.DataBindings.Add(New Binding("Tag", Me.dtDescripcion, "CODMONEDA"))
         Label9.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "DESMONEDA"))
         Label12.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "USUARIO"))
         TextBox9.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "OBSERVACION"))

         Call DecimalMonedas()
         TxtMoneda1.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "COTIZACION1"))
         TxtMoneda2.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "COTIZACION2"))
         nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", _
                           IpMaquina, EmpCodigo)
         LimpiarDatabinds()
         TxtMoneda1.TextoSQL(TxtMoneda1.Text)
         TxtMoneda2.TextoSQL(TxtMoneda2.Text)
         CargarDetalle()
      End If
   End Sub
   '-----------------------------------------------------------------------------------------------------------------
   Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
      LimpiarDatabinds()
      Me.dtDescripcion.Rows.Clear()
      Me.dtDescripcion = Me.JalvoTec.DsRecorrerDescripcion(Val(TextBox8.Text))
      If Val(TextBox8.Text) <> 0 Then
         TextBox1.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMSUCURSAL"))
         TextBox1.DataBindings.Add(New Binding("Tag", Me.dtDescripcion, "CODSUCURSAL"))
         Label2.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "DESSUCURSAL"))
         TextBox2.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMSUCURSALDES"))
         TextBox2.DataBindings.Add(New Binding("Tag", Me.dtDescripcion, "SUCURSALDESTINO"))
         Label3.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "DESSUCURSALDES"))
         TextBox3.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMTIPOCOMPRO"))
         TextBox3.DataBindings.Add(New Binding("Tag", Me.dtDescripcion, "CODCOMPROBANTE"))
         TextBox4.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMREPOSICION"))
         Fecha1.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "FECHAREPOSICION"))
         TextBox5.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMMONEDA"))
         TextBox5.DataBindings.Add(New Binding("Tag", Me.dtDescripcion, "CODMONEDA"))
         Label9.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "DESMONEDA"))
         Label12.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "USUARIO"))
         TextBox9.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "OBSERVACION"))

         Call DecimalMonedas()
         TxtMoneda1.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "COTIZACION1"))
         TxtMoneda2.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "COTIZACION2"))
         nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", _
                           IpMaquina, EmpCodigo)
         LimpiarDatabinds()
         TxtMoneda1.TextoSQL(TxtMoneda1.Text)
         TxtMoneda2.TextoSQL(TxtMoneda2.Text)
         CargarDetalle()
      End If
   End Sub
   '-----------------------------------------------------------------------------------------------------------------

   Private Sub MonedaPredeterminada()
      Try
         dtMoneda = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
         TextBox5.Tag = dtMoneda.Rows(0).Item("CODMONEDA")
         TextBox5.Text = dtMoneda.Rows(0).Item("NUMMONEDA")
         Label9.Text = dtMoneda.Rows(0).Item("DESMONEDA")

         MonedaCotizacion()
      Catch
         Mensaje("No existe moneda predeterminada", WinPopup1)
         Cancelar()
      Finally

      End Try
   End Sub

   Private Sub MonedaCotizacion()
      Try
         DecimalMonedas()
         Dim dtMonedaVenta As New DataSet
         dtMonedaVenta = funcion.Moneda_Cotizacion(EmpCodigo, TextBox5.Tag, Fecha1.FechaCadena)

         TxtMoneda1.DataBindings.Clear()
         TxtMoneda2.DataBindings.Clear()
         TxtMoneda1.DataBindings.Add(New Binding("Text", dtMonedaVenta, "Table.Cotizacion1Venta"))
         TxtMoneda2.DataBindings.Add(New Binding("Text", dtMonedaVenta, "Table.Cotizacion2Venta"))
         TxtMoneda1.DataBindings.Clear()
         TxtMoneda2.DataBindings.Clear()
         TxtMoneda1.TextoSQL(TxtMoneda1.Text)
         TxtMoneda2.TextoSQL(TxtMoneda2.Text)

      Catch
         TxtMoneda1.DataBindings.Clear()
         TxtMoneda2.DataBindings.Clear()
         TxtMoneda1.Text = ""
         TxtMoneda2.Text = ""
      Finally
         If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
            Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una", WinPopup1)
         End If
      End Try
   End Sub

   Public Sub CotizacionMonedaProducto()
      Dim dtMonedaVenta As New DataSet
      dtMonedaVenta = funcion.Moneda_Cotizacion(EmpCodigo, TextBox7.Tag, Fecha1.FechaCadena)

      TxtMoneda15.DataBindings.Clear()
      TxtMoneda15.DataBindings.Add(New Binding("Text", dtMonedaVenta, "Table.Cotizacion1Venta"))
      TxtMoneda15.DataBindings.Clear()
      TxtMoneda15.TextoSQL(TxtMoneda15.Text)
   End Sub

   Private Sub DecimalMonedas() 'Esta funcion me define cuantos decimales le voy a poner a un TextoMoneda
      If Not funcion.DecimalPrincipal(EmpCodigo) Then 'Aqui pregunto si existe decimal principal en las configuraciones
         TxtMoneda1.TxtMonedaDecimales = 0
         TxtMoneda2.TxtMonedaDecimales = 0
      Else
         TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
         TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
      End If
      If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox5.Tag, EmpCodigo) = "0" Then 'Y esto me define cuales monedas tienen o no decimales
         Candecimales = 0
      Else
         Candecimales = CANDECIMALESIMPORTE
      End If
      TxtMoneda4.TxtMonedaDecimales = Candecimales
      TxtMoneda9.TxtMonedaDecimales = CANDECIMALESCANTIDAD 'Llama al Decimal para Stock que está en la tabla EMPRESA
      TxtMoneda6.TxtMonedaDecimales = Candecimales
      txtPrecio.TxtMonedaDecimales = Candecimales

   End Sub

#End Region

   Public Sub DecimalCotizacionProducto()

      If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox7.Tag, EmpCodigo) <> "0" Then
         TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
         TxtMoneda18.TxtMonedaDecimales = CANDECIMALESIMPORTE
         TxtMoneda8.TxtMonedaDecimales = CANDECIMALESIMPORTE
      Else
         TxtMoneda15.TxtMonedaDecimales = 0
         TxtMoneda18.TxtMonedaDecimales = 0
         TxtMoneda8.TxtMonedaDecimales = 0
      End If
   End Sub
   Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
      Call Nuevo()
   End Sub
   Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
      Call Modificar()
   End Sub
   Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
      Call Grabar()
   End Sub
   Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
      Call Cancelar()
   End Sub
   Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
      Call Eliminar()
   End Sub
   Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
      Call Primero()
   End Sub

   Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
      Call Anterior()
   End Sub
   Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
      Call Siguiente()
   End Sub
   Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
      Call Ultimo()
   End Sub
   Private Sub Volcar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.Click
      txtFocus.Text = "linea"
      txtFocus.Focus()
   End Sub
   Private Sub Nuevo2_Click(ByVal sender As Object, ByVal e As System.EventArgs)
      txtFocus.Text = "agregarNuevoDetalle()"
      txtFocus.Focus()
   End Sub
   Private Sub Borrar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.Click
      Call EliminarDetalle_Reposicion()

   End Sub

   Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
      Call Buscar()
   End Sub

   Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
      Volcar1.Visible = False
      Volcar2.Visible = True
   End Sub

   Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
      Volcar1.Visible = True
      Volcar2.Visible = False
   End Sub

   Private Sub Borrar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
      Borrar1.Visible = False
      Borrar2.Visible = True
   End Sub

   Private Sub Borrar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.MouseLeave
      Borrar1.Visible = True
      Borrar2.Visible = False
   End Sub
   Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
      Dim KeyAscii As Short = Asc(e.KeyChar)
      If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
         KeyAscii = 0
      Else
         If (KeyAscii = 13) Then
            TextBox3.Focus()
         End If
         If KeyAscii = 42 Then ' Realiza la busqueda al presionar el asterisco para asignar codigos
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then ' Muestra el registro buscado por Asterisco
               TextBox1.Tag = Campo_clave_tablas
               TextBox1.Text = Campo_numero_tablas
               Label2.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
         End If
      End If
      If KeyAscii = 0 Then
         e.Handled = True
      End If
   End Sub
   '------------------------------------------------------------------------------------------------
   Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
      Dim KeyAscii As Short = Asc(e.KeyChar)
      If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
         KeyAscii = 0
      Else
         If (KeyAscii = 13) Then
            TextBox3.Focus()
         End If
         If KeyAscii = 42 Then ' Realiza la busqueda al presionar el asterisco
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then ' Muestra el registro buscado por Asterisco
               TextBox2.Tag = Campo_clave_tablas
               TextBox2.Text = Campo_numero_tablas
               Label3.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
         End If
      End If
      If KeyAscii = 0 Then
         e.Handled = True
      End If
   End Sub
   '-------------------------------------------------------------------------------------------------------------------------------------------------------
   Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox3.KeyPress
      Dim keyascii As Short = Asc(e.KeyChar)
      If keyascii = 13 Then
         Fecha1.Focus()
      End If
      If keyascii = 42 Then
         Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
         If Campo_clave_tablas <> 0 Then
            TextBox3.Tag = Campo_clave_tablas
            TextBox3.Text = Campo_numero_tablas
            Label5.Text = Campo_descripcion_tablas
         End If
         e.Handled = True
      End If
      If keyascii = 0 Then
         e.Handled = True
      End If
   End Sub
   '-------------------------------------------------------------------------------------------
   Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Fecha1.KeyPress
      Dim keyascii As Short = Asc(e.KeyChar)
      If keyascii = 13 Then
         TextBox9.Focus()
      End If
      If keyascii = 0 Then
         e.Handled = True
      End If
   End Sub
   '-------------------------------------------------------------------------------------------
   Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox5.KeyPress
   End Sub
   '---------------------------------------------------------------------------------------------------------
   Private Sub txtCotizacion1_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtMoneda1.KeyPress
      Dim keyascii As Short = Asc(e.KeyChar)
      If keyascii = 13 Then
         TextBox6.Focus()
      End If
      If keyascii = 0 Then
         e.Handled = True
      End If
   End Sub
   '-----------------------------------------------------------------------------------------------------------------------
   Private Sub TxtCotizacion2_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtMoneda2.KeyPress
      Dim keyascii As Short = Asc(e.KeyChar)
      If keyascii = 13 Then
         TextBox6.Focus()
      End If
      If keyascii = 0 Then
         e.Handled = True
      End If
   End Sub
   '-------------------------------------------------------------------------------------------------------
   Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox9.KeyPress
      Dim keyascii As Short = Asc(e.KeyChar)
      If keyascii = 13 Then
         TextBox6.Focus()
      End If
      If keyascii = 0 Then
         e.Handled = True
      End If
   End Sub
   '-------------------------------------------------------------------------------------------------------------
   Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox6.KeyPress
      Dim keyascii As Short = Asc(e.KeyChar)
      If keyascii = 42 Then
         If cmdGrabar.Enabled = True Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PRODUCTOACTIVO = 1" & " AND " & "CODEMPRESA = ", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
               TextBox6.Tag = Campo_clave_tablas
               TextBox6.Text = Campo_numero_tablas
               TextBox7.Text = Campo_descripcion_tablas
               manejavenc = funcion.Validar_Tabla("MANEJAVENC", "PRODUCTOS", "CODIGOBARRA", Me.TextBox6.Text, EmpCodigo & " " & "AND PRODUCTOACTIVO = 1")
            End If
         End If
         e.Handled = True
      End If
      If keyascii = 13 Then
         manejavenc = funcion.Validar_Tabla("MANEJAVENC", "PRODUCTOS", "CODIGOBARRA", Me.TextBox6.Text, EmpCodigo & " " & "AND PRODUCTOACTIVO = 1")
         If manejavenc = 1 Then
            Fecha3.Focus()
         Else
            TxtMoneda3.Focus()
         End If
      End If
      If keyascii = 0 Then
         e.Handled = True
      End If
   End Sub
   '-------------------------------------------------------------------------------------------------------------------------------
   Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtMoneda3.KeyPress
      Dim keyascii As Short = Asc(e.KeyChar)
      If keyascii = 13 Then
         txtFocus.Text = "linea"
         txtFocus.Focus()
      End If
      If keyascii = 0 Then
         e.Handled = True
      End If
   End Sub
   Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtMoneda4.KeyPress
      Dim keyascii As Short = Asc(e.KeyChar)
      If keyascii = 13 Then
         txtFocus.Text = "linea"
         txtFocus.Focus()
      End If
      If keyascii = 0 Then
         e.Handled = True
      End If
   End Sub

   Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
      Dim KeyAscii As Short = Asc(e.KeyChar)
      If KeyAscii = 13 Then
         TxtMoneda3.Focus()

      End If
      If KeyAscii = 0 Then
         e.Handled = True
      End If
   End Sub
   '--------------------------------------------------------------------------------------------------------------
   Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
      Select Case e.KeyCode
         Case Keys.Up
            If manejavenc = 1 Then
               TextBox36.Focus()
            Else
               TextBox6.Focus()
            End If
         Case Keys.Down
            TxtMoneda4.Focus()
      End Select
   End Sub

   Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
      Select Case e.KeyCode
         Case Keys.Up
            TxtMoneda3.Focus()
         Case Keys.Down
            TextBox6.Focus()
      End Select
   End Sub

   Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
      Select Case e.KeyCode
         Case Keys.Up
            TxtMoneda2.Focus()
         Case Keys.Down
            TextBox2.Focus()
      End Select
   End Sub

   Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
      Select Case e.KeyCode
         Case Keys.Up
            TextBox1.Focus()
         Case Keys.Down
            TextBox3.Focus()
      End Select
   End Sub

   Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
      Select Case e.KeyCode
         Case Keys.Up
            TextBox2.Focus()
         Case Keys.Down
            TextBox4.Focus()
      End Select
   End Sub

   Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
      Select Case e.KeyCode
         Case Keys.Up
            TextBox3.Focus()
         Case Keys.Down
            Fecha1.Focus()
      End Select
   End Sub

   Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
      Select Case e.KeyCode
         Case Keys.Up
            Fecha1.Focus()
         Case Keys.Down
            TxtMoneda1.Focus()
      End Select
   End Sub

   Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
      Select Case e.KeyCode
         Case Keys.Up
            Fecha1.Focus()
         Case Keys.Down
            TextBox6.Focus()
      End Select
   End Sub

   Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
      Select Case e.KeyCode
         Case Keys.Up
            TextBox9.Focus()
         Case Keys.Down
            If manejavenc = 1 Then
               Fecha3.Focus()
            Else
               TxtMoneda3.Focus()
            End If
      End Select
   End Sub

   Private Sub txtCotizacion1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
      Select Case e.KeyCode
         Case Keys.Up
            TextBox5.Focus()
         Case Keys.Down
            TxtMoneda2.Focus()
      End Select
   End Sub

End Class
End Namespace
