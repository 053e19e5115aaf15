Imports System.Data.SqlClient
Imports FE
Imports BD
Imports Funcion
Namespace Stock
Partial Public Class MDIStock2
    Inherits MetroFramework.Forms.MetroForm

#Region "MENÚ VENTAS"
    Private Sub ShowRoomToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowRoomToolStripMenuItem.Click
        Dim FechaSistema As String = Now.ToShortDateString
        Dim FechaserverSist As String = sentFuncion.Descripcion_Tabla("CONVERT(VARCHAR(10),GETDATE(),103)) AS DESCRIPCION ----", "---LOCO", "---LOCO", 0, 1)
        If CDate(FechaserverSist) > CDate(FechaSistema) Then
            Dim d As Long = CDate(FechaserverSist).Subtract(CDate(FechaSistema)).Days
            If d > 0 Then
                MsgBox("Esto es una validacion del Servidor de la Casa Central.." & vbNewLine & "La Fecha de tu Maquina no es igual a la fecha del Servidor." & vbNewLine & "Consulte con el Departamento de Informatica...", vbCritical, "Error")
                If MsgBox("Eres Administrador?", vbQuestion + vbYesNo + vbDefaultButton1) = vbYes Then
                    Dim PassAdministrador As String = InputBox("Ingrese su Password de Administrador")
                    If PassAdministrador <> "" Then
                        If sentFuncion.Validar_Tabla("NIVELCUENTA", "USUARIO", "PASSUSUARIO", PassAdministrador, 1) = 1 Then
                        Else
                            Exit Sub
                        End If
                    Else
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If
            Else
            End If
        ElseIf CDate(FechaserverSist) < CDate(FechaSistema) Then
            Dim d As Long = CDate(FechaSistema).Subtract(CDate(FechaserverSist)).Days
            If d > 0 Then
                MsgBox("Esto es una validacion del Servidor de la Casa Central.." & vbNewLine & "La Fecha de tu Maquina no es igual a la fecha del Servidor." & vbNewLine & "Consulte con el Departamento de Informatica...", vbCritical, "Error")
                If MsgBox("Eres Administrador?", vbQuestion + vbYesNo + vbDefaultButton1) = vbYes Then
                    Dim PassAdministrador As String = InputBox("Ingrese su Password de Administrador")
                    If PassAdministrador <> "" Then
                        If sentFuncion.Validar_Tabla("NIVELCUENTA", "USUARIO", "PASSUSUARIO", PassAdministrador, 1) = 1 Then
                        Else
                            Exit Sub
                        End If
                    Else
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If
            End If
        End If

        Dim SentExoneraciones As New Ventas

        Dim cb As New MetroFormCustomControls.CustomButton
        Dim cBor As New MetroFormCustomControls.CustomButton
        SentExoneraciones.TextBox7.Text = NumeroCaja
        SentExoneraciones.Label45.Text = DesCobrador

        ModuloCodigo = "Ventas"
        Dim entre As Long = sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas)
        If entre = 0 Then
            MsgBox("Acceso Denegado", vbCritical, "Control de Acceso")
            Exit Sub
        End If
        If sentFuncion.Otorgarpermisos_sin_reporte_anular(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", SentExoneraciones.cmdAnterior, SentExoneraciones.cmdPrimero, SentExoneraciones.cmdSiguiente, SentExoneraciones.cmdUltimo, SentExoneraciones.cmdEliminar, cBor, SentExoneraciones.cmdNuevo, SentExoneraciones.cmdBuscar, cb, EmpCodigo) = False Then
            MsgBox("Usuario no tiene Permiso", vbInformation, "Error")
        End If
        SentExoneraciones.Tag = 2
        SentExoneraciones.ShowDialog()
        SentExoneraciones.Dispose()
    End Sub
    Private Sub VentasCuotasToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles VentasCuotasToolStripMenuItem.Click
        Dim FechaSistema As String = Now.ToShortDateString
        Dim FechaserverSist As String = sentFuncion.Descripcion_Tabla("CONVERT(VARCHAR(10),GETDATE(),103)) AS DESCRIPCION ----", "---LOCO", "---LOCO", 0, 1)
        If CDate(FechaserverSist) > CDate(FechaSistema) Then
            Dim d As Long = CDate(FechaserverSist).Subtract(CDate(FechaSistema)).Days
            If d > 0 Then
                MsgBox("Esto es una validacion del Servidor de la Casa Central.." & vbNewLine & "La Fecha de tu Maquina no es igual a la fecha del Servidor." & vbNewLine & "Consulte con el Departamento de Informatica...", vbCritical, "Error")
                If MsgBox("Eres Administrador?", vbQuestion + vbYesNo + vbDefaultButton1) = vbYes Then
                    Dim PassAdministrador As String = InputBox("Ingrese su Password de Administrador")
                    If PassAdministrador <> "" Then
                        If sentFuncion.Validar_Tabla("NIVELCUENTA", "USUARIO", "PASSUSUARIO", PassAdministrador, 1) = 1 Then
                        Else
                            Exit Sub
                        End If
                    Else
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If
            Else
            End If
        ElseIf CDate(FechaserverSist) < CDate(FechaSistema) Then
            Dim d As Long = CDate(FechaSistema).Subtract(CDate(FechaserverSist)).Days
            If d > 0 Then
                MsgBox("Esto es una validacion del Servidor de la Casa Central.." & vbNewLine & "La Fecha de tu Maquina no es igual a la fecha del Servidor." & vbNewLine & "Consulte con el Departamento de Informatica...", vbCritical, "Error")
                If MsgBox("Eres Administrador?", vbQuestion + vbYesNo + vbDefaultButton1) = vbYes Then
                    Dim PassAdministrador As String = InputBox("Ingrese su Password de Administrador")
                    If PassAdministrador <> "" Then
                        If sentFuncion.Validar_Tabla("NIVELCUENTA", "USUARIO", "PASSUSUARIO", PassAdministrador, 1) = 1 Then
                        Else
                            Exit Sub
                        End If
                    Else
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If
            End If
        End If

        Dim SentVentsCuotas As New Ventas

        ModuloCodigo = "Ventas Cuotas"
        SentVentsCuotas.Tag = 2
        SentVentsCuotas.ShowDialog()
        SentVentsCuotas.Dispose()

    End Sub

    Private Sub DevolucionDeVentaToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DevolucionDeVentaToolStripMenuItem.Click
        Dim FechaSistema As String = Now.ToShortDateString
        Dim FechaserverSist As String = sentFuncion.Descripcion_Tabla("CONVERT(VARCHAR(10),GETDATE(),103)) AS DESCRIPCION ----", "---LOCO", "---LOCO", 0, 1)
        If CDate(FechaserverSist) > CDate(FechaSistema) Then
            Dim d As Long = CDate(FechaserverSist).Subtract(CDate(FechaSistema)).Days
            If d > 0 Then
                MsgBox("Esto es una validacion del Servidor de la Casa Central.." & vbNewLine & "La Fecha de tu Maquina no es igual a la fecha del Servidor." & vbNewLine & "Consulte con el Departamento de Informatica...", vbCritical, "Error")
                If MsgBox("Eres Administrador?", vbQuestion + vbYesNo + vbDefaultButton1) = vbYes Then
                    Dim PassAdministrador As String = InputBox("Ingrese su Password de Administrador")
                    If PassAdministrador <> "" Then
                        If sentFuncion.Validar_Tabla("NIVELCUENTA", "USUARIO", "PASSUSUARIO", PassAdministrador, 1) = 1 Then
                        Else
                            Exit Sub
                        End If
                    Else
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If
            Else
            End If
        ElseIf CDate(FechaserverSist) < CDate(FechaSistema) Then
            Dim d As Long = CDate(FechaSistema).Subtract(CDate(FechaserverSist)).Days
            If d > 0 Then
                MsgBox("Esto es una validacion del Servidor de la Casa Central.." & vbNewLine & "La Fecha de tu Maquina no es igual a la fecha del Servidor." & vbNewLine & "Consulte con el Departamento de Informatica...", vbCritical, "Error")
                If MsgBox("Eres Administrador?", vbQuestion + vbYesNo + vbDefaultButton1) = vbYes Then
                    Dim PassAdministrador As String = InputBox("Ingrese su Password de Administrador")
                    If PassAdministrador <> "" Then
                        If sentFuncion.Validar_Tabla("NIVELCUENTA", "USUARIO", "PASSUSUARIO", PassAdministrador, 1) = 1 Then
                        Else
                            Exit Sub
                        End If
                    Else
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If
            End If
        End If

        Dim SentDevVentas As New DevolucionFE


        ModuloCodigo = "Devolucion"
        Dim entre As Long = sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas)
        If entre = 0 Then
            MsgBox("Acceso Denegado", vbCritical, "Control de Acceso")
            Exit Sub
        End If
        If sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", SentDevVentas.cmdAnterior, SentDevVentas.cmdPrimero, SentDevVentas.cmdSiguiente, SentDevVentas.cmdUltimo, SentDevVentas.cmdEliminar, SentDevVentas.cmdBuscar, SentDevVentas.cmdNuevo, SentDevVentas.cmdModificar, EmpCodigo) = False Then
            MsgBox("Usuario no tiene Permiso", vbInformation, "Error")
        End If
        SentDevVentas.ShowDialog()
        SentDevVentas.Dispose()

    End Sub
    Private Sub RecetaToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RecetaToolStripMenuItem.Click
        Dim FechaSistema As String = Now.ToShortDateString
        Dim FechaserverSist As String = sentFuncion.Descripcion_Tabla("CONVERT(VARCHAR(10),GETDATE(),103)) AS DESCRIPCION ----", "---LOCO", "---LOCO", 0, 1)
        If CDate(FechaserverSist) > CDate(FechaSistema) Then
            Dim d As Long = CDate(FechaserverSist).Subtract(CDate(FechaSistema)).Days
            If d > 0 Then
                MsgBox("Esto es una validacion del Servidor de la Casa Central.." & vbNewLine & "La Fecha de tu Maquina no es igual a la fecha del Servidor." & vbNewLine & "Consulte con el Departamento de Informatica...", vbCritical, "Error")
                If MsgBox("Eres Administrador?", vbQuestion + vbYesNo + vbDefaultButton1) = vbYes Then
                    Dim PassAdministrador As String = InputBox("Ingrese su Password de Administrador")
                    If PassAdministrador <> "" Then
                        If sentFuncion.Validar_Tabla("NIVELCUENTA", "USUARIO", "PASSUSUARIO", PassAdministrador, 1) = 1 Then
                        Else
                            Exit Sub
                        End If
                    Else
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If
            Else
            End If
        ElseIf CDate(FechaserverSist) < CDate(FechaSistema) Then
            Dim d As Long = CDate(FechaSistema).Subtract(CDate(FechaserverSist)).Days
            If d > 0 Then
                MsgBox("Esto es una validacion del Servidor de la Casa Central.." & vbNewLine & "La Fecha de tu Maquina no es igual a la fecha del Servidor." & vbNewLine & "Consulte con el Departamento de Informatica...", vbCritical, "Error")
                If MsgBox("Eres Administrador?", vbQuestion + vbYesNo + vbDefaultButton1) = vbYes Then
                    Dim PassAdministrador As String = InputBox("Ingrese su Password de Administrador")
                    If PassAdministrador <> "" Then
                        If sentFuncion.Validar_Tabla("NIVELCUENTA", "USUARIO", "PASSUSUARIO", PassAdministrador, 1) = 1 Then
                        Else
                            Exit Sub
                        End If
                    Else
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If
            End If
        End If

        Dim SentDevCompra As New DevolucionCompra

        ModuloCodigo = "Compra"
        Dim entre3 As Long = sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas)
        If entre3 = 0 Then
            MsgBox("Acceso Denegado", vbCritical, "Control de Acceso")
            Exit Sub
        End If
        If sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", SentDevCompra.cmdAnterior, SentDevCompra.cmdPrimero, SentDevCompra.cmdSiguiente, SentDevCompra.cmdUltimo, SentDevCompra.cmdEliminar, SentDevCompra.cmdBuscar, SentDevCompra.cmdNuevo, SentDevCompra.cmdModificar, EmpCodigo) = False Then
            MsgBox("Usuario no tiene Permiso", vbInformation, "Error")
        End If
        SentDevCompra.ShowDialog()
        SentDevCompra.Dispose()

    End Sub
    Private Sub PedidosNorvodorMovilToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PedidosNorvodorMovilToolStripMenuItem.Click
        Dim PedVenta As New PresupuestoVenta2
        AbreForm(PedVenta)
    End Sub
    Private Sub CocinaToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CocinaToolStripMenuItem.Click
        Dim FechaSistema As String = Now.ToShortDateString
        Dim FechaserverSist As String = sentFuncion.Descripcion_Tabla("CONVERT(VARCHAR(10),GETDATE(),103)) AS DESCRIPCION ----", "---LOCO", "---LOCO", 0, 1)
        If CDate(FechaserverSist) > CDate(FechaSistema) Then
            Dim d As Long = CDate(FechaserverSist).Subtract(CDate(FechaSistema)).Days
            If d > 0 Then
                MsgBox("Esto es una validacion del Servidor de la Casa Central.." & vbNewLine & "La Fecha de tu Maquina no es igual a la fecha del Servidor." & vbNewLine & "Consulte con el Departamento de Informatica...", vbCritical, "Error")
                If MsgBox("Eres Administrador?", vbQuestion + vbYesNo + vbDefaultButton1) = vbYes Then
                    Dim PassAdministrador As String = InputBox("Ingrese su Password de Administrador")
                    If PassAdministrador <> "" Then
                        If sentFuncion.Validar_Tabla("NIVELCUENTA", "USUARIO", "PASSUSUARIO", PassAdministrador, 1) = 1 Then
                        Else
                            Exit Sub
                        End If
                    Else
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If
            Else
            End If
        ElseIf CDate(FechaserverSist) < CDate(FechaSistema) Then
            Dim d As Long = CDate(FechaSistema).Subtract(CDate(FechaserverSist)).Days
            If d > 0 Then
                MsgBox("Esto es una validacion del Servidor de la Casa Central.." & vbNewLine & "La Fecha de tu Maquina no es igual a la fecha del Servidor." & vbNewLine & "Consulte con el Departamento de Informatica...", vbCritical, "Error")
                If MsgBox("Eres Administrador?", vbQuestion + vbYesNo + vbDefaultButton1) = vbYes Then
                    Dim PassAdministrador As String = InputBox("Ingrese su Password de Administrador")
                    If PassAdministrador <> "" Then
                        If sentFuncion.Validar_Tabla("NIVELCUENTA", "USUARIO", "PASSUSUARIO", PassAdministrador, 1) = 1 Then
                        Else
                            Exit Sub
                        End If
                    Else
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If
            End If
        End If


        Dim PresupuestoLordalix As New PresupuestoLordalix
        PresupuestoLordalix.ShowDialog()
        PresupuestoLordalix.Dispose()

    End Sub


#End Region
#Region "MENÚ INFORMES"
    Private Sub ConsultaProductosToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ConsultaProductosToolStripMenuItem.Click
        Call Buscar_TablaF9("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "ISNULL(CODIGOORIGINAL,'')", "Código Original", "ISNULL(CONVERT(VARCHAR, FECHAINGRESO, 103),'')", "Ingreso", "", "", "", "", "", 1)
    End Sub
    Private Sub ConsultaPreciosToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ConsultaPreciosToolStripMenuItem.Click
        Call ConsultaPrecios("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "ISNULL(CODIGOORIGINAL,'')", "Código Original", "ISNULL(CONVERT(VARCHAR, FECHAINGRESO, 103),'')", "Ingreso", "", "", "", "", "", 1)
    End Sub
#End Region
#Region "Menú Procesos Administrativos"
    Private Sub ActualizarLimiteDeCreditoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ActualizarLimiteDeCreditoToolStripMenuItem.Click
        Dim ActLimes As New ProcesoActualizacionLimiteCredito
        ModuloCodigo = "Actualizar Límite de Crédito"
        Dim entre5 As Long = sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas)
        If entre5 = 0 Then
            MsgBox("Acceso Denegado", vbCritical, "Control de Acceso")
            Exit Sub
        End If
        AbreForm(ActLimes)
        If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", ActLimes.cmdProceso, EmpCodigo) = False Then
            MsgBox("Usuario no tiene Permiso", vbInformation, "Error")
        End If
    End Sub
#End Region

End Class
End Namespace
