' Lets the user pick a date range, generate salesperson commissions in the background, and delete
' a stored commission process from a grid. A click on btngenerarcomisiones checks the dates and
' calls espera, which shows the waiting panel, locks the inputs and starts the dot animation. It
' then starts generarcomisiones off the UI thread. That method runs the SentGenerarComisiones
' generator, reloads the process list and queues the UI cleanup back through BeginInvoke. When
' sales were counted, the finished panel stays up for six timerfinalizado ticks, and then nuevo
' resets the form. The ejecutandose flag spans the run and drives the warning shown on close.
Imports System.ComponentModel

Namespace Stock
Partial Public Class GeneracionDeComisiones
    Private bdd As BD.ABD
    Private command As SqlClient.SqlCommand
    Private adapter As New SqlClient.SqlDataAdapter
    Private contadortimer As Integer
    ''' <summary>
    ''' Counts timerfinalizado ticks while the finished panel is shown. nuevo sets it back to 0, so
    ''' each later run again shows the panel for six ticks.
    ''' </summary>
    Private iteradorfinalizado As Integer
    ''' <summary>
    ''' Set to True when generarcomisiones starts and back to False only inside the cleanup queued
    ''' to the UI thread. The Closing handler reads it to decide whether to warn.
    ''' </summary>
    Private ejecutandose As Boolean
    Private generarcomision As SentGenerarComisiones.GenerarComisiones
    Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

    End Sub
    ''' <summary>
    ''' Holds the number of dots, from 0 to 3, that timeresperaa appends to the waiting label.
    ''' </summary>
    Private contador1 As Integer = 0

    Private Sub cmdUltimo_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub btngenerarcomisiones_Click(sender As Object, e As EventArgs) Handles btngenerarcomisiones.Click
        Try

            Dim fechadesde = Fecha1.Text.Trim
            Dim fechahasta = Fecha2.Text.Trim
            ' Only blank fields are rejected here. The date text goes to the generator unchecked.
            If fechadesde = "" Or fechahasta = "" Then
                MsgBox("Los campos de Fecha no pueden quedar vacio..")
                Exit Sub
            End If

            ' The controls are locked before the work starts, so btngenerarcomisiones cannot start
            ' a second run while one is active.
            espera()

            ' The started task is not awaited, so the handler returns at once and the UI thread
            ' stays responsive. Because generarcomisiones runs on a pool thread, it must use
            ' BeginInvoke to touch controls.
            Task.Run(Async Sub() Await generarcomisiones(fechadesde, fechahasta))

        Catch ex As Exception
            Dim result As DialogResult = MessageBox.Show("Error: " & ex.Message, "Generacion de Comisiones de Vendedores", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
    Sub espera()
        Try
            panelespera.Visible = True
            panelespera.BringToFront()
            bloquearcontrolesEspera()
            timeresperaa.Start()
        Catch ex As Exception
            Dim result As DialogResult = MessageBox.Show("Error: " & ex.Message, "Generacion de Comisiones de Vendedores", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' With errorw set to True (no sales counted), it only hides the waiting panel and stops the
    ''' animation. With False, it also shows panelfinalizado and starts timerfinalizado, whose sixth
    ''' tick calls nuevo.
    ''' </summary>
    Public Sub ocultarespera(ByVal errorw As Boolean)
        Try
            If errorw Then
                panelespera.Visible = False
                panelespera.SendToBack()
                timeresperaa.Stop()


            Else
                panelespera.Visible = False
                panelespera.SendToBack()
                panelfinalizado.Visible = True
                panelfinalizado.BringToFront()
                timerfinalizado.Start()
                timeresperaa.Stop()
            End If

        Catch ex As Exception
            Dim result As DialogResult = MessageBox.Show("Error: " & ex.Message, "Generacion de Comisiones de Vendedores", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Sub bloquearcontrolesEspera()
        Try
            Fecha1.Enabled = False
            Fecha2.Enabled = False
            btngenerarcomisiones.Enabled = False
            datagridcomisiones.Enabled = False
        Catch ex As Exception
            Dim result As DialogResult = MessageBox.Show("Error: " & ex.Message, "Generacion de Comisiones de Vendedores", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Sub desbloquearcontrolesEspera()
        Try
            Fecha1.Enabled = True
            Fecha2.Enabled = True
            btngenerarcomisiones.Enabled = True
            datagridcomisiones.Enabled = True
        Catch ex As Exception
            Dim result As DialogResult = MessageBox.Show("Error: " & ex.Message, "Generacion de Comisiones de Vendedores", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' nuevo runs before the grid is filled, so the panels and counters are reset and Fecha1 is
    ''' loaded before the first display.
    ''' </summary>
    Private Sub GeneracionDeComisiones_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            nuevo()
            'LLENAR GRID
            Dim tablacomisiones As New DataTable
            generarcomision = New SentGenerarComisiones.GenerarComisiones
            tablacomisiones = generarcomision.obtenerProcesos()
            datagridcomisiones.DataSource = tablacomisiones
            ' formatearGrid is called after each rebind here, in Button1_Click and in
            ' generarcomisiones. The single full-row selection it sets is what Button1_Click
            ' relies on when it reads SelectedRows(0).
            formatearGrid()

        Catch ex As Exception
            Dim result As DialogResult = MessageBox.Show("Error: " & ex.Message, "Generacion de Comisiones de Vendedores", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Sub formatearGrid()
        datagridcomisiones.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        datagridcomisiones.MultiSelect = False
        datagridcomisiones.DefaultCellStyle.SelectionBackColor = Color.LightBlue
        datagridcomisiones.DefaultCellStyle.SelectionForeColor = Color.Black
    End Sub

    Sub nuevo()
        Try
            panelespera.SendToBack()
            panelespera.Visible = False
            panelfinalizado.SendToBack()
            panelfinalizado.Visible = False
            iteradorfinalizado = 0
            contadortimer = 0
            ejecutandose = False
            ' The start date is the HASTAFECHA of the process with the highest IDPROCESOCOMISION,
            ' so a new run picks up where the last one ended. Fecha1 is then disabled and only the
            ' end date is left to type.
            Fecha1.Text = Principal.funcion.ExecuteScalar("SELECT TOP 1 HASTAFECHA FROM PROCESOCOMISION ORDER BY IDPROCESOCOMISION DESC")
            Fecha1.Enabled = False
            Fecha2.Focus()
            contador1 = 0
        Catch ex As Exception
            Dim result As DialogResult = MessageBox.Show("Error: " & ex.Message, "Generacion de Comisiones de Vendedores", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles lblespera.Click

    End Sub

    Private Sub Label1_Click_1(sender As Object, e As EventArgs)

    End Sub

    Private Sub btncancelar_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub timerespera_Tick(sender As Object, e As EventArgs)

    End Sub


    Private Sub timerfinalizado_Tick(sender As Object, e As EventArgs) Handles timerfinalizado.Tick
        Try
            iteradorfinalizado += 1
            ' Ticks 1 to 5 do nothing. On tick 6 the timer stops, the panel hides, and nuevo
            ' resets iteradorfinalizado to 0 for the next run.
            If iteradorfinalizado = 6 Then
                timerfinalizado.Stop()

                panelfinalizado.Visible = False
                panelfinalizado.SendToBack()

                nuevo()

            End If
        Catch ex As Exception
            ' The timer is stopped before the message box so a repeating error does not open a new
            ' box on every tick.
            timerfinalizado.Stop()
            Dim result As DialogResult = MessageBox.Show("Error: " & ex.Message, "Generacion de Comisiones de Vendedores", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub


    ''' <summary>
    ''' The prompt appears only while a run is active. OK lets the form close while the background
    ''' work goes on, and generarcomisiones then meets a closed form in its cleanup.
    ''' </summary>
    Private Sub GeneracionDeComisiones_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        If ejecutandose Then
            Dim result = MessageBox.Show("Si cierra esta pantalla, el proceso de Generación de Comisiones seguirá ejecutándose hasta terminar. ¿Desea continuar?", "Generación de Comisiones de Vendedores", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)
            If result = DialogResult.Cancel Then
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub

    Private Sub panelfinalizado_Paint(sender As Object, e As PaintEventArgs) Handles panelfinalizado.Paint

    End Sub

    ''' <summary>
    ''' Example: contador1 goes 1, 2, 3, then 4 is reset to 0, so the label cycles "Procesando.",
    ''' "Procesando..", "Procesando...", "Procesando".
    ''' </summary>
    Private Sub timeresperaa_Tick(sender As Object, e As EventArgs) Handles timeresperaa.Tick
        contador1 += 1

        ' Si supera 3, se reinicia
        If contador1 > 3 Then
            contador1 = 0
        End If

        ' Mostrar puntos según la cantidad especificada
        lblespera.Text = "Procesando" & New String("."c, contador1)
    End Sub

    ''' <summary>
    ''' Deletes the process whose ID sits in the first column of the selected row, after
    ''' confirmation, and then rebinds the grid from a new generator.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim a As New SentGenerarComisiones.GenerarComisiones

        ' Asegúrate de que haya al menos una fila seleccionada en el DataGridView
        If datagridcomisiones.SelectedRows.Count > 0 Then
            ' Obtén el índice de la fila seleccionada
            Dim rowIndex As Integer = datagridcomisiones.SelectedRows(0).Index

            ' Obtén el valor de la primera columna (ID) de la fila seleccionada
            Dim idSeleccionado As Integer = Convert.ToInt32(datagridcomisiones.Rows(rowIndex).Cells(0).Value)

            ' Confirmación de eliminación
            Dim result As DialogResult = MessageBox.Show("¿Estas seguro que quieres eliminar este proceso? ", "ELIMINAR PROCESO SELECCIONADO", MessageBoxButtons.OKCancel)
            If result = DialogResult.OK Then
                ' The count returned by eliminarproceso is shown to the user as the number of
                ' deleted records.
                Dim filas = a.eliminarproceso(idSeleccionado)
                MsgBox("Se eliminaron " & filas & " registros")
                a = New SentGenerarComisiones.GenerarComisiones
                Dim tablacomisiones = a.obtenerProcesos()
                datagridcomisiones.DataSource = tablacomisiones
                formatearGrid()
            Else
                MsgBox("Cancelado")
            End If
        Else
            MsgBox("No hay filas seleccionadas.")
        End If
    End Sub

    Public Async Function generarcomisiones(ByVal fechadesde As String, ByVal fechahasta As String) As Task
        Dim cantidadventas As Integer = 0
        Try

            ' This is set before any work so that closing the form during generation triggers the
            ' warning.
            ejecutandose = True

            Dim generador As New SentGenerarComisiones.GenerarComisiones
            ' The synchronous generator call is wrapped in its own Task.Run so that the Await can
            ' resume here once it finishes. obtenerProcesos then reads the list after the
            ' generation has been written.
            Dim metodo As Task = Task.Run(
            Sub()
                generador.generarComisiones(fechadesde, fechahasta, Principal.UsuCodigo, cantidadventas)
            End Sub
        )
            Await metodo ' Espera a que el método asincronico termine



            'LLENAR GRID
            Dim tablacomisiones = generador.obtenerProcesos()
            ' If the form was already disposed, the grid refresh is skipped. BeginInvoke needs a
            ' live window handle.
            If Not Me.IsDisposed Then
                Me.BeginInvoke(New Action(Sub()
                                              datagridcomisiones.DataSource = tablacomisiones
                                              formatearGrid()
                                          End Sub))
            End If
            ' The warning is shown only when the generator reported no sales. A count above 0
            ' falls through silently.
            If cantidadventas > 0 Then
            Else
                Dim result As DialogResult = MessageBox.Show("No hay ventas para procesar en este rango de fechas, Verifique!", "Generacion de Comisiones de Vendedores", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

            End If

        Catch ex As Exception
            Dim result As DialogResult = MessageBox.Show("Error al generar: " & ex.Message, "Generacion de Comisiones de Vendedores", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            Try
            ' The Finally block runs on success and on failure. If generation throws before
            ' cantidadventas rises above 0, the True branch runs: the wait panel hides without the
            ' finished panel, and the form is not reset by nuevo. Either branch clears
            ' ejecutandose on the UI thread. BeginInvoke on a closed form raises
            ' InvalidOperationException, which is ignored.
            If cantidadventas > 0 Then
                Me.BeginInvoke(New Action(Sub()
                                              desbloquearcontrolesEspera()
                                              ocultarespera(False)
                                              ejecutandose = False
                                          End Sub))
            Else
                Me.BeginInvoke(New Action(Sub()
                                              desbloquearcontrolesEspera()
                                              ocultarespera(True)
                                              ejecutandose = False
                                          End Sub))
            End If
            Catch ex As InvalidOperationException
                ' El formulario ya se cerró; no hay controles que actualizar.
            End Try
        End Try
    End Function




End Class
End Namespace
