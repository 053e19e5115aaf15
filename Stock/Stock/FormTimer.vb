' Runs two background jobs from a form that is never shown. One job walks the company's open
' quotes, and as each passes 24 or 48 hours it updates the quote's mail state and logs a Spanish
' notice through funcion.insertarMovimiento. The other job mails up to nine daily movement reports
' once the clock is inside a fixed late-afternoon window. The handlers read shared objects from
' outside the class: funcion with EmpCodigo for quotes, and Principal.funcion for reports. They
' keep no state of their own between ticks, so progress lives in the database, and report sending
' hinges on INSERTCONTROL returning True for the current date.
Namespace Stock
''' <summary>
''' Hidden form driven by two timers: quote follow-ups every 30 seconds and the daily report check
''' every 5 seconds.
''' </summary>
Partial Public Class FormTimer

    ''' <summary>
    ''' Checks open quotes and records one notice each time a quote crosses a state.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Dim dtt As DataTable
        ' The query is scoped by EmpCodigo, and each returned row carries CANTIHORAS and the two
        ' state flags that pick the branch below.
        dtt = funcion.Presupuesto(EmpCodigo)
        ' A null or empty result records nothing on this tick.
        If Not dtt Is Nothing AndAlso dtt.Rows.Count > 0 Then
            For Each FilaD As DataRow In dtt.Rows
                ' Every lookup below is a separate call per row: seven through Descripcion_Tabla
                ' and one through Descripcion_TablaMov. All of them run before the branch test, so
                ' a row that matches no branch still pays for them and can still fail in the
                ' parsing.
                Dim cod_presupuesto As String = FilaD.Item("CODPRESUPUESTO").ToString
                ' These casts throw if the column is DBNull.
                Dim n_cantihoras As Integer = FilaD.Item("CANTIHORAS")
                Dim n_estadocorreo As Integer = FilaD.Item("ESTADOCORREO")

                Dim n_estadopresupuesto As Integer = FilaD.Item("ESTADOPRESUPUESTO")
                ' The issue date is passed on as text formatted day first, then month, then year.
                Dim f_fecha As String = Convert.ToDateTime(FilaD.Item("FECHAPRESUPUESTO")).ToString("dd/MM/yyyy")

                Dim n_CodigCliente As Integer = FilaD.Item("CODCLIENTE")
                Dim n_CodVendedor As Integer = FilaD.Item("CODVENDEDOR")

                Dim n_nombreCliente As String = funcion.Descripcion_Tabla("NOMBRE", "CLIENTES", "CODCLIENTE", n_CodigCliente, EmpCodigo)
                Dim n_numerocliente = funcion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", n_CodigCliente, EmpCodigo)
                Dim n_apellidoCliente As String = funcion.Descripcion_Tabla("APELLIDO", "CLIENTES", "CODCLIENTE", n_CodigCliente, EmpCodigo)
                Dim vr_tipo As String = funcion.Descripcion_TablaMov("TC.DESCOMPROBANTE", "PRESUPUESTOVENTAS A INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE=A.CODCOMPROBANTE", "A.CODPRESUPUESTO", cod_presupuesto, EmpCodigo)
                ' The full name is NOMBRE, a space, then APELLIDO, so an empty surname leaves a
                ' trailing space.
                Dim n_nombre As String = n_nombreCliente + " " + n_apellidoCliente

                Dim n_Vendedor As String
                n_Vendedor = funcion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "CODVENDEDOR", n_CodVendedor, EmpCodigo)

                ' Every notice logged below carries this same state text, whichever branch fires;
                ' the branch changes only the message and the new ESTADOCORREO value.
                Dim str_estado As String = "Presupuesto emitido"
                Dim n_numpresupuesto As String = funcion.Descripcion_Tabla("NUMPRESUPUESTO", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", cod_presupuesto, EmpCodigo)

                Dim str_movimeinto As String = ""
                Dim n_estado As Integer
                ' The three totals come back as text from PRESUPUESTOVENTAS and are cut to whole
                ' units below before the net amount is worked out.
                Dim dtotxtexenta = funcion.Descripcion_Tabla("TOTALEXENTA", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", cod_presupuesto, EmpCodigo)
                Dim dtotgrabada = funcion.Descripcion_Tabla("TOTALGRAVADA", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", cod_presupuesto, EmpCodigo)
                Dim dtotxtdescu = funcion.Descripcion_Tabla("TOTALDESCUENTO", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", cod_presupuesto, EmpCodigo)

                ' Only the text before the first "." is parsed, so "1500.75" gives 1500. Empty
                ' text, a comma or a value above Integer.MaxValue throws and ends the whole tick.
                Dim vdtotxtexenta As Integer = Integer.Parse(dtotxtexenta.Split(".")(0))
                Dim vdtotxtgrabada As Integer = Integer.Parse(dtotgrabada.Split(".")(0))
                Dim vdtotxtdescu As Integer = Integer.Parse(dtotxtdescu.Split(".")(0))
                ' For example, 100000 exempt plus 50000 taxed minus 5000 discount gives 145000,
                ' shown under es-ES as "145.000".
                Dim vdtotxtcalculo As Integer = vdtotxtexenta + vdtotxtgrabada - vdtotxtdescu

                Dim monto As String = vdtotxtcalculo.ToString("N0", System.Globalization.CultureInfo.GetCultureInfo("es-ES"))
                Dim vendedor As String = n_Vendedor
                Dim correo As String = ", avisos@empresa.example"

                ' ESTADOCORREO moves 0 to 1 at 24 hours and 1 to 2 at 48 hours. A row left at its
                ' old state would match the same branch again on the next 30-second tick.
                If n_cantihoras >= 24 And n_cantihoras < 48 And n_estadocorreo = 0 And n_estadopresupuesto = 0 Then
                    n_estado = 1
                    str_movimeinto = "Han transcurrido 24 horas desde la emisión del presente presupuesto, y hasta el momento NO SE HA REGISTRADO ningún movimiento asociado en el módulo de ventas."
                    ' ModiEstado receives the new state, the quote code and the state read on this
                    ' tick, in that order, and each branch calls it before logging its notice.
                    funcion.ModiEstado(n_estado, cod_presupuesto, n_estadocorreo)
                    funcion.insertarMovimiento(vr_tipo, n_numpresupuesto, str_movimeinto, str_estado, vendedor, n_nombre, f_fecha, n_numerocliente, monto, "", 2)
                ElseIf n_cantihoras >= 48 And n_estadocorreo = 1 And n_estadopresupuesto = 0 Then
                    n_estado = 2
                    str_movimeinto = "Han transcurrido 48 horas desde la emisión del presente presupuesto, y hasta el momento NO SE HA RESGISTRADO ningún movimiento asociado en el módulo de ventas."
                    funcion.ModiEstado(n_estado, cod_presupuesto, n_estadocorreo)
                    funcion.insertarMovimiento(vr_tipo, n_numpresupuesto, str_movimeinto, str_estado, vendedor, n_nombre, f_fecha, n_numerocliente, monto, "", 2)
                ElseIf n_cantihoras >= 24 And n_cantihoras < 48 And n_estadocorreo = 0 And n_estadopresupuesto = 1 Then
                    n_estado = 2
                    str_movimeinto = "Han transcurrido 24 horas desde la emisión del presente presupuesto, y SE HA REGISTRADO actividad asociada en el módulo de ventas."
                    funcion.ModiEstado(n_estado, cod_presupuesto, n_estadocorreo)
                    funcion.insertarMovimiento(vr_tipo, n_numpresupuesto, str_movimeinto, str_estado, vendedor, n_nombre, f_fecha, n_numerocliente, monto, "", 2)
                ElseIf n_cantihoras >= 48 And n_estadocorreo = 0 And n_estadopresupuesto = 0 Then
                    n_estado = 2
                    str_movimeinto = "Han transcurrido 48 horas desde la emisión del presente presupuesto, y hasta el momento NO HA REGISTRADO ningún movimiento asociado en el módulo de ventas."
                    funcion.ModiEstado(n_estado, cod_presupuesto, n_estadocorreo)
                    funcion.insertarMovimiento(vr_tipo, n_numpresupuesto, str_movimeinto, str_estado, vendedor, n_nombre, f_fecha, n_numerocliente, monto, "", 2)
                End If


            Next

        End If
    End Sub

    Private Sub FormTimer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Hidden on load so the form only hosts the timers.
        Me.Visible = False
        Me.ShowInTaskbar = False

    End Sub

    ''' <summary>
    ''' Only UserClosing is intercepted; any other close reason, such as the application exiting or
    ''' Windows shutting down, lets the form close normally.
    ''' </summary>
    Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
        ' A close requested by the user is turned into a hide, so the form and both
        ' timers stay alive.
        If e.CloseReason = System.Windows.Forms.CloseReason.UserClosing Then
            e.Cancel = True
            Hide()
        End If
    End Sub

    ''' <summary>
    ''' Sends each daily report only when its query returned rows, so an empty day sends no mail for
    ''' that report.
    ''' </summary>
    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        Dim fecha As DateTime = System.DateTime.Now
        ' The yyyy-MM-dd date is the key for both the daily queries and the send control.
        Dim fechainicio As String = System.DateTime.Now.ToString("yyyy-MM-dd")

        ' Each report is built from four values: a PDF file name, a heading, the day's query
        ' result and a label. They are handed to the mail routine in the order date, heading,
        ' file, table, label.
        Dim archivofac As String = "reporte_facturas.pdf"
        Dim vrmovimiento As String = "Reporte de Movimientos. Productos Facturados en Negativo"
        ' All nine queries run on every tick, even outside the sending window, because they come
        ' before the time check. A query that returns Nothing would make the Rows.Count test below
        ' throw.
        Dim dtvrfacturas As DataTable = Principal.funcion.obtenermensajefac(fechainicio)
        Dim correofac As String = "Reporte de Facturas"

        Dim archivopre As String = "reporte_presupuesto.pdf"
        Dim vrmovimiento2 As String = "Reporte de Movimientos. Presupuestos emitidos"
        Dim dtvrfpresupuesto As DataTable = Principal.funcion.obtenermensajepre(fechainicio)
        Dim correopre As String = "Reporte de presupuestos"

        Dim archivoaju As String = "reporte_ajustes.pdf"
        Dim vrmovimientoaju As String = "Reporte de Movimientos. Ajustes realizados"
        Dim dtvrfajustes As DataTable = Principal.funcion.obtenermensajeaju(fechainicio)
        Dim correoaju As String = "Reporte de ajustes"

        Dim archivonc As String = "reporte_nc.pdf"
        Dim vrmovimientonc As String = "Reporte de Movimientos. Nota de Créditos Emitidos"
        Dim dtvrnota As DataTable = Principal.funcion.obtenermensajenc(fechainicio)
        Dim correonc As String = "Reporte de Notas de Créditos"

        Dim archivoinv As String = "reporte_inv.pdf"
        Dim vrmovimientoinv As String = "Reporte de Movimientos. Inventario"
        Dim dtvrinv As DataTable = Principal.funcion.obtenermensajeinve(fechainicio)
        Dim correoinv As String = "Reporte de inventarios"

        Dim archivomodpre As String = "reporte_modpre.pdf"
        Dim vrmovimientomodpre As String = "Reporte de Movimientos. Modificación de Precio"
        Dim dtvrmodpre As DataTable = Principal.funcion.obtenermensajemp(fechainicio)
        Dim correomodpre As String = "Reporte de modificación de precios"

        Dim archivomrec As String = "reporte_recibos.pdf"
        Dim vrmovimientorec As String = "Reporte de Movimientos. Recibos emitidos desde Caja"
        Dim dtvrec As DataTable = Principal.funcion.obtenermensajeREC(fechainicio)
        Dim correorec As String = "Reporte de recibos emitidos desde Caja"

        Dim archivomaje As String = "reporte_norvodor.pdf"
        Dim vrmovimientoaje As String = "Reporte de Movimientos. Recibos emitidos desde norvodor"
        Dim dtvrmaje As DataTable = Principal.funcion.obtenermensajeAJE(fechainicio)
        Dim correoaje As String = "Reporte de recibos emitidos desde norvodor"

        Dim archivocierre As String = "reporte_cierre.pdf"
        Dim vrmovimientocierre As String = "Reporte de Movimientos. CIERRE DE CAJA"
        Dim dtvrcierre As DataTable = Principal.funcion.obtenermensajeCIERRE(fechainicio)
        Dim correocierre As String = "Reporte de Cierre de Caja"

        ' The time of day is read again here, separately from fechainicio, and compared as a
        ' TimeSpan against the window bounds.
        Dim tim As TimeSpan = System.DateTime.Now.TimeOfDay

        '---Probar a las 17:30:00 PM------

        If tim >= TimeSpan.Parse("17:28:00") AndAlso tim < TimeSpan.Parse("17:35:00") Then
            ' Only a True result for the current date and the slot "17:30" lets any report go out.
            ' Every tick in the window reaches this call, so it is the sole gate against sending
            ' the reports more than once that day.
            If Principal.funcion.INSERTCONTROL(fechainicio, "17:30") = True Then
                ' Each report is tested on its own, so one empty query skips only that report
                ' while the rest are still mailed.
                If dtvrfacturas.Rows.Count > 0 Then
                    ConfiguracionCorreoMovimientoresu(fechainicio, vrmovimiento, archivofac, dtvrfacturas, correofac)
                End If

                If dtvrfpresupuesto.Rows.Count > 0 Then
                    ConfiguracionCorreoMovimientoresu(fechainicio, vrmovimiento2, archivopre, dtvrfpresupuesto, correopre)
                End If

                If dtvrfajustes.Rows.Count > 0 Then
                    ConfiguracionCorreoMovimientoresu(fechainicio, vrmovimientoaju, archivoaju, dtvrfajustes, correoaju)
                End If

                If dtvrnota.Rows.Count > 0 Then
                    ConfiguracionCorreoMovimientoresu(fechainicio, vrmovimientonc, archivonc, dtvrnota, correonc)
                End If

                If dtvrinv.Rows.Count > 0 Then
                    ConfiguracionCorreoMovimientoresu(fechainicio, vrmovimientoinv, archivoinv, dtvrinv, correoinv)
                End If
                If dtvrmodpre.Rows.Count > 0 Then
                    ConfiguracionCorreoMovimientoresu(fechainicio, vrmovimientomodpre, archivomodpre, dtvrmodpre, correomodpre)
                End If
                If dtvrec.Rows.Count > 0 Then
                    ConfiguracionCorreoMovimientoresu(fechainicio, vrmovimientorec, archivomrec, dtvrec, correorec)
                End If

                If dtvrmaje.Rows.Count > 0 Then
                    ' The norvodor report uses its own mail routine, unlike the others.
                    ConfiguracionCorreoMovimientoresuaje(fechainicio, vrmovimientoaje, archivomaje, dtvrmaje, correoaje)
                End If

                ' Cierre de caja is checked last. If an earlier mail call throws, this report and
                ' any other not yet reached are skipped on this tick, after INSERTCONTROL has
                ' already been called.
                If dtvrcierre.Rows.Count > 0 Then
                    ConfiguracionCorreoMovimientoresu(fechainicio, vrmovimientocierre, archivocierre, dtvrcierre, correocierre)
                End If

            End If
        End If

    End Sub
End Class
End Namespace
