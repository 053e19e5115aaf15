' Handles the save, delete, print and record-navigation logic for a production goods-receipt
' voucher, with the detail lines kept in detProduccion. Grabar validates the header and detail in
' a fixed order, resolves the branches numbered 1 and 2, inserts through Clase and then offers to
' print twice. Navigation moves the position over dtCodigo, and AsignarDataBinds then loads
' dtDescripcion for that code and copies its values into the header controls. Several members
' share form state. Me.Tag holds the current record code. CargarDatos forces the next
' VerificarDatos to reload the code list. The caption of cmdGrabar acts as the mode flag
' ("&Grabar" versus "&Grabar Mod."). Principal.nomImpresora carries the printer name.
Imports System.Data.SqlClient
Imports BD.Datos
Imports WinPopup
Imports Funcion
Imports SentInformes
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Namespace stock
Partial Public Class ProduccionIngresoProducto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Queried by ImprimirComprobante and impresiondirecta with the voucher type code, the print
    ''' IP, the company and the branch to find the printer for this voucher.
    ''' </summary>
    Private sentdetpc As SentDetallePc.DetPc
    ''' <summary>
    ''' Data access for the voucher: insert, delete, the list of record codes and the header row of
    ''' one record.
    ''' </summary>
    Private Clase As SentIngresoPTerminado.IngresoPTerminado
    ''' <summary>
    ''' One reader shared by both printer lookups; each lookup closes it in its Finally block.
    ''' </summary>
    Private dr As SqlDataReader

    ''' <summary>
    ''' Draws a frame of six line controls around control a, which is late bound, so its Location,
    ''' Width and Height are resolved at run time. For a control at (100,50) that is 80 wide, Linea1
    ''' goes to (98,25) at 3x45, Linea2 to (98,69) at 84x3, and Linea3 to x=179, y=48. Grabar and
    ''' Cancelar pass Me with False only to hide the frame.
    ''' </summary>
    Public Sub MoverLinea(ByVal a As Object, ByVal Mostrar As Boolean)
        ' Brings the lines in front so they are drawn over the controls they surround.
        Linea1.BringToFront()
        Linea2.BringToFront()
        Linea3.BringToFront()
        Linea4.BringToFront()
        Linea5.BringToFront()
        Linea6.BringToFront()

        Linea1.Visible = Mostrar
        Linea2.Visible = Mostrar
        Linea3.Visible = Mostrar
        Linea4.Visible = Mostrar
        Linea5.Visible = Mostrar
        Linea6.Visible = Mostrar

        Linea1.SetBounds(a.Location.X - 2, a.Location.Y - 25, 3, 45)
        Linea2.SetBounds(a.Location.X - 2, a.Location.Y + 19, a.Width + 4, 3)
        Linea3.SetBounds((a.Location.X + a.Width) - 1, a.Location.Y - 2, 3, a.Height + 2)
        Linea4.SetBounds((a.Location.X + a.Width) - 16, a.Location.Y - 2, 15, 3)
        Linea5.SetBounds((a.Location.X + a.Width) - 18, a.Location.Y - 25, 3, 25)
        Linea6.SetBounds(a.Location.X - 2, a.Location.Y - 25, a.Width - 16, 3)
    End Sub

    ''' <summary>
    ''' Resets the form for a new voucher and fills in today's date, the default currency and the
    ''' branch numbered "1".
    ''' </summary>
    Private Sub Nuevo()
        limpiar()
        txtFocus.Text = "agregarNuevoDetalle()"
        DeshabilitarBotones()
        Me.cmdGrabar.Text = "&Grabar"
        Me.Fecha2.Text = Now.ToShortDateString
        MonedaPredeterminada()
        MakeTable()
        ' Reads the branch code for number "1" into Tag, then reads its number and name back from
        ' that code, so the text, tag and label all come from the same branch row.
        Me.TextBox17.Tag = Me.Funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", "1", Principal.EmpCodigo)
        Me.TextBox17.Text = Me.Funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Me.TextBox17.Tag, Principal.EmpCodigo)
        Me.Label31.Text = Me.Funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Me.TextBox17.Tag, Principal.EmpCodigo)
        TextBox17.Focus()
    End Sub

    Private Sub Modificar()
    End Sub

    ''' <summary>
    ''' Each check shows a message and moves focus to the offending field, and nothing is saved
    ''' until every check passes. The checks run in screen order, ending with the detail table.
    ''' </summary>
    Private Sub Grabar()
        If Me.TextBox17.Text.Trim.Length = 0 Then
            Mensajes("Ingrese Sucursal")
            TextBox17.Focus()
        ElseIf Me.TextBox2.Text.Trim.Length = 0 Then
            Mensajes("Ingrese un Proveedor")
            TextBox2.Focus()
        ElseIf Me.TextBox3.Text.Trim.Length = 0 Then
            Mensajes("Ingrese un Comprobante")
            TextBox3.Focus()
        ElseIf Me.Textbox4.Text.Trim.Length = 0 Then
            Mensajes("Ingrese un Numero")
            Textbox4.Focus()
        ElseIf Me.Fecha2.FechaCadena.Trim.Length = 0 Then
            Mensajes("Ingrese una Fecha")
            Fecha2.Focus()
        ElseIf Me.TextBox6.Text.Trim.Length = 0 Then
            Mensajes("Ingrese una Moneda")
            TextBox6.Focus()
        ElseIf Me.TxtMoneda1.Text = "" Then
            Mensajes("Ingrese una Cotizacion")
            TxtMoneda1.Focus()
        ElseIf Val(Me.TxtMoneda1.Text) = 0R Then
            Mensajes("La cotizacion no puede ser 0")
            TxtMoneda1.Focus()
        ElseIf Me.TxtMoneda2.Text = "" Then
            Mensajes("Ingrese una Cotizacion")
            TxtMoneda2.Focus()
        ElseIf Val(Me.TxtMoneda2.Text) = 0R Then
            Mensajes("La cotizacion no puede ser 0")
            TxtMoneda2.Focus()
        ElseIf detProduccion.Rows.Count = 0 Then
            Mensajes("Ingrese el detalle de Productos Ingreso")
            TextBox9.Focus()
        Else

            Dim Numero As Long
            Dim Numero2 As Long
            ' Numero is the code of the branch numbered 1 and Numero2 the code of the one numbered
            ' 2. Both are passed to insertar and Eliminar with Numero2 first, and a result of 0 is
            ' treated as not found.
            Numero = Funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", "1", Principal.EmpCodigo)
            Numero2 = Funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", "2", Principal.EmpCodigo)
            If Numero = 0 Or Numero2 = 0 Then
                MsgBox("Depósito Nro 1 o 2  no encontrado...Verifique!!!", MsgBoxStyle.Critical)
                cmdGrabar.Focus()
            Else
                ' Only the "&Grabar" mode inserts a record. In any other caption the fields below
                ' are still unlocked, but nothing is written.
                If Me.cmdGrabar.Text = "&Grabar" Then
                    ' insertar returns the new record code, which is stored in Me.Tag. A value of
                    ' 0 means the save failed, and a nonzero value is what impcomprobante later
                    ' uses to fetch the printed data.
                    Me.Tag = Clase.insertar(TextBox17.Tag, Me.TextBox3.Tag, Principal.UsuCodigo, Principal.EmpCodigo, TextBox6.Tag, TextBox2.Tag, Textbox4.Text, _
                    Fecha2.Text, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, Principal.IpMaquina, detProduccion, Numero2, Numero)
                    If Me.Tag = 0 Then
                        Mensajes("El registro no se ha grabado, vuelva a intentarlo")
                        Exit Sub
                    Else
                        Mensajes("Registro grabado correctamente")
                        ' Calls ImprimirComprobante twice, and each call asks separately, so
                        ' answering Yes and then No prints one copy.
                        For i = 1 To 2
                            ImprimirComprobante()

                        Next
                    End If
                End If

                ' Unlocks the header fields, hides the frame and restores the buttons. Setting
                ' CargarDatos makes the next VerificarDatos reload the code list so that it
                ' includes the new record.
                TextBox17.ReadOnly = False
                TextBox2.ReadOnly = False
                TextBox3.ReadOnly = False
                TextBox6.ReadOnly = False
                TxtMoneda1.ReadOnly = False
                TxtMoneda2.ReadOnly = False
                MoverLinea(Me, False)
                HabilitarBotones()
                Me.cmdNuevo.Focus()
                CargarDatos = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation, looks up the configured printer and, if a name is found, prints
    ''' through PrintReport.
    ''' </summary>
    Private Sub ImprimirComprobante()
        Dim objetomensaje As frmMensaje
        objetomensaje = New frmMensaje
        objetomensaje.lblMensaje.Text = "Desea imprimir este Comprobante"
        objetomensaje.ShowDialog()
        If objetomensaje.DialogResult = DialogResult.Yes Then

            Try
                ' When the reader returns several rows, the last printer name read is the one
                ' kept.
                dr = sentdetpc.Ultimo(Me.TextBox3.Tag, Principal.IpMaquinaImp, Principal.EmpCodigo, Principal.SucCodigo)
                Try
                    While dr.Read
                        Principal.nomImpresora = dr.Item("impresora")
                    End While

                Catch
                    Principal.nomImpresora = ""
                Finally
                    dr.Close()
                End Try
            Catch
                Principal.nomImpresora = ""
            End Try
            ' When the lookup finds no row, any earlier printer name is kept; a failed lookup
            ' clears it. This test only catches an empty name.
            If Principal.nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
                objetomensaje.Dispose()
                Exit Sub
            End If
            PrintReport(Principal.nomImpresora)
        End If
        objetomensaje.Dispose()
    End Sub

    ''' <summary>
    ''' Prints the compiled report impIngresoProductos with the data of the current record. The
    ''' margins are edited on the object read from PrintOptions and then applied back through
    ''' ApplyPageMargins.
    ''' </summary>
    Private Sub PrintReport(ByVal printerName As String)
        Dim rd As impIngresoProductos = New impIngresoProductos
        Dim reportPageMargins As PageMargins = rd.PrintOptions.PageMargins

        reportPageMargins.bottomMargin = 350
        reportPageMargins.leftMargin = 350
        reportPageMargins.rightMargin = 350
        reportPageMargins.topMargin = 350
        rd.PrintOptions.ApplyPageMargins(reportPageMargins)

        rd.SetDataSource(impcomprobante())
        rd.PrintOptions.PrinterName = printerName

        ' Prints one copy, uncollated, with start and end page 0 so that every page is printed.
        rd.PrintToPrinter(1, False, 0, 0)
        rd.Close()
        rd.Dispose()
    End Sub

    ''' <summary>
    ''' Prints by loading impIngresoProductos.rpt from the application folder and filling it from
    ''' the on-screen fields and detProduccion. Lookup errors are swallowed without clearing the
    ''' name, so an earlier Principal.nomImpresora may be used.
    ''' </summary>
    Private Sub impresiondirecta()
        Try
            dr = sentdetpc.Ultimo(Me.TextBox3.Tag, Principal.IpMaquinaImp, Principal.EmpCodigo, Principal.SucCodigo)
            Try
                While dr.Read
                    Principal.nomImpresora = dr.Item("impresora")
                End While
            Catch
            Finally
                dr.Close()
            End Try
        Catch
        End Try

        Dim Sistema As New Funcion.Sistema
        Dim Informes As New SentInformes.Informes
        Dim d, NombreReporte, ArchivoSubreporte As String
        d = Sistema.AppPath
        Try
            ' Strips a trailing bin folder. For example, "C:\App\bin" (length 10) ends in "bin"
            ' and becomes "C:\App" after Substring(0, 6).
            Dim sl_end As String = d.Substring(d.Length - 3, 3)
            If sl_end = "bin" Then
                d = d.Substring(0, d.Length - 4)
            End If
        Finally
        End Try


        NombreReporte = "impIngresoProductos"

        ArchivoSubreporte = d
        ' With d = "C:\App", this gives "C:\App\impIngresoProductos.rpt".
        ArchivoSubreporte = ArchivoSubreporte & "\" & NombreReporte & ".rpt"
        Dim RptInforme As New ReportDocument
        RptInforme.Load(ArchivoSubreporte)

        ' Points to the DsBalance.xsd schema in the same folder, which is handed to infConsultaPT.
        d = d & "\DsBalance.xsd"

        RptInforme.SetDataSource(Informes.infConsultaPT(d, Principal.EmpCodigo, Principal.EmpDescripcion _
        , Principal.SucCodigo, Principal.SucDescripcion, Me.TextBox3.Text, Me.Textbox4.Text,
        Me.TextBox6.Tag, Me.Label21.Text, 2, Me.detProduccion, Me.TextBox2.Text, Me.Label19.Text,
        Me.Fecha2.Text, Me.Label20.Text, "", Me.TextBox6.Text, Me.TxtMoneda7.TxtMonedaBase, Me.TxtMoneda8.TxtMonedaBase))
        RptInforme.PrintOptions.PrinterName = Principal.nomImpresora
        RptInforme.PrintToPrinter(1, False, 0, 0)
        RptInforme.Close()
        RptInforme.Dispose()
        ' Restores the sort of the detail view by Lin once printing is done.
        detProduccion.DefaultView.Sort = "Lin"
    End Sub

    ''' <summary>
    ''' Builds the report dataset for the record whose code is in Me.Tag, using the same
    ''' bin-stripping of AppPath to find DsBalance.xsd.
    ''' </summary>
    Public Function impcomprobante() As DataSet
        Dim Sistema As New Funcion.Sistema
        Dim Informes As New SentInformes.Informes
        Dim frmversentencia As New VerInformes
        Dim d As String
        d = Sistema.AppPath
        Try
            Dim sl_end As String = d.Substring(d.Length - 3, 3)
            If sl_end = "bin" Then
                d = d.Substring(0, d.Length - 4)
            End If
        Finally
        End Try

        d = d & "\DsBalance.xsd"
        Return Informes.ImpIngresoProducto(d, Principal.EmpCodigo, Principal.EmpDescripcion, Me.Tag, Principal.CANDECIMALESIMPORTE)
    End Function

    ''' <summary>
    ''' Fills in WinPopup1 with the given text and its display options; ImprimirComprobante uses it
    ''' for the missing-printer notice.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_a_desplegar As String)

        Me.WinPopup1.WinPopupAutoShow = True
        'Título del mensaje
        Me.WinPopup1.WinPopupTitulo = "ElriVo"
        Me.WinPopup1.WinPopupMensaje = mensaje_a_desplegar
        Me.WinPopup1.WinPopupGosthSpeed = 25
        'Aparece como fantasma. Ojo, esta propiedad tiene que ir 
        'siempre detrás de la velocidad. Empieza fuera del monitor
        'el mensaje y entra hacia dentro.
        Me.WinPopup1.WinPopupGosth = True

        'Se autocierra el mensaje
        Me.WinPopup1.WinPopupAutoHide = True

    End Sub

    ''' <summary>
    ''' Unlocks the fields and restores the buttons. The "&amp;Grabar Mod." caption marks an
    ''' unfinished edit of a detail line, which is undone by resetting Linea and EstadoDetalle. In
    ''' any other mode the form is cleared and the list is reloaded.
    ''' </summary>
    Private Sub Cancelar()
        TextBox17.ReadOnly = False
        TextBox2.ReadOnly = False
        TextBox3.ReadOnly = False
        TextBox6.ReadOnly = False
        TxtMoneda1.ReadOnly = False
        TxtMoneda2.ReadOnly = False
        MoverLinea(Me, False)
        HabilitarBotones()
        Me.cmdNuevo.Focus()
        CargarDatos = True

        ' ----- Si cancela la modificacion
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"
            Me.Linea = 0
            EstadoDetalle = 0
            Try
                ' Any exception from unselecting the grid row is ignored, so the cancel still
                ' completes.
                Me.dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
            Catch ex As Exception

            End Try
        Else
            limpiar()
            VerificarDatos()
        End If
    End Sub

    Private Sub Eliminar()
        ' Does nothing when Me.Tag is 0 or not numeric, since Val then gives 0.
        If Val(Me.Tag) = 0 Then
        Else
            Dim Numero As Long
            Dim Numero2 As Long
            Numero = Funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", "1", Principal.EmpCodigo)
            Numero2 = Funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", "2", Principal.EmpCodigo)
            If Numero = 0 Or Numero2 = 0 Then
                MsgBox("Depósito Nro 1 o 2  no encontrado...Verifique!!!", MsgBoxStyle.Critical)
                cmdEliminar.Focus()
            Else
                Dim objetomensaje As frmMensaje
                objetomensaje = New frmMensaje
                objetomensaje.lblMensaje.Text = "Desea eliminar el Comprobante"
                objetomensaje.ShowDialog()
                If objetomensaje.DialogResult = DialogResult.Yes Then
                    ' Passes the detail table and both branch codes along with the record code. On
                    ' success the list is flagged and reloaded through VerificarDatos, which
                    ' rebinds the form to the current position.
                    If Clase.Eliminar(Me.Tag, Numero2, Numero, detProduccion) Then
                        Mensajes("Registro eliminado correctamente")
                        limpiar()
                        CargarDatos = True
                        VerificarDatos()
                        Mensajes("Registro Eliminado")
                    Else
                        Mensajes("El registro no se ha eliminado")
                    End If
                End If
                objetomensaje.Dispose()
                Me.cmdNuevo.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each navigation call first refreshes the list if it is flagged, then moves the
    ''' CurrencyManager position and rebinds. The CurrencyManager clamps out-of-range positions, so
    ''' Siguiente on the last row stays put.
    ''' </summary>
    Public Sub Primero()
        VerificarDatos()
        BindingContext.Item(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Public Sub Siguiente()
        VerificarDatos()
        BindingContext.Item(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub

    Public Sub Anterior()
        VerificarDatos()
        BindingContext.Item(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub

    Public Sub Ultimo()
        VerificarDatos()
        BindingContext.Item(dtCodigo).Position = BindingContext.Item(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' Reloads the code list only when CargarDatos is set, then clears the flag, so repeated
    ''' navigation does not query the database again.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos Then
            dtCodigo.Rows.Clear()
            dtCodigo = Clase.DsRecorrerCodigo(Principal.EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Binds the form's Tag to CODIGO at the current position to get the record code, then loads
    ''' that record's header row into dtDescripcion. The values are pushed into the controls through
    ''' bindings, and the bindings are then removed. A property can't be bound twice, so each pass
    ''' starts with LimpiarDatabinds.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        Me.DataBindings.Add(New Binding("Tag", dtCodigo, "CODIGO"))
        ' A DBNull code stops here, before any lookup.
        If IsDBNull(Me.Tag) Then
            Exit Sub
        End If
        dtDescripcion.Rows.Clear()
        dtDescripcion = Clase.DsRecorrerDescripcion(Val(Me.Tag))
        '---Nombre de los Controles Enlazado con el DataSet
        If Val(Me.Tag) = 0 Then
        Else
            Me.TextBox17.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
            Me.TextBox17.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
            Me.Label31.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
            Me.TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPROVEEDOR"))
            Me.TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPROVEEDOR"))
            Me.Label19.DataBindings.Add(New Binding("Text", dtDescripcion, "PROVEEDOR"))
            Me.TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
            Me.TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
            Me.Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
            Me.Textbox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCOMPROBANTE"))
            Me.Fecha2.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHACOMPROBANTE"))
            Me.TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
            Me.TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
            Me.Label21.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))
            ' Runs before the exchange-rate bindings are added.
            DecimalMoneda()
            DecimalCotizacion()
            Me.TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
            Me.TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))
            ' Passes a WHERE fragment where a key column name goes in the calls in Nuevo, with the
            ' machine IP as its value. For branch 3 and voucher 7 the fragment is "CODSUCURSAL = 3
            ' AND CODCOMPROBANTE = 7 AND IP".
            Principal.nomImpresora = Funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox17.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", Principal.IpMaquina, Principal.EmpCodigo)
            LimpiarDatabinds()
            Me.TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text)
            Me.TxtMoneda2.TextoSQL(Me.TxtMoneda2.Text)
            ' The detail grid is reloaded only when actualizaDetalle is set.
            If actualizaDetalle Then : CargarDetalle()
            End If
        End If
    End Sub

End Class
End Namespace
