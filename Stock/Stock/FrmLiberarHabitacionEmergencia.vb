' Lists the rooms awaiting release for the current company and branch, and lets the user release
' one manually after confirming. CargarHabitaciones fills the grid and decides whether the release
' button is enabled. It runs on load, on refresh, and after a release that succeeds or throws.
' btnLiberar_Click reads the selected row's codes and builds a warning whose middle part depends
' on whether a cleaning start date exists. It then passes those codes and the current user to
' objSentHabitacion, with both buttons disabled during the call.
Imports System.Windows.Forms

Namespace Stock
Partial Public Class FrmLiberarHabitacionEmergencia
    ''' <summary>
    ''' One instance serves both the list query and the release call for the form's lifetime.
    ''' </summary>
    Private objSentHabitacion As New SentHabitacion.Habitacion
	Private Sub FrmLiberarHabitacionEmergencia_Load(sender As Object, e As EventArgs) Handles MyBase.Load
		CargarHabitaciones()
	End Sub

	Private Sub CargarHabitaciones()
		Try
			Dim dt As DataTable

			dt = objSentHabitacion.ObtenerHabitacionesParaLiberar(Principal.EmpCodigo,
															   Principal.SucCodigo)

			' Columns must already be defined in the designer because auto-generation is off.
			' Clearing the selection and current cell leaves CurrentRow empty, so a release needs
			' an explicit row click.
			dgvHabitaciones.AutoGenerateColumns = False
			dgvHabitaciones.DataSource = dt
			dgvHabitaciones.ClearSelection()
			dgvHabitaciones.CurrentCell = Nothing

			lblCantidad.Text = "Habitaciones pendientes de liberar: " & dt.Rows.Count.ToString()
			' With zero rows, for example after the last room is released, the button stays
			' disabled.
			btnLiberar.Enabled = dt.Rows.Count > 0

		Catch ex As Exception
			' On a load failure no release is offered, because the list contents are unknown.
			btnLiberar.Enabled = False

			MessageBox.Show("No se pudieron cargar las habitaciones pendientes de liberar." & vbCrLf &
							ex.Message,
							"Liberación de Habitación",
							MessageBoxButtons.OK,
							MessageBoxIcon.Error)
		End Try
	End Sub

	Private Sub btnActualizar_Click(sender As Object, e As EventArgs) Handles btnActualizar.Click
		CargarHabitaciones()
	End Sub

	Private Sub btnLiberar_Click(sender As Object, e As EventArgs) Handles btnLiberar.Click
		If dgvHabitaciones.CurrentRow Is Nothing Then
			MessageBox.Show("Seleccione una habitación.",
							"Liberación de Habitación",
							MessageBoxButtons.OK,
							MessageBoxIcon.Information)

			Return
		End If

		Dim drv As DataRowView = TryCast(dgvHabitaciones.CurrentRow.DataBoundItem, DataRowView)

		' Returns silently when the bound item is not a DataRowView.
		If drv Is Nothing Then Return

		Dim codHabitacion As Long = CLng(drv("CODHABITACION"))
		Dim codEstadia As Long = CLng(drv("CODESTADIA"))
		Dim numHabitacion As String = drv("NUMHABITACION").ToString().Trim()
		Dim destipoHabitacion As String = drv("DESTIPOHABITACION").ToString().Trim()
		Dim limpiezaIniciada As Boolean = False

		' A DBNull start date means cleaning has not started; here it only chooses which
		' explanation the prompt shows.
		If Not IsDBNull(drv("FECHAINICIOLIMPIEZA")) Then
			limpiezaIniciada = True
		End If

		Dim mensaje As String = ""

		mensaje = "¿Desea liberar manualmente la habitación " &
				  numHabitacion & " [" & destipoHabitacion & "]?" & vbCrLf & vbCrLf

		If Not limpiezaIniciada Then
			mensaje = mensaje &
					  "La limpieza todavía no posee fecha de inicio." & vbCrLf &
					  "El sistema registrará automáticamente el INICIO y luego finalizará la limpieza." & vbCrLf & vbCrLf
		Else
			mensaje = mensaje &
					  "La limpieza ya posee fecha de inicio." & vbCrLf &
					  "El sistema finalizará la limpieza y liberará la habitación." & vbCrLf & vbCrLf
		End If

		mensaje = mensaje &
				  "Esta opción debe utilizarse solamente cuando no sea posible finalizar la limpieza desde la aplicación Mobile."

		Dim resp As DialogResult

		' Making the second button (No) the default means pressing Enter cancels.
		resp = MessageBox.Show(mensaje,
							   "Liberación Manual de Habitación",
							   MessageBoxButtons.YesNo,
							   MessageBoxIcon.Warning,
							   MessageBoxDefaultButton.Button2)

		If resp <> Windows.Forms.DialogResult.Yes Then Return

		' Set only on the paths that call CargarHabitaciones.
		Dim recargado As Boolean = False

		Try
			btnLiberar.Enabled = False
			btnActualizar.Enabled = False

			Dim observacion As String =
				"LIBERACION MANUAL DESDE ESCRITORIO"

			Dim ok As Boolean =
				objSentHabitacion.LiberarHabitacionManual(Principal.EmpCodigo,
													   Principal.SucCodigo,
													   codEstadia,
													   codHabitacion,
													   Principal.UsuCodigo,
													   observacion)

			If ok Then
				MessageBox.Show("La habitación " & numHabitacion & " fue liberada correctamente.",
								"Liberación de Habitación",
								MessageBoxButtons.OK,
								MessageBoxIcon.Information)

				recargado = True
				CargarHabitaciones()
			Else
				MessageBox.Show("No se pudo liberar la habitación.",
								"Liberación de Habitación",
								MessageBoxButtons.OK,
								MessageBoxIcon.Warning)
			End If

		Catch ex As Exception
			MessageBox.Show("No se pudo liberar la habitación." & vbCrLf &
							ex.Message,
							"Liberación de Habitación",
							MessageBoxButtons.OK,
							MessageBoxIcon.Error)

			' A failure also reloads, so the grid reflects current data after an error.
			recargado = True
			CargarHabitaciones()
		Finally
			btnActualizar.Enabled = True

			' Release stays disabled when no rows remain; after a reload the load sets it.
			If Not recargado AndAlso dgvHabitaciones.Rows.Count > 0 Then
				btnLiberar.Enabled = True
			End If
		End Try
	End Sub

	Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
		Me.Close()
	End Sub
End Class
End Namespace
