' Loads the advance-payment lines of one operation into the in-memory table dtDetalle and shows
' them in dgdetalle, filling in supplier phone numbers and payment preference from lookups. A
' second grid, DgDetalle2, lists the movements returned for the same operation as duplicates,
' using dtDuplicado. The code in TextBox3 selects the operation for loading, duplicate checks and
' deactivation. To edit a line, buscar_PDA first sets linea from a PDA number. Enter in TextBox5
' then sets TxtFocus to "linea" and focuses it, and its GotFocus handler calls ModificarDetalle,
' which writes the edit boxes back into row linea-1. Other handlers move focus between fields and
' check month and year before saving.
Imports Microsoft.Office.Interop
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Data.OleDb

Namespace Stock
Partial Public Class PlanillaAdelantosExcel
    Inherits System.Windows.Forms.Form


#Region " Windows Form Designer generated code "


    ''' <summary>
    ''' Used as a trigger and not for input: TextBox5 puts "linea" in it and focuses it, and its
    ''' GotFocus handler commits the edited line.
    ''' </summary>
    Friend WithEvents TxtFocus As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Enabled or disabled by CargarDetalle according to the activo value of the loaded rows;
    ''' clicking it deactivates the operation in TextBox3.
    ''' </summary>
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
#End Region

#Region "AgregarDetalle"
    ''' <summary>
    ''' Shows dtDetalle with the last row current, or removes styles and data when it is empty, then
    ''' calls AgregarNuevoDetalle in both cases. The PlanillaServicioFennobex instance is local, so
    ''' only what its MakeDataSetServicioFennobex call does outside the instance remains.
    ''' </summary>
    Public Sub AgregarDetalle()
        Dim MakeTableDetalle As New PlanillaServicioFennobex
        Dim ActualizaFila As Integer
        MakeTableDetalle.MakeDataSetServicioFennobex()
        If dtDetalle.Rows.Count <> 0 Then
            dgdetalle.DataSource = dtDetalle
            ActualizaFila = dtDetalle.Rows.Count - 1
            ' The current cell moves to the last row in column 0; with 3 rows that is cell (2, 0).
            Dim aCell As New DataGridCell(ActualizaFila, 0)
            dgdetalle.CurrentCell = aCell
        Else
            dgdetalle.TableStyles.Clear()
            dgdetalle.DataSource = Nothing
        End If
        AgregarNuevoDetalle()
    End Sub
#End Region

#Region "Cargar Detalle"
    ''' <summary>
    ''' Rebuilds dtDetalle from the rows stored for the operation in TextBox3 and the date in
    ''' Fecha4. It derives the check-box columns from the state columns, looks up supplier data for
    ''' each agent, then styles and binds the grid.
    ''' </summary>
    Private Sub CargarDetalle()

        Dim Dtable, Dtable2 As New DataTable()
        Dim codproveedor, codtipopago, ndtipopago, destipopago, cadena As String
        Dim i, estadoactivo As Integer
        Dim adelantoLinea, importe, debito, credito, suma, bono, bonominicargan, bonogirosn, bonommn, bonogn, bonominicargam, bonogirosm As Decimal

        'Inicio las variables

        Me.Refresh()
        Dtable.Rows.Clear()
        ' Val turns non-numeric text into 0, so an empty or invalid operation code is passed as 0.
        Dtable = ImportarExtractoCuenta.DsRecorrerFilas(Val(TextBox3.Text), CStr(Fecha4.Text))

        Me.Refresh()
        ' Rows are cleared before MakeTableAdelantosDetalle runs, so each load starts from an
        ' empty detail and Lin numbering starts again at 1.
        dtDetalle.Rows.Clear()
        MakeTableAdelantosDetalle()

        Dim x As Integer
        For x = 0 To Dtable.Rows.Count - 1
            ' cargamos el detalle
            'Cargar el datatable de detalle
            Dim Fila As Integer
            Dim rowItem As DataRow
            Dim Contador As Integer
            Dim estado As String
            Dim estado2 As String
            Dim GrabarProv As Integer

            ' Lin is 1-based while the added row sits at index Fila-1; with 4 rows already
            ' present, Fila is 5 and the new row is at index 4.
            Fila = dtDetalle.Rows.Count + 1
            rowItem = dtDetalle.NewRow()
            rowItem("Lin") = Fila
            dtDetalle.Rows.Add(rowItem)

            dtDetalle.Rows(Fila - 1)("Codoperacion") = Dtable.Rows(x)("Codoperacion")

            ' CONCILIAR is True whenever ESTADO is nonzero.
            If Dtable.Rows(x)("ESTADO") = 0 Then
                dtDetalle.Rows(Fila - 1)("CONCILIAR") = False
            Else
                dtDetalle.Rows(Fila - 1)("CONCILIAR") = True
            End If

            ' When ESTADO is nonzero, minicarga and giros are forced False, whatever ESTADOMINI
            ' and ESTADOGIRO hold. When ESTADO is 0, each of them follows its own state column;
            ' for example, ESTADO 0 and ESTADOMINI 3 give minicarga True.
            If Dtable.Rows(x)("ESTADO") <> 0 Then
                dtDetalle.Rows(Fila - 1)("minicarga") = False
                dtDetalle.Rows(Fila - 1)("giros") = False

            End If

            If Dtable.Rows(x)("ESTADOMINI") = 0 And Dtable.Rows(x)("ESTADO") = 0 Then
                dtDetalle.Rows(Fila - 1)("minicarga") = False
            ElseIf Dtable.Rows(x)("ESTADOMINI") <> 0 And Dtable.Rows(x)("ESTADO") = 0 Then
                dtDetalle.Rows(Fila - 1)("minicarga") = True
            End If

            If Dtable.Rows(x)("ESTADOGIRO") = 0 And Dtable.Rows(x)("ESTADO") = 0 Then
                dtDetalle.Rows(Fila - 1)("giros") = False
            ElseIf Dtable.Rows(x)("ESTADOGIRO") <> 0 And Dtable.Rows(x)("ESTADO") = 0 Then
                dtDetalle.Rows(Fila - 1)("giros") = True
            End If


            dtDetalle.Rows(Fila - 1)("codsecuencia") = Dtable.Rows(x)("codsecuencia")

            dtDetalle.Rows(Fila - 1)("agecod") = Dtable.Rows(x)("agecod")
            dtDetalle.Rows(Fila - 1)("cedula") = Dtable.Rows(x)("cedula")
            dtDetalle.Rows(Fila - 1)("interb") = Dtable.Rows(x)("interb")
            dtDetalle.Rows(Fila - 1)("zona") = Dtable.Rows(x)("NROZONA")
            dtDetalle.Rows(Fila - 1)("deszona") = Dtable.Rows(x)("DESZONA")

            Dim pcelgiro, pcelmini As String
            pcelgiro = ""
            pcelmini = ""
            ' The agent code (agecod) is matched against NUMEROTOL in PROVEEDOR. ISNULL in the
            ' selected expression makes a null phone column come back as 0 rather than null.
            pcelgiro = funcion.Descripcion_Tabla("ISNULL(CELGIRO,0)", "PROVEEDOR", "NUMEROTOL", Dtable.Rows(x)("agecod"), EmpCodigo)
            pcelmini = funcion.Descripcion_Tabla("ISNULL(CELMINI,0)", "PROVEEDOR", "NUMEROTOL", Dtable.Rows(x)("agecod"), EmpCodigo)

            dtDetalle.Rows(Fila - 1)("celgiro") = pcelgiro
            dtDetalle.Rows(Fila - 1)("celmini") = pcelmini

            dtDetalle.Rows(Fila - 1)("agente") = Dtable.Rows(x)("agente")
            dtDetalle.Rows(Fila - 1)("fechaAdelanto") = Dtable.Rows(x)("fechaAdelanto")
            dtDetalle.Rows(Fila - 1)("adelanto") = Dtable.Rows(x)("adelanto")

            adelantoLinea = dtDetalle.Rows(Fila - 1)("adelanto")

            ' The amount goes through TxtMoneda1 and its TextoSQL, and the control's resulting
            ' text is what ends up in Adelanto. As a side effect, the box is left showing the last
            ' loaded row's amount.
            TxtMoneda1.Text = Dtable.Rows(x)("Adelanto")
            TxtMoneda1.TextoSQL(TxtMoneda1.Text) 'Asigamos el valor

            dtDetalle.Rows(Fila - 1)("Adelanto") = TxtMoneda1.Text

            dtDetalle.Rows(Fila - 1)("anho") = Dtable.Rows(x)("anho")
            dtDetalle.Rows(Fila - 1)("mes") = Dtable.Rows(x)("mes")
            dtDetalle.Rows(Fila - 1)("activo") = Dtable.Rows(x)("activo")

            ' This is overwritten on every pass, so only the last row's activo decides LinkLabel2
            ' below. With no rows it keeps its initial 0 and the link is disabled.
            estadoactivo = Dtable.Rows(x)("activo")

            Dim prove As String

            ' A result of "0" is treated as no supplier found. Otherwise the chain goes from
            ' supplier to CODTIPOPAGO to NUMTIPOPAGO, and preferencia becomes "number -
            ' description". It is left empty when either the supplier or the payment number comes
            ' back "0".
            prove = funcion.Descripcion_Tabla("CODPROVEEDOR", "PROVEEDOR", "NUMEROTOL", Dtable.Rows(x)("agecod"), EmpCodigo)

            If prove <> "0" Then
                codtipopago = funcion.Descripcion_Tabla("CODTIPOPAGO", "PROVEEDOR", "CODPROVEEDOR", prove, EmpCodigo)
                ndtipopago = funcion.Descripcion_Tabla("NUMTIPOPAGO", "TIPOPAGO", "CODTIPOPAGO", codtipopago, EmpCodigo)

                If ndtipopago <> "0" Then
                    destipopago = funcion.Descripcion_Tabla("DESTIPOPAGO", "TIPOPAGO", "CODTIPOPAGO", codtipopago, EmpCodigo)

                    ndtipopago = ndtipopago & " - " & destipopago
                    dtDetalle.Rows(Fila - 1)("preferencia") = ndtipopago
                Else
                    dtDetalle.Rows(Fila - 1)("preferencia") = ""
                End If
            Else
                dtDetalle.Rows(Fila - 1)("preferencia") = ""
            End If

            ' Marks the line as loaded and unedited; MakeDataSet switches it to "SI" when the user
            ' changes the line.
            dtDetalle.Rows(Fila - 1)("ModificoUsuario") = "NO"

        Next
        If estadoactivo = 1 Then
            LinkLabel2.Enabled = True
        Else
            LinkLabel2.Enabled = False
        End If
        ' The style is built before binding, so the grid picks it up as soon as DataSource is set.
        MakeStyleDetalle()

        If dtDetalle.Rows.Count > 0 Then
            dgdetalle.DataSource = dtDetalle
            Dim ActualizaFila2 As Integer
            ActualizaFila2 = dtDetalle.Rows.Count - 1
            Dim aCell2 As New DataGridCell(ActualizaFila2, 0)
            dgdetalle.CurrentCell = aCell2
        Else
            dgdetalle.TableStyles.Clear()
            dgdetalle.DataSource = Nothing
        End If

    End Sub
#End Region

#Region "Duplicados"
    ''' <summary>
    ''' Creates dtDuplicado, with Lin as Int64 and all other columns as strings. The table name must
    ''' stay "dtDuplicado" because MakeStyleDuplicado maps its style by that name. This has to run
    ''' before cmdverificar_Click, which only clears rows of the existing table.
    ''' </summary>
    Private Sub MakeTableDuplicados()

        dtDuplicado = New DataTable("dtDuplicado")

        Dim Lin As New DataColumn("Lin", GetType(System.Int64))
        Dim PCodOperacion As New DataColumn("Codoperacion", GetType(System.String))
        Dim PNumOperacion As New DataColumn("NumOperacion", GetType(System.String))
        Dim pfecha As New DataColumn("Fecha_mov", GetType(System.String))
        Dim pcomprobante As New DataColumn("comprobante", GetType(System.String))
        Dim ptmov As New DataColumn("tipo_mov", GetType(System.String))
        Dim pimportC As New DataColumn("importeC", GetType(System.String))
        Dim pimportD As New DataColumn("importeD", GetType(System.String))

        dtDuplicado.Columns.Add(Lin)
        dtDuplicado.Columns.Add(PCodOperacion)
        dtDuplicado.Columns.Add(PNumOperacion)
        dtDuplicado.Columns.Add(pfecha)
        dtDuplicado.Columns.Add(pcomprobante)
        dtDuplicado.Columns.Add(ptmov)
        dtDuplicado.Columns.Add(pimportC)
        dtDuplicado.Columns.Add(pimportD)

    End Sub
    ''' <summary>
    ''' Same show-or-clear pattern as AgregarDetalle, applied to the duplicates grid; it also ends
    ''' by calling AgregarNuevoDetalle.
    ''' </summary>
    Public Sub AgregarDetalleDuplicado()
        Dim MakeTableDetalle As New PlanillaServicioFennobex
        Dim ActualizaFila As Integer
        MakeTableDetalle.MakeDataSetServicioFennobex()
        If dtDuplicado.Rows.Count <> 0 Then
            DgDetalle2.DataSource = dtDuplicado
            ActualizaFila = dtDuplicado.Rows.Count - 1
            Dim aCell As New DataGridCell(ActualizaFila, 0)
            DgDetalle2.CurrentCell = aCell
        Else
            DgDetalle2.TableStyles.Clear()
            DgDetalle2.DataSource = Nothing
        End If
        AgregarNuevoDetalle()
    End Sub
    ''' <summary>
    ''' Builds a read-only, unsortable style for the duplicates grid. Codoperacion and NumOperacion
    ''' get no column style, so they stay in the table without being displayed.
    ''' </summary>
    Private Sub MakeStyleDuplicado()

        Dim TableStyle As New DataGridTableStyle
        TableStyle.MappingName = "dtDuplicado"

        TableStyle.AlternatingBackColor = Color.Wheat
        TableStyle.AllowSorting = False
        TableStyle.ReadOnly = True

        Dim aColumn2 As New DataGridTextBoxColumn
        aColumn2.MappingName = "LIN"
        aColumn2.HeaderText = "Linea"
        ' A width of 0 hides the line number while keeping it as the first column.
        aColumn2.Width = 0

        Dim aColumn6 As New DataGridTextBoxColumn
        aColumn6.MappingName = "Fecha_mov"
        aColumn6.HeaderText = "Fecha"
        aColumn6.Width = 80
        aColumn6.ReadOnly = True

        Dim aColumn3 As New DataGridTextBoxColumn
        aColumn3.MappingName = "comprobante"
        aColumn3.HeaderText = "Nro Comprobante"
        aColumn3.Width = 100
        aColumn3.ReadOnly = True

        Dim aColumn4 As New DataGridTextBoxColumn
        aColumn4.MappingName = "Tipo_mov"
        aColumn4.HeaderText = "Tipo Movimiento"
        aColumn4.Width = 125
        aColumn4.ReadOnly = True

        Dim aColumn7 As New DataGridTextBoxColumn
        aColumn7.MappingName = "importeC"
        aColumn7.HeaderText = "Importe Credito"
        aColumn7.Width = 100
        aColumn7.ReadOnly = True

        Dim aColumn8 As New DataGridTextBoxColumn
        aColumn8.MappingName = "importeD"
        aColumn8.HeaderText = "Importe Debitos"
        aColumn8.Width = 100
        aColumn8.ReadOnly = True

        TableStyle.GridColumnStyles.Add(aColumn2)
        TableStyle.GridColumnStyles.Add(aColumn6)
        TableStyle.GridColumnStyles.Add(aColumn3)
        TableStyle.GridColumnStyles.Add(aColumn4)
        TableStyle.GridColumnStyles.Add(aColumn7)
        TableStyle.GridColumnStyles.Add(aColumn8)


        TableStyle.SelectionBackColor = Color.LightCoral
        TableStyle.PreferredRowHeight = 25
        TableStyle.ReadOnly = True

        DgDetalle2.ReadOnly = True

        ' Existing styles are cleared before adding, because the styles collection refuses a
        ' second style with the same mapping name on repeated calls.
        DgDetalle2.TableStyles.Clear()
        DgDetalle2.TableStyles.Add(TableStyle)

    End Sub

#End Region

#Region "Buscadores"
    ''' <summary>
    ''' Opens the generic search over ADELANTOS. A Campo_clave_tablas of 0 means nothing was chosen
    ''' and the method stops. Otherwise the chosen operation goes into TextBox3, the bindings are
    ''' refreshed and CargarDatos is set.
    ''' </summary>
    Private Sub BuscarXNumero()
        Buscar_Tabla("ADELANTOS C ", "C.ANHO ", "C.CODOPERACION", "C.CODOPERACION", "Buscar Datos Importados", "", "", "", "C.MES", "MES", "", "", "", "", "", "", "")

        If Campo_clave_tablas = 0 Then Exit Sub

        TextBox3.Text = Campo_clave_tablas

        AsignarDataBindsBuscar()

        CargarDatos = True

    End Sub
#End Region

    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click

    End Sub

    ''' <summary>
    ''' Line deletion is delegated entirely to EliminarLinea.
    ''' </summary>
    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarLinea()
    End Sub

    ''' <summary>
    ''' "0" is the sentinel for no message, so callers can pass a lookup result straight in. Any
    ''' other text is shown as an auto-hiding popup that fades away.
    ''' </summary>
    Private Sub Mensajes(ByVal mensaje_desplegar As String)

        If mensaje_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If

    End Sub

    ''' <summary>
    ''' Fills dtDuplicado with the movements returned as duplicates for the operation in TextBox3.
    ''' The source column comprobantenro lands in comprobante.
    ''' </summary>
    Private Sub cmdverificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdverificar.Click

        Dim Dtable, Dtable2 As New DataTable()
        Dim i, ActualizaFila As Integer
        Dim suma, sumav As Decimal

        ' Only rows are cleared, so dtDuplicado must already exist from MakeTableDuplicados.
        dtDuplicado.Rows.Clear()

        Dtable = ImportarExtractoCuenta.DsRecorrerDetalleDuplicados(Val(TextBox3.Text))

        Dim x As Integer
        For x = 0 To Dtable.Rows.Count - 1
            ' cargamos el detalle
            'Cargar el datatable de detalle
            Dim Fila As Integer
            Dim rowItem As DataRow
            Dim Contador As Integer
            Dim estado As String
            Dim GrabarProv As Integer

            Fila = dtDuplicado.Rows.Count + 1
            rowItem = dtDuplicado.NewRow()
            rowItem("Lin") = Fila
            dtDuplicado.Rows.Add(rowItem)

            dtDuplicado.Rows(Fila - 1)("Codoperacion") = Dtable.Rows(x)("Codoperacion")
            dtDuplicado.Rows(Fila - 1)("comprobante") = Dtable.Rows(x)("comprobantenro")
            dtDuplicado.Rows(Fila - 1)("Fecha_mov") = Dtable.Rows(x)("Fecha_mov")
            dtDuplicado.Rows(Fila - 1)("tipo_mov") = Dtable.Rows(x)("tipo_mov")
            dtDuplicado.Rows(Fila - 1)("importeC") = Dtable.Rows(x)("importeC")
            dtDuplicado.Rows(Fila - 1)("importeD") = Dtable.Rows(x)("importeD")

        Next

        MakeStyleDuplicado()

        If dtDuplicado.Rows.Count <> 0 Then
            DgDetalle2.DataSource = dtDuplicado
            ActualizaFila = dtDuplicado.Rows.Count - 1
            Dim aCell As New DataGridCell(ActualizaFila, 0)
            DgDetalle2.CurrentCell = aCell
        Else
            DgDetalle2.TableStyles.Clear()
            DgDetalle2.DataSource = Nothing
        End If

        ' The grid is made visible even when no duplicates were found, in which case it shows no
        ' data.
        DgDetalle2.Visible = True

    End Sub

    ''' <summary>
    ''' Accepts an empty box or a month from 1 to 12. "13" fails the first test, and non-numeric
    ''' text such as "ab" gives Val 0, which fails the second.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated

        If Val(TextBox1.Text) > 12 Or (TextBox1.Text <> "" And Val(TextBox1.Text) < 1) Then
            Mensajes("Debe ser un mes válido !!!")
            TextBox1.Focus()
        End If

    End Sub

    ''' <summary>
    ''' A non-blank PDA number triggers the line search when the box loses focus.
    ''' </summary>
    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated

        If TextBox16.Text.Trim.Length > 0 Then

            buscar_PDA()
            Exit Sub

        End If

    End Sub

    ''' <summary>
    ''' Enter moves focus to the detail grid, and that focus change is what validates TextBox16 and
    ''' starts the search.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = System.Windows.Forms.Keys.Enter Then

            dgdetalle.Focus()


        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Compares each row's trimmed agecod with TextBox16's untrimmed text and stops at the first
    ''' match. On a match, linea keeps the 1-based position, so a match on the third row gives linea
    ''' 3 and current cell (2, 4). With no match, linea keeps its previous value.
    ''' </summary>
    Private Sub buscar_PDA()

        Dim row, PC, I As Integer
        Dim pdaa As String

        PC = 0
        If dtDetalle.Rows.Count > 0 Then
            row = dtDetalle.Rows.Count()

            For I = 1 To row

                pdaa = AllTrim(dtDetalle.Rows(I - 1)("agecod"))

                If pdaa = TextBox16.Text Then
                    PC = 1
                    Exit For
                End If

            Next
        End If

        If PC = 0 Then
            MsgBox("Numero de PDA Inexistente")

        Else
            linea = I
            Dim aCell2 As New DataGridCell(linea - 1, 4)
            dgdetalle.CurrentCell = aCell2
        End If


    End Sub

    ''' <summary>
    ''' Up and Down arrows move focus in a ring: TextBox2 above TxtMoneda1, and TextBox4 below it.
    ''' </summary>
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown

        Select Case e.KeyCode

            Case System.Windows.Forms.Keys.Up
                TextBox2.Focus()

            Case System.Windows.Forms.Keys.Down
                TextBox4.Focus()

        End Select

    End Sub

    ''' <summary>
    ''' Any character not found in StringCadena is suppressed, so Enter moves on to TextBox4 only if
    ''' StringCadena contains it.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else

            If KeyAscii = Keys.Return Then
                TextBox4.Focus()

            End If

        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub


    ''' <summary>
    ''' The text is replaced right after committing, so focusing the box again does not apply the
    ''' same edit twice.
    ''' </summary>
    Private Sub TxtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFocus.GotFocus

        If TxtFocus.Text = "linea" Then
            ModificarDetalle()
            TxtFocus.Text = "agregarNuevoDetalle()"
            TxtFocus.Focus()

        End If
    End Sub

    ''' <summary>
    ''' Writes the edit boxes into the selected line through MakeDataSet, restyles and rebinds the
    ''' grid, then clears the inputs with LimpiarDetalle.
    ''' </summary>
    Public Sub ModificarDetalle()
        MakeDataSet()
        MakeStyleDetalle()
        dgdetalle.DataSource = dtDetalle
        LimpiarDetalle()
    End Sub

    Private Sub MakeDataSet()
        '        ''''''''''''''''''''' AGREGADO PARA EL REDONDEO
        Dim numero As Decimal
        Dim RESULTADO As Decimal
        Dim REDONDEO As Decimal

        ' linea comes from buscar_PDA and is 1-based; a value below 1 means no line has been
        ' chosen yet, so nothing is written.
        If linea < 1 Then
            Mensajes("Seleccione una Linea!")
            Exit Sub
        End If
        ' With linea 3, row index 2 receives the amount, the ID number (cedula) and the bank
        ' account (interb).
        dtDetalle.Rows(linea - 1)("Adelanto") = TxtMoneda1.Text
        dtDetalle.Rows(linea - 1)("cedula") = TextBox4.Text
        dtDetalle.Rows(linea - 1)("interb") = TextBox5.Text

        dtDetalle.Rows(linea - 1)("ModificoUsuario") = "SI"

        ' An empty or "0" account clears CONCILIAR so the line cannot be authorized. The new
        ' values written above are kept.
        If dtDetalle.Rows(linea - 1)("INTERB") <> "" And dtDetalle.Rows(linea - 1)("INTERB") <> "0" Then
        Else

            Mensajes("NO PUEDE AUTORIZAR... NO TIENE CUENTA BANCARIA!!!")

            dtDetalle.Rows(linea - 1)("CONCILIAR") = False

        End If


        MakeStyleDetalle()

        ' After rebinding, the current cell goes to the last row, not to the line that was edited.
        If dtDetalle.Rows.Count > 0 Then
            dgdetalle.DataSource = dtDetalle
            Dim ActualizaFila2 As Integer
            ActualizaFila2 = dtDetalle.Rows.Count - 1
            Dim aCell2 As New DataGridCell(ActualizaFila2, 0)
            dgdetalle.CurrentCell = aCell2
        Else
            dgdetalle.TableStyles.Clear()
            dgdetalle.DataSource = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Setting e.Handled keeps the date control from also acting on the arrow key after focus
    ''' moves.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown

        Select Case e.KeyCode

            Case System.Windows.Forms.Keys.Up
                TxtMoneda1.Focus()
                e.Handled = True

            Case System.Windows.Forms.Keys.Down
                Fecha2.Focus()
                e.Handled = True

        End Select

    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown

        Select Case e.KeyCode

            Case System.Windows.Forms.Keys.Up
                Fecha1.Focus()
                e.Handled = True

            Case System.Windows.Forms.Keys.Down
                TextBox2.Focus()
                e.Handled = True

        End Select

    End Sub

    ''' <summary>
    ''' Enter jumps to Fecha2, and Fecha2's Enter jumps back here, so the two date fields alternate.
    ''' Code 42 is the asterisk key, which shows the field's own Mensaje text.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = Keys.Return Then
            Fecha2.Focus()
        End If

        If KeyAscii = 42 Then
            Mensaje((Fecha1.Mensaje), Nothing)
        End If
    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = Keys.Return Then
            Fecha1.Focus()
        End If

        If KeyAscii = 42 Then
            Mensaje((Fecha2.Mensaje), Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Runs only in Grabar mode. Under NumberStyles.None the month must be plain digits, so "03"
    ''' passes while "-1", " 3" or "3.0" fail; its range is checked by TextBox1_Validated. Saving is
    ''' then blocked if ADELANTOS already holds that month and year for the company. It is also
    ''' blocked if any ADELANTOSDETALLE row in any company still has ACTIVO = 1.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If cmdGrabar.Enabled = True Then
            If cmdGrabar.Text = "&Grabar" Then

                If TextBox2.Text.Length > 0 And TextBox1.Text.Length > 0 Then

                    ''''''''''''''  si existe el mes para el año elegido en la orden de adelanto
                    Dim Valor As Long
                    Dim mesTexto As String = TextBox1.Text.Trim
                    Dim mesNumero As Integer

                    If Not Integer.TryParse(mesTexto, System.Globalization.NumberStyles.None, System.Globalization.CultureInfo.InvariantCulture, mesNumero) Then
                        Mensaje("Debe ser un mes válido !!!", Nothing)
                        TextBox1.Focus()
                        Exit Sub
                    End If

                    ' The year condition is appended to the company filter argument, with the year
                    ' converted through Val.
                    Valor = funcion.Validar_Tabla("CODOPERACION", "ADELANTOS", "MES", mesTexto, EmpCodigo & " AND ANHO = " & Val(TextBox2.Text.Trim) & " ")

                    If Valor > 0 Then
                        Mensaje("Mes y Año de planilla ya Existe", Nothing)
                        TextBox1.Focus()
                        Exit Sub
                    End If

                    ''''''''''''''  si existe adelanto sin procesar en la Base 

                    Valor = funcion.Validar_Tabla_Sin_Empresa("CODOPERACION", "ADELANTOSDETALLE", "ACTIVO", 1)

                    If Valor > 0 Then
                        Mensaje("Aun no se han cerrado planilla anterior... Verifique por favor!!!", Nothing)
                        TextBox1.Focus()
                        Exit Sub
                    End If

                Else
                    Mensaje("Debe ingresar Mes y Año de planilla", Nothing)
                    TextBox1.Focus()
                    Exit Sub
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Requires an operation code, then passes the code, company, user, month, year and the current
    ''' dtDetalle to Desactivar. Its True or False result picks the popup text.
    ''' </summary>
    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked

        If TextBox3.Text.Length > 0 Then
            If ImportarExtractoCuenta.Desactivar(TextBox3.Text, EmpCodigo, UsuCodigo, TextBox1.Text, TextBox2.Text, dtDetalle) = True Then
                Mensajes("Registro Desactivado")
            Else
                Mensajes("Registro No se Desactivó")
            End If
        Else
            Mensaje("Debe indicar el codigo de operación a desactivar", Nothing)
            TextBox3.Focus()
            Exit Sub
        End If

    End Sub

    Private Sub TxtMoneda1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda1.Validated

        If cmdGrabar.Enabled = True Then


        End If

    End Sub

    ''' <summary>
    ''' Enter starts the commit sequence through TxtFocus rather than calling ModificarDetalle
    ''' directly.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)


        If KeyAscii = Keys.Return Then
            TxtFocus.Text = "linea"
            TxtFocus.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown

        Select Case e.KeyCode

            Case System.Windows.Forms.Keys.Up

                TxtMoneda1.Focus()

            Case System.Windows.Forms.Keys.Down

                TextBox5.Focus()

        End Select

    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = Keys.Return Then

            TextBox5.Focus()

        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown

        Select Case e.KeyCode

            Case System.Windows.Forms.Keys.Up

                TextBox4.Focus()

            Case System.Windows.Forms.Keys.Down

                TxtMoneda1.Focus()

        End Select

    End Sub

    ''' <summary>
    ''' Resolves the grid that opened the menu and reads its Tag as DetalleSistema. CType throws if
    ''' the source is not a DataGrid or the Tag holds another type.
    ''' </summary>
    Private Sub ContextMenu_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenu1.Popup


        Dim notification As System.Windows.Forms.ContextMenu = CType(sender, System.Windows.Forms.ContextMenu)
        Dim aDataGrid As DataGrid = CType(notification.SourceControl, DataGrid)
        Dim setting As DetalleSistema = CType(aDataGrid.Tag, DetalleSistema)

    End Sub

    Private Sub MenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem1.Click


        Dim notification As System.Windows.Forms.MenuItem = CType(sender, System.Windows.Forms.MenuItem)
        Dim aDataGrid As DataGrid = CType(notification.GetContextMenu.SourceControl, DataGrid)
        Dim setting As DetalleSistema = CType(aDataGrid.Tag, DetalleSistema)


    End Sub

End Class

End Namespace
