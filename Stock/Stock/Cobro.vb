' A Windows Forms payment screen that builds a list of payment methods, each with a payment type,
' a currency, two exchange rates and an amount, in the in-memory table dtFormaCobro, and shows
' that list in dgFormaCobro. Entry is driven by the keyboard: Enter moves focus to the next field,
' '*' opens an MdBuscador lookup that puts the key in the field's Tag, the number in its Text and
' the description in a label, and the payment type code in TextBox5 decides whether the cheque,
' card or credit note tab is opened next. Callers fill shared form fields (lineaCobro,
' CodTipoPago, TipoPago, codmoneda, Moneda, the cotizacion and importeFormaCobro controls, the
' modificar flags) before MakeDataSetFormaPago copies them into a row. The running total
' importeIngresado is written to TxtMoneda33, converted through cotizacion1 and TxtMoneda1. The
' background is a diagonal gradient between two colors read from an XML settings file.
Imports LaMarvin.Windows.Forms
Imports System.Data.SqlClient
Imports WinPopup
Imports System.Drawing.Drawing2D
Imports System.Data
Imports System.Drawing
Imports System.Xml
Imports System.IO.Path
Imports System.IO
Imports Crystal = CrystalDecisions.Shared

Namespace Stock
Partial Public Class Cobro
    Inherits System.Windows.Forms.Form

#Region "Declaracion de Variables Globales"

#End Region

#Region "Procedimiento de Colores"

    ''' <summary>
    ''' Repaints first and then stores the color names in Color1 and Color2; OnPaintBackground reads
    ''' the pickers directly, so the repaint already shows the new colors. For a color with no known
    ''' name, Name gives its ARGB value in hex.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

#End Region

#Region "Procedimiento de Salida"

    ''' <summary>
    ''' Has no Handles clause, so it runs only for controls it is attached to with AddHandler.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        'Verificamos que tecla se presiono, si es la tecla ESC sale del formulario
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))

        If keyAscii = 27 Then
            Me.Close()
        End If
    End Sub

#End Region

#Region "Cobro - Funciones Generales "

    ''' <summary>
    ''' Replaces the default background fill with a forward-diagonal gradient from TopLeftColor to
    ''' BottomRightColor. The empty Catch swallows any failure to build the brush, for example when
    ''' the client rectangle is empty while minimized, leaving that paint unfilled; Finally disposes
    ''' the brush either way.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim oBrush As Brush = Nothing
        Try
            oBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, _
                System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(oBrush, Me.ClientRectangle)
        Catch
        Finally
            If Not oBrush Is Nothing Then oBrush.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' The gradient depends on the client size, so every resize forces a full repaint; an exception
    ''' from MakeDataStyle is ignored so the repaint still happens.
    ''' </summary>
    Private Sub _Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize

        Try
            MakeDataStyle()
        Catch ex As Exception
        End Try
        Me.Refresh()
    End Sub

    Private Sub Configuraciones()
        Dim assemblypath As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim strFullEXE As String = assemblypath.Location
        Dim mynewpath As String = strFullEXE
        ' Strips the file name, leaving only the folder of the running assembly.
        mynewpath = GetDirectoryName(strFullEXE)
        ' ElriVo.xml is read from the folder of the running assembly. Load throws if the file is
        ' missing.
        Dim oFI As New FileInfo(mynewpath & "\ElriVo.xml")
        Dim oXMLD As New XmlDocument
        Dim oXMLD_O As XmlNode

        oXMLD.Load(oFI.FullName)

        ' Item returns Nothing when the configuration or Usuario element is absent, and the loop
        ' then throws. Only add elements count; if a key appears twice, the later entry wins.
        For Each oXMLD_O In oXMLD.Item("configuration").Item("Usuario")
            ' Si el elemento tiene nombre add
            If oXMLD_O.Name = "add" Then
                '   Si el attributo key del elemento es igual a MadreColor1 o MadreColor2
                If oXMLD_O.Attributes.GetNamedItem("key").Value = "MadreColor1" Then
                    TopLeftColor.Color = Color.FromName(oXMLD_O.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If oXMLD_O.Attributes.GetNamedItem("key").Value = "MadreColor2" Then
                    BottomRightColor.Color = Color.FromName(oXMLD_O.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Clears the entry fields and all four detail tables, selects the first tab and then presets
    ''' the payment type.
    ''' </summary>
    Private Sub Cobro_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cmdEliminaFormaCobro.Enabled = False
        Call agregarNuevaFormaPago()
        Call Texto()
        Call limpiarFormaDeCobro()
        Call LimpiarCheque()
        Call LimpiarTarjeta()
        Call LimpiarNotaCredito()
        TabControl1.SelectedIndex = 0
        dtFormaCobro.Rows.Clear()
        dtCheque.Rows.Clear()
        dtTarjeta.Rows.Clear()
        dtNotaCredito.Rows.Clear()

        ' Both lookups use NUMFORCOBRO = "EFE" for company EmpCodigo, so the form opens with that
        ' payment type and its description already filled in.
        TextBox5.Text = sentFuncion.Descripcion_Tabla("NUMFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", "EFE", EmpCodigo)
        Label60.Text = sentFuncion.Descripcion_Tabla("DESFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", "EFE", EmpCodigo)
        TextBox5.Focus()

        If dtFormaCobro.Rows.Count > 0 Then

            VisualizarFormasCobros()
            VisualizarCheques()
            VisualizarTarjetas()
            VisualizarNotasCredito()
            MostrarDataGridCaja()
            CalcularVuelto()

        End If


    End Sub

    ''' <summary>
    ''' Rebuilds dtFormaCobro and importeIngresado from the rows of dt. For each row it loads the
    ''' shared fields, adds the converted amount to the total, and then lets MakeDataSetFormaPago
    ''' copy those fields into a table row.
    ''' </summary>
    Private Sub CargarFormaPago()

        dtFormaCobro.Rows.Clear()
        Call limpiarFormaDeCobro()

        Try
            Dim dt As DataTable
            Dim i As Integer

            importeIngresado = 0


            For i = 0 To dt.Rows.Count - 1
                lineaCobro = dt.Rows(i)("CODPAGO")
                CodTipoPago = dt.Rows(i)("CODTIPOPAGO")
                TipoPago = dt.Rows(i)("NUMTIPOPAGO")
                codmoneda = CLng(dt.Rows(i)("CODMONEDA"))
                Moneda = CStr(dt.Rows(i)("MONEDA"))
                ' Runs after the currency fields are set and before the amounts are written into
                ' the TextoSQL controls.
                Call DecimalMonedaCobro()

                cotizacion1.TextoSQL(CDec(dt.Rows(i)("COTIZACION1")))
                cotizacion2.TextoSQL(CDec(dt.Rows(i)("COTIZACION2")))
                importeFormaCobro.TextoSQL(CDec(dt.Rows(i)("IMPORTE")))

                importeCobro = importeFormaCobro.Text

                ' Amounts already in the TextBox6 currency are added as they are. Otherwise the
                ' amount times cotizacion1, divided by TxtMoneda1, is rounded: 10 at a rate of 40
                ' with TxtMoneda1 = 1 gives 400. When the TextBox6 currency has DECIMALES = 0 the
                ' result is rounded to whole units, and Math.Round rounds midpoints to even, so
                ' 400.5 becomes 400.
                If Moneda = TextBox6.Text Then
                    importeIngresado = importeIngresado + importeCobro
                Else
                    aux = cotizacion1.Text()
                    importeAuxiliar = importeCobro * aux

                    If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, EmpCodigo) = 0 Then
                        canDecimalesRedondeoFormaPago = 0
                    Else
                        canDecimalesRedondeoFormaPago = CANDECIMALESIMPORTE
                    End If

                    importeIngresado = importeIngresado + Math.Round(importeAuxiliar / TxtMoneda1.Text, canDecimalesRedondeoFormaPago)
                End If


                ' MakeDataSetFormaPago reads the shared fields set just above; while
                ' modificarFormaCobro is False it appends a new row.
                Call MakeDataSetFormaPago()
                Call limpiarFormaDeCobro()
            Next

            TxtMoneda33.TextoSQL(CStr(importeIngresado))

        Catch ex As Exception
            MsgBox(ex.ToString())
        Finally
            ' The grid style is reapplied even when loading failed partway.
            Call MakeDataStyleFormaPago()
        End Try

    End Sub

    ''' <summary>
    ''' The table name must match the MappingName in MakeDataStyleFormaPago, or the DataGrid ignores
    ''' that style. COTIZACION and IMPORTE hold text, so any sum of them relies on VB's
    ''' string-to-number conversion under the current culture.
    ''' </summary>
    Private Sub MakeTableFormaPago()

        dtFormaCobro = New DataTable("dtFormaCobro")

        Dim pk(1) As DataColumn

        ' LIN 
        Dim LIN As New DataColumn("LIN", GetType(Long))
        ' CODTIPOPAGO
        Dim CODTIPOPAGO As New DataColumn("CODTIPOPAGO", GetType(Long))
        ' NUMTIPOPAGO
        Dim NUMTIPOPAGO As New DataColumn("NUMTIPOPAGO", GetType(String))
        ' CODMONEDA
        Dim CODMONEDA As New DataColumn("CODMONEDA", GetType(Long))
        ' NUMMONEDA
        Dim NUMMONEDA As New DataColumn("NUMMONEDA", GetType(String))
        ' COTIZACION1
        Dim COTIZACION1 As New DataColumn("COTIZACION1", GetType(String))
        ' COTIZACION2
        Dim COTIZACION2 As New DataColumn("COTIZACION2", GetType(String))
        ' IMPORTE
        Dim IMPORTE As New DataColumn("IMPORTE", GetType(String))

        dtFormaCobro.Columns.Add(LIN)
        ' LIN is the primary key, so adding a row with a LIN already in the table throws;
        ' SiguienteLin supplies new values.
        pk(0) = LIN
        dtFormaCobro.PrimaryKey = pk
        dtFormaCobro.Columns.Add(CODTIPOPAGO)
        dtFormaCobro.Columns.Add(NUMTIPOPAGO)
        dtFormaCobro.Columns.Add(CODMONEDA)
        dtFormaCobro.Columns.Add(NUMMONEDA)
        dtFormaCobro.Columns.Add(COTIZACION1)
        dtFormaCobro.Columns.Add(COTIZACION2)
        dtFormaCobro.Columns.Add(IMPORTE)

    End Sub

    ''' <summary>
    ''' Only the columns added to this style are shown in the grid. Codes and rates stay in the
    ''' table without being visible.
    ''' </summary>
    Private Sub MakeDataStyleFormaPago()

        Dim CS As New DataGridTableStyle

        CS.MappingName = "dtFormaCobro"

        CS.AlternatingBackColor = Color.LightGray
        CS.AllowSorting = False

        ' LIN 
        Dim LIN As New DataGridTextBoxColumn
        LIN.MappingName = "LIN"
        LIN.HeaderText = "N°"
        ' Zero width hides LIN while keeping it mapped.
        LIN.Width = 0
        CS.GridColumnStyles.Add(LIN)

        ' NUMTIPOPAGO
        Dim NUMTIPOPAGO As New DataGridTextBoxColumn
        NUMTIPOPAGO.MappingName = "NUMTIPOPAGO"
        NUMTIPOPAGO.HeaderText = "Forma de Pago"
        NUMTIPOPAGO.Width = 200
        CS.GridColumnStyles.Add(NUMTIPOPAGO)
        ' NUMMONEDA
        Dim NUMMONEDA As New DataGridTextBoxColumn
        NUMMONEDA.MappingName = "NUMMONEDA"
        NUMMONEDA.HeaderText = "Moneda"
        NUMMONEDA.Width = 200
        CS.GridColumnStyles.Add(NUMMONEDA)
        ' IMPORTE
        Dim IMPORTE As New DataGridTextBoxColumn
        IMPORTE.MappingName = "IMPORTE"
        IMPORTE.HeaderText = "Importe "
        IMPORTE.Width = 200
        IMPORTE.Alignment = HorizontalAlignment.Right
        CS.GridColumnStyles.Add(IMPORTE)

        CS.SelectionBackColor = Color.PaleGreen
        dgFormaCobro.ReadOnly = True
        ' A TableStyles collection may not hold two styles with the same MappingName, so the old
        ' one is cleared before the new one is added.
        dgFormaCobro.TableStyles.Clear()
        dgFormaCobro.TableStyles.Add(CS)

    End Sub

    ''' <summary>
    ''' Edit mode overwrites the row at position lineaCobro, a row index and not a LIN value, and
    ''' then ends edit mode for all four detail types; otherwise a new row is appended with the next
    ''' LIN.
    ''' </summary>
    Private Sub MakeDataSetFormaPago()

        If modificarFormaCobro = True Then

            dtFormaCobro.Rows(lineaCobro)("CODTIPOPAGO") = CodTipoPago
            dtFormaCobro.Rows(lineaCobro)("NUMTIPOPAGO") = TipoPago
            dtFormaCobro.Rows(lineaCobro)("CODMONEDA") = codmoneda
            dtFormaCobro.Rows(lineaCobro)("NUMMONEDA") = Moneda
            dtFormaCobro.Rows(lineaCobro)("COTIZACION1") = cotizacion1.Text
            dtFormaCobro.Rows(lineaCobro)("COTIZACION2") = cotizacion2.Text
            dtFormaCobro.Rows(lineaCobro)("IMPORTE") = importeFormaCobro.Text

            modificarFormaCobro = False
            modificarCheque = False
            modificarTarjeta = False
            modificarNotaCredito = False
        Else
            Dim linea As Integer
            Dim Row As DataRow
            ' The new row is appended last, so its index is linea - 1. With 2
            ' rows, linea = 3 and the index is 2. LIN is one above the highest LIN in the table.
            linea = dtFormaCobro.Rows.Count + 1
            Row = dtFormaCobro.NewRow
            Row("Lin") = SiguienteLin()
            dtFormaCobro.Rows.Add(Row)
            dtFormaCobro.Rows(linea - 1)("CODTIPOPAGO") = CodTipoPago
            dtFormaCobro.Rows(linea - 1)("NUMTIPOPAGO") = TipoPago
            dtFormaCobro.Rows(linea - 1)("CODMONEDA") = codmoneda
            dtFormaCobro.Rows(linea - 1)("NUMMONEDA") = Moneda
            dtFormaCobro.Rows(linea - 1)("COTIZACION1") = cotizacion1.Text
            dtFormaCobro.Rows(linea - 1)("COTIZACION2") = cotizacion2.Text
            dtFormaCobro.Rows(linea - 1)("IMPORTE") = importeFormaCobro.Text

        End If

    End Sub

    ''' <summary>
    ''' Takes the highest LIN and adds one, so LINs 1 and 3 give 4; on an empty table MAX returns
    ''' DBNull and numbering starts at 1.
    ''' </summary>
    Private Function SiguienteLin() As Long
        Dim maximo As Object = dtFormaCobro.Compute("MAX(LIN)", "")
        If IsDBNull(maximo) Then Return 1
        Return CLng(maximo) + 1
    End Function

    ''' <summary>
    ''' Only moves focus to TextBox5; it loads no row data.
    ''' </summary>
    Private Sub CargarLineaFormaCobro()
        TextBox5.Focus()
    End Sub

    ''' <summary>
    ''' lineaCobro is the row position to delete; a negative value means no row is selected, and
    ''' then only the grid refresh and focus steps at the end run.
    ''' </summary>
    Private Sub EliminarDetalleFormaPago()

        If lineaCobro >= 0 Then

            If MsgBox("¿Está seguro de eliminar esta Forma de Cobro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Venta") = vbYes Then
                ' Cheque, card and credit note lines also own detail rows, so those are removed
                ' before the payment line itself.
                Select Case dtFormaCobro.Rows(lineaCobro)("NUMTIPOPAGO")
                    Case "CHE"
                        Call EliminaCheque()
                    Case "TAR"
                        Call EliminaTarjeta()
                    Case "NC"
                        Call EliminaNotaCredito()
                End Select

                ' A row added since the last AcceptChanges is removed outright by Delete, so the
                ' loop below walks only the rows that remain.
                dtFormaCobro.Rows(lineaCobro).Delete()

                Dim linea As Integer
                ' Recomputes the total from the remaining lines. Every line is converted as
                ' IMPORTE times Cotizacion1 divided by TxtMoneda1 and rounded to
                ' canDecimalesRedondeo, whatever its currency: 10 times 40 divided by 1 adds 400.
                importeIngresado = 0

                For linea = 0 To dtFormaCobro.Rows.Count - 1
                    cotizacion1.Text = dtFormaCobro.Rows(linea)("Cotizacion1")
                    importeFormaCobro.Text = dtFormaCobro.Rows(linea)("IMPORTE")

                    importeIngresado = importeIngresado + Math.Round(((importeFormaCobro.Text * cotizacion1.Text) / TxtMoneda1.Text), canDecimalesRedondeo)
                Next

                TxtMoneda33.Text = importeIngresado
                ' Passes the raw total back through TextoSQL so it is shown in the control's own
                ' number format; CalcularVuelto then works from the new total.
                TxtMoneda33.TextoSQL(TxtMoneda33.Text)
                Call CalcularVuelto()
            Else

            End If

            ' These resets run after a Yes or a No, so cancelling a delete also ends any edit in
            ' progress.
            modificarFormaCobro = False
            modificarCheque = False
            modificarTarjeta = False
            modificarNotaCredito = False

            Call limpiarFormaDeCobro()
            Call LimpiarCheque()
            Call LimpiarTarjeta()
            Call LimpiarNotaCredito()
        End If
        Call MostrarDataGridFormaPago()
        TextBox5.Focus()
        ' The delete button stays disabled until another line is selected.
        cmdEliminaFormaCobro.Enabled = False
    End Sub

    ''' <summary>
    ''' Clears the entry fields and returns focus to the payment type so the next line can be typed;
    ''' Cobro_Load also calls it.
    ''' </summary>
    Public Sub agregarNuevaFormaPago()

        Call limpiarFormaDeCobro()
        TextBox5.Focus()

    End Sub

    ''' <summary>
    ''' Sums IMPORTE as stored, with no currency conversion: "10.50" and "5" give 15.50. The loop
    ''' runs from 1 and reads row i - 1.
    ''' </summary>
    Private Sub MakeTotalesFormaPago()
        Dim i, fila As Integer
        Dim suma As Decimal
        Dim aux As Decimal
        suma = 0

        fila = dtFormaCobro.Rows.Count

        For i = 1 To fila
            suma = suma + dtFormaCobro.Rows(i - 1)("IMPORTE")
        Next

        TxtMoneda33.TextoSQL(CStr(suma))

    End Sub

    ''' <summary>
    ''' Resets the payment type and amount fields, empties the table and detaches both the style and
    ''' the DataSource; the grid shows nothing again until a style is reapplied and a source is
    ''' bound.
    ''' </summary>
    Private Sub limpiarDetalleFormaPago()

        TextBox5.Tag = 0
        TextBox5.Text = ""
        Label60.Text = ""
        TxtMoneda32.Text = ""
        dtFormaCobro.Rows.Clear()
        dgFormaCobro.TableStyles.Clear()
        dgFormaCobro.DataSource = Nothing

    End Sub

#End Region

#Region "Cobro - EvenTos "

    ''' <summary>
    ''' Enter on an empty payment type jumps to btAceptarFp; with a code it moves on to the currency
    ''' field.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress

        Dim keyAscii As Short = CShort(Asc(e.KeyChar))

        If keyAscii = 13 Then
            If TextBox5.Text.Trim = "" Then
                btAceptarFp.Focus()
            Else
                TextBox24.Focus()
            End If
        End If

        ' The '*' lookup searches only payment types with CAJA = 1. Handled is set so the '*' is
        ' not typed into the box.
        If keyAscii = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("TIPOFORMACOBRO", "DESFORCOBRO", "CODFORCOBRO", "NUMFORCOBRO", "Buscar Forma de Cobro", "CAJA = 1 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox5.Tag = MdBuscador.Campo_clave_tablas.Trim
                TextBox5.Text = MdBuscador.Campo_numero_tablas.Trim
                Label60.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves on to the amount. '*' opens the currency lookup and then sets keyAscii to 0, so
    ''' the block below swallows the key.
    ''' </summary>
    Private Sub TextBox24_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox24.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))

        If keyAscii = 13 Then
            TxtMoneda32.Focus()
        End If

        If keyAscii = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox24.Tag = MdBuscador.Campo_clave_tablas.Trim
                TextBox24.Text = MdBuscador.Campo_numero_tablas.Trim
                Label55.Text = MdBuscador.Campo_descripcion_tablas
            End If
            keyAscii = 0
        End If

        If keyAscii = 0 Then
            e.Handled = True
        End If
        ' Runs on every key press, so the amount field is overwritten with the text of Label75
        ' each time.
        TxtMoneda32.Text = Label75.Text
    End Sub

    ''' <summary>
    ''' Enter routes by the payment type code. CHE always opens the cheque tab and prefills
    ''' TextBox26 from Label62.Tag. TAR and NC open their tab only while its first field is empty,
    ''' so a line that is already filled stays put. Any other code clears all three detail sections
    ''' and moves to the accept button.
    ''' </summary>
    Private Sub TxtMoneda32_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda32.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            Select Case TextBox5.Text.Trim
                Case "CHE"
                    TabControl1.SelectedTab = TabPage3
                    TextBox30.Focus()
                    TextBox26.Text = CStr(Label62.Tag)
                Case "TAR"
                    If TextBox32.Text.Trim = "" Then
                        TabControl1.SelectedTab = TabPage4
                        TextBox32.Focus()
                    End If
                Case "NC"
                    If TextBox33.Text.Trim = "" Then
                        TabControl1.SelectedTab = TabPage5
                        TextBox33.Focus()
                    End If
                Case Else
                    Call LimpiarCheque()
                    Call LimpiarTarjeta()
                    Call LimpiarNotaCredito()
                    cmdAceptaFormaCobro.Focus()
            End Select

        End If

        If keyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Any character not found in StringCadena is swallowed. Enter and '*' act only when they
    ''' appear in StringCadena.
    ''' </summary>
    Private Sub TextBox30_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox30.KeyPress

        Dim keyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(keyAscii)) = 0 Then
            keyAscii = 0
        Else
            If keyAscii = 13 Then
                TextBox27.Focus()
            End If

            If keyAscii = 42 Then
                MdBuscador.Buscar_Tabla_Ultimo("BANCO", "DESBANCO", "CODBANCO", "NUMBANCO", "Buscar Banco", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> "0" Then
                    ' Val turns the lookup key into a number before it is stored in Tag.
                    TextBox30.Tag = Val(MdBuscador.Campo_clave_tablas)
                    TextBox30.Text = MdBuscador.Campo_numero_tablas
                    Label67.Text = MdBuscador.Campo_descripcion_tablas
                End If
                e.Handled = True
            End If

        End If

        If keyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' The arrow keys across the cheque handlers form a chain: TextBox26, TextBox28, TextBox30,
    ''' TextBox27, then TextBox1 going down, and the reverse going up, with Up from TextBox26 going
    ''' to TextBox1.
    ''' </summary>
    Private Sub TextBox27_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox27.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox30.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select

    End Sub

    Private Sub TextBox27_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox27.KeyPress

        Dim keyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(keyAscii)) = 0 Then
            keyAscii = 0
        Else
            If keyAscii = 13 Then
                TextBox1.Focus()
            End If
        End If

        If keyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox28_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox28.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox26.Focus()
            Case Keys.Down
                TextBox30.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' Accepts only digits, '*', Backspace, Enter and Space.
    ''' </summary>
    Private Sub TextBox28_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox28.KeyPress

        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        Dim CodOk As String = "0123456789*" & Chr(Keys.Back) & Chr(Keys.Enter) & Chr(Keys.Space)

        If InStr(CodOk, Chr(keyAscii)) = 0 Then
            keyAscii = 0
        Else
            ' The slash is appended at the end of the text just before the digit lands: "12" plus
            ' 0 becomes "12/0", and "12/03" plus 2 becomes "12/03/2".
            If keyAscii >= 48 And keyAscii <= 57 And (TextBox28.Text.Length = 2 Or TextBox28.Text.Length = 5) Then
                TextBox28.AppendText("/")
            End If
            If keyAscii = 13 Then
                TabControl1.SelectedTab = TabPage2
                cmdAceptaFormaCobro.Focus()
            End If
            If keyAscii = 42 Then
                ' '*' fills in the date 30 days from today, in the current culture's short date
                ' format.
                TextBox28.Text = Now.AddDays(30).ToShortDateString
                e.Handled = True
            End If
        End If

        If keyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox26_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox26.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TextBox28.Focus()
        End Select

    End Sub

    Private Sub TextBox26_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox26.KeyPress

        Dim keyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(keyAscii)) = 0 Then
            keyAscii = 0
        Else
            If keyAscii = 13 Then
                TextBox28.Focus()
            End If
        End If

        If keyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Filters keys like the bank field; '*' opens the card type lookup.
    ''' </summary>
    Private Sub TextBox32_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox32.KeyPress

        Dim keyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(keyAscii)) = 0 Then
            keyAscii = 0
        Else
            If keyAscii = 13 Then
                TextBox31.Focus()
            End If

            If keyAscii = 42 Then
                MdBuscador.Buscar_Tabla_Ultimo("TIPOTARJETA", "DESTARJETA", "CODTARJETA", "NUMTIPOTARJE", "Buscar Tipo de Tarjetas", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> "0" Then
                    TextBox32.Tag = Val(MdBuscador.Campo_clave_tablas)
                    TextBox32.Text = MdBuscador.Campo_numero_tablas
                    Label68.Text = MdBuscador.Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If

        If keyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Enter ends card entry and returns to the payments tab with the accept button focused.
    ''' </summary>
    Private Sub TextBox31_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox31.KeyPress

        Dim keyAscii As Short = CShort(Asc(e.KeyChar))

        If keyAscii = 13 Then
            TabControl1.SelectedTab = TabPage2
            cmdAceptaFormaCobro.Focus()
        End If

        If keyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Enter ends credit note entry in the same way.
    ''' </summary>
    Private Sub TextBox33_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox33.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))

        If keyAscii = 13 Then
            TabControl1.SelectedTab = TabPage2
            cmdAceptaFormaCobro.Focus()
        End If

        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Down wraps from the amount back to the payment type, closing the loop of entry fields.
    ''' </summary>
    Private Sub TxtMoneda32_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda32.KeyDown
        If (e.KeyCode = Keys.Up) Then
            TextBox24.Focus()
        ElseIf (e.KeyCode = Keys.Down) Then
            TextBox5.Focus()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Checks the typed code against payment types with CAJA = 1 for company EmpCodigo and passes
    ''' the result to Mensaje. CLng of a Tag that is Nothing gives 0, but it throws when the Tag
    ''' holds text that is not a number.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAceptaFormaCobro, TextBox5, Label60, "CODFORCOBRO", "TIPOFORMACOBRO", "DESFORCOBRO", "CAJA = 1 AND NUMFORCOBRO", EmpCodigo))

        codForCobro = CLng(TextBox5.Tag)
        FormaCobro = TextBox5.Text.Trim

    End Sub
End Class
End Namespace
