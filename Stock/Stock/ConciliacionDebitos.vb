' Runs a Windows Forms screen where card coupons for one branch and card issuer are loaded from a
' query, marked for conciliation and then processed against a bank account and an accounting
' account. Leaving the payment-date box calls ArmarCondicion, which builds a SQL filter and passes
' it to PagoTarjetas.DsConciliar; AsignarDataBindsGrilla copies each result row into the grid
' table detConci through makedataset. Clicking a row or typing a coupon number marks it, and
' MakeTotales recomputes gross, commission, rent, their VAT, net, count and the difference against
' the processor's total. The issuer's rates must be loaded when TextBox2 validates, before totals
' mean anything. cmdGrabar_Click checks the input, asks for confirmation and hands detConci and
' the totals to PagoTarjetas.Conciliar.
Imports System.Drawing.Drawing2D
Imports System.Reflection
Imports System.Data.SqlClient
Imports System.IO
Imports System.Xml

Namespace stock
Partial Public Class ConciliacionDebitos

    Private sentFuncion As New Funcion.Funcion
    Private sentcadena As New Funcion.Cadenas
    Private SentPagoTarjetas As New SentPagoTarjetas.PagoTarjetas
    Private color1 As String
    Private color2 As String
    ''' <summary>
    ''' Holds the raw rows returned by DsConciliar; it is replaced on every load and read only to
    ''' feed detConci.
    ''' </summary>
    Private dtDetalle As New DataTable
    Private i As Integer
    Private cantidad As Integer
    Private condicion As String
    ''' <summary>
    ''' Table bound to dgDetalle and sent to Conciliar. MakeTable names it "detConci" so that the
    ''' grid style, whose MappingName is the same, applies to it.
    ''' </summary>
    Private detConci As DataTable
    ''' <summary>
    ''' Boleta through CodIngreso are staging fields: AsignarDataBindsGrilla fills them from one
    ''' result row, then makedataset copies them into a new detConci row.
    ''' </summary>
    Private Boleta As String
    Private Tarjeta As String
    Private FechaEmision As String
    Private FechaVencimiento As String
    Private TipoCheque As String
    Private Importe As String
    Private moneda As String
    Private conciliar As Boolean = False
    Private TipoDebito As String
    Private Coddebito As String
    Private newRow1 As DataRow
    Private FechaConcilia As String
    ''' <summary>
    ''' Percentage rates of the selected issuer, read in TextBox2_Validated and used by MakeTotales
    ''' on every recalculation; they keep their last values until that box validates again with
    ''' text.
    ''' </summary>
    Private PorComision As Decimal
    Private IvaComision As Decimal
    Private Renta As Decimal
    Private IvaRenta As Decimal
    Private Codtarjeta As String
    Private CodIngreso As String
    ''' <summary>
    ''' Set to 1 or 0 from RadioButton1 or RadioButton2 in TextBox4_Validated, and passed as the
    ''' last argument of DsConciliar.
    ''' </summary>
    Private Marcado As Long
    ''' <summary>
    ''' Totals of the marked rows, rebuilt from zero by each MakeTotales call; Tot2 is the gross
    ''' minus all four deductions.
    ''' </summary>
    Private Totx As Decimal = 0
    Private ComX As Decimal = 0
    Private IvaComX As Decimal = 0
    Private RentaX As Decimal = 0
    Private IvaRentaX As Decimal = 0
    Private Tot2 As Decimal = 0
    ''' <summary>
    ''' Number of rows currently marked in detConci. It is kept up to date by the load loop, by the
    ''' mouse toggle and by buscar_cheque, and it is shown in TxtMoneda8.
    ''' </summary>
    Private ContadorRegistros = 0
    ''' <summary>
    ''' Sent to Conciliar as its last argument; 0 unless RadioButton4 is checked when Procesar is
    ''' pressed.
    ''' </summary>
    Private Debe As Integer = 0

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. Only "add" entries under
    ''' configuration/Usuario with one of these three keys are used. A missing file or a missing
    ''' section throws.
    ''' </summary>
    Public Sub Configuraciones()
        Dim filename As Assembly
        Dim kk As String
        ' GetExecutingAssembly is a shared method, so it runs even though filename was never
        ' assigned; the directory of the returned path is where the settings file is looked for.
        kk = filename.GetExecutingAssembly.Location
        Dim appDir As String = kk
        kk = IO.Path.GetDirectoryName(kk)
        Dim FileXML As New IO.FileInfo(kk & "\ElriVo.xml")
        Dim documento As XmlDocument = New XmlDocument()
        Dim nodo As XmlNode
        documento.Load(FileXML.FullName)

        ' Iterating the child nodes of configuration/Usuario; documento("configuration") returns
        ' Nothing if the element is absent, so the For Each fails on a file without that section.
        For Each nodo In documento("configuration")("Usuario")
            If nodo.Name = "add" Then
                If (nodo.Attributes.GetNamedItem("key").Value = "ConciliacionDebitos") Then
                    Me.WindowState = FormWindowState.Maximized
                End If
                If (nodo.Attributes.GetNamedItem("key").Value = "ConciliacionDebitosColor1") Then
                    ' Color.FromName takes a colour name as text; the two gradient colours used by
                    ' OnPaintBackground come from here, so they only change after this method has
                    ' run in _Load.
                    Me.TopLeftColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If (nodo.Attributes.GetNamedItem("key").Value = "ConciliacionDebitosColor2") Then
                    Me.BottomRightColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString())
                End If
            End If
        Next

    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim metBrush As Brush = Nothing
        Try
            ' Paints the whole client area with a diagonal gradient from TopLeftColor to
            ' BottomRightColor instead of a flat background.
            metBrush = New LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(metBrush, Me.ClientRectangle)
        Catch
        Finally
            If metBrush IsNot Nothing Then metBrush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Styles the direct children of elControl and hooks Salir to each one's KeyPress, so Escape
    ''' closes the form from any of them. Controls nested inside panels or group boxes are not
    ''' visited, because the loop does not recurse.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)

        Dim bFun As New Funcion.Funcion
        Dim ytamano1 As Single
        Dim ytamano2 As Single
        Dim ytamano3 As Single
        Dim ytamano4 As Single
        Dim c1, c2, c3, c4 As Integer
        ' Font sizes are the shared TAMANO values plus a quarter point; inputs and grids use the
        ' first, labels and group boxes the second, buttons the third.
        ytamano1 = TAMANO1 + 0.25
        ytamano2 = TAMANO2 + 0.25
        ytamano3 = TAMANO3 + 0.25
        ytamano4 = TAMANO4 + 0.25

        For Each ctr As Control In elControl.Controls
            AddHandler ctr.KeyPress, AddressOf Salir
            ' Matching is on the exact runtime type name, so a control whose class has any other
            ' name, including a subclass, keeps its designer font and colour.
            If ctr.GetType().Name = "TextBox" Or ctr.GetType().Name = "RadioButton" Or ctr.GetType().Name = "TxtConta" Or ctr.GetType().Name = "ComboBox" Or ctr.GetType().Name = "TxtMoneda" Or ctr.GetType().Name = "DataGrid" Then
                ctr.Font = New Font("Microsoft Sans Serif", ytamano1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' The shared CONCOLOR values are split into red, green and blue by the Funcion
                ' helpers to build the foreground colour.
                ctr.ForeColor = Color.FromArgb(bFun.ColorRed(CONCOLOR1), bFun.ColorGreen(CONCOLOR1), bFun.ColorBlue(CONCOLOR1))
            End If
            If ctr.GetType().Name = "Label" Or ctr.GetType().Name = "GroupBox" Then
                ctr.Font = New Font("Microsoft Sans Serif", ytamano2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctr.ForeColor = Color.FromArgb(bFun.ColorRed(CONCOLOR2), bFun.ColorGreen(CONCOLOR2), bFun.ColorBlue(CONCOLOR2))
            End If
            If ctr.GetType().Name = "CheckBox" Then
                ctr.Font = New Font("Microsoft Sans Serif", ytamano1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctr.ForeColor = Color.FromArgb(bFun.ColorRed(CONCOLOR4), bFun.ColorGreen(CONCOLOR4), bFun.ColorBlue(CONCOLOR4))
            End If
            If ctr.GetType().Name = "Button" Then
                ctr.Font = New Font("Microsoft Sans Serif", ytamano3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctr.ForeColor = Color.FromArgb(bFun.ColorRed(CONCOLOR3), bFun.ColorGreen(CONCOLOR3), bFun.ColorBlue(CONCOLOR3))
            End If
        Next

    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Key code 27 is Escape.
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Order matters: AsignarEventos styles controls first, Limpiar resets the inputs while
    ''' detConci is still Nothing (hence its null check), texto then creates detConci and sets
    ''' captions, and Configuraciones applies window state and colours last.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
    End Sub

    Private Sub _Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Me.Dispose(True)
    End Sub

    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        ' A message of "0" is suppressed, so callers can pass the result of the validation helpers
        ' straight through and only real messages pop up.
        If mensaje_desplegar <> "0" Then
            Me.WinPopup1.WinPopupTitulo = "ElriVo Stock"
            Me.WinPopup1.WinPopupMensaje = mensaje_desplegar
            Me.WinPopup1.WinPopupAutoHide = True
            Me.WinPopup1.WinPopupGosthSpeed() = 25
            Me.WinPopup1.WinPopupAutoShow() = True
            Me.WinPopup1.WinPopupGosth = True
        End If
    End Sub

    Public Sub texto()
        MakeTable()
        Label1.Text = "Sucursal*"
        Label3.Text = "Tarjeta*"
        Label5.Text = "Hasta Fecha Vencimiento"
        Label6.Text = "Fecha Pago"
        Label7.Text = "Busqueda Cupones"
        Label8.Text = "Banco*"
        Label18.Text = "Total Procesadora"
        cmdGrabar.Text = "&Procesar"
        cmdCancelar.Text = "&Cancelar"
    End Sub

    Private Sub MakeTable()

        ' All columns are text except CONCILIAR, which is Boolean. IMPORTE therefore holds the
        ' formatted amount, and MakeTotales converts it back with CDec.
        detConci = New DataTable("detConci")
        detConci.Clear()
        Dim cli1 As New DataColumn("NUMBOLETA", GetType(String))
        Dim git As New DataColumn("EMISION", GetType(String))
        Dim gitVenc As New DataColumn("VENCIMIENTO", GetType(String))
        Dim gitTipo As New DataColumn("TIPOCHEQUE", GetType(String))
        Dim gitImp As New DataColumn("IMPORTE", GetType(String))
        Dim gitMon As New DataColumn("MONEDA", GetType(String))
        Dim gitConc As New DataColumn("CONCILIAR", GetType(Boolean))
        Dim gitTipDeb As New DataColumn("TIPODEBITO", GetType(String))
        Dim gitCod As New DataColumn("CODDEBITO", GetType(String))
        Dim gitFecCon1 As New DataColumn("FECHACONCILIACION1", GetType(String))
        Dim gitFecTarj As New DataColumn("DESTARJETA", GetType(String))
        Dim gitCodTarj As New DataColumn("CODTARJETA", GetType(String))
        Dim gitCodIng As New DataColumn("CODINGRESO", GetType(String))

        detConci.Columns.Add(cli1)
        detConci.Columns.Add(git)
        detConci.Columns.Add(gitVenc)
        detConci.Columns.Add(gitTipo)
        detConci.Columns.Add(gitImp)
        detConci.Columns.Add(gitMon)
        detConci.Columns.Add(gitConc)
        detConci.Columns.Add(gitTipDeb)
        detConci.Columns.Add(gitCod)
        detConci.Columns.Add(gitFecCon1)
        detConci.Columns.Add(gitFecTarj)
        detConci.Columns.Add(gitCodTarj)
        detConci.Columns.Add(gitCodIng)

    End Sub

    ''' <summary>
    ''' Returns the screen to its initial state: both date boxes get today's short date, the grid is
    ''' unbound and emptied, totals and the marked counter are cleared, and the accounting-account
    ''' box gets Tag 0, which TxtConta1_Validated and Conciliar read as no account.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox3.Text = Today.ToShortDateString
        TextBox4.Text = Today.ToShortDateString
        Label2.Text = ""
        Label4.Text = ""
        Label7.Text = ""
        Label9.Text = ""
        Label20.Text = ""
        dtDetalle.Rows.Clear()
        If detConci IsNot Nothing Then detConci.Rows.Clear()
        ' TxtMoneda2 and CheckBox5 are hidden helpers: AsignarDataBindsGrilla uses them to format
        ' each amount and to carry each row's conciliated flag into makedataset.
        TxtMoneda2.Visible = False
        CheckBox5.Visible = False
        dgDetalle.DataSource = Nothing
        TxtMoneda1.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda7.Text = ""
        TxtMoneda8.Text = ""
        TxtMoneda9.Text = ""
        TxtMoneda10.Text = ""
        TxtMoneda1.TxtMonedaBase = 0
        TxtMoneda8.TxtMonedaBase = 0
        TxtMoneda9.TxtMonedaBase = 0
        TxtMoneda10.TxtMonedaBase = 0
        ContadorRegistros = 0
        TxtConta1.Reset = True
        Me.TxtConta1.Mask = Me.TxtConta1.Mask
        TxtConta1.Reset = True
        TxtConta1.Tag = 0
        TextBox1.Focus()
    End Sub

    Private Sub MakeTableDetalle()

        dtDetalle = New DataTable
        dtDetalle.Clear()
        Dim cli As New DataColumn("CODDEBITO", GetType(Long))
        Dim cli1 As New DataColumn("TIPODEBITO", GetType(String))
        Dim cli2 As New DataColumn("TIPOCHEQUE", GetType(String))
        Dim cli3 As New DataColumn("NUMBOLETA", GetType(String))
        Dim cli4 As New DataColumn("FECHA", GetType(String))
        Dim cli5 As New DataColumn("IMPORTE", GetType(String))
        Dim cli6 As New DataColumn("MONEDA", GetType(String))
        Dim cli7 As New DataColumn("BENEFICIARIO", GetType(String))
        Dim cli8 As New DataColumn("VENCIMIENTO", GetType(String))
        Dim cli9 As New DataColumn("CONCILIADO", GetType(Byte))


        dtDetalle.Columns.Add(cli)
        dtDetalle.Columns.Add(cli1)
        dtDetalle.Columns.Add(cli2)
        dtDetalle.Columns.Add(cli3)
        dtDetalle.Columns.Add(cli4)
        dtDetalle.Columns.Add(cli5)
        dtDetalle.Columns.Add(cli6)
        dtDetalle.Columns.Add(cli7)
        dtDetalle.Columns.Add(cli8)
        dtDetalle.Columns.Add(cli9)

    End Sub

    Private Sub MakeStyleDetalle()
        Dim ts1 As New DataGridTableStyle()
        ' MappingName must equal detConci's TableName, or the grid ignores this style and shows
        ' every column with default settings.
        ts1.MappingName = "detConci"
        ts1.AlternatingBackColor = Color.LightGray

        'Crear las columnas'
        Dim TextColumn As DataGridTextBoxColumn
        Dim BoolColumn As DataGridBoolColumn

        TextColumn = New DataGridTextBoxColumn()
        TextColumn.MappingName = "NUMBOLETA"
        TextColumn.HeaderText = "Nro Boleta"
        TextColumn.Width = 90
        TextColumn.ReadOnly = False
        ts1.GridColumnStyles.Add(TextColumn)

        TextColumn = New DataGridTextBoxColumn()
        TextColumn.MappingName = "EMISION"
        TextColumn.HeaderText = "Emisión"
        TextColumn.Width = 85
        TextColumn.ReadOnly = False
        ts1.GridColumnStyles.Add(TextColumn)

        TextColumn = New DataGridTextBoxColumn
        TextColumn.MappingName = "IMPORTE"
        TextColumn.HeaderText = "Importe"
        TextColumn.Width = 110
        TextColumn.ReadOnly = False
        ts1.GridColumnStyles.Add(TextColumn)

        TextColumn = New DataGridTextBoxColumn
        TextColumn.MappingName = "MONEDA"
        TextColumn.HeaderText = "Moneda"
        TextColumn.Width = 100
        TextColumn.ReadOnly = False
        ts1.GridColumnStyles.Add(TextColumn)

        ' Only seven of detConci's columns are styled and shown; TIPOCHEQUE, VENCIMIENTO,
        ' TIPODEBITO, CODDEBITO, CODTARJETA and CODINGRESO stay hidden but are still sent to
        ' Conciliar.
        BoolColumn = New DataGridBoolColumn()
        BoolColumn.MappingName = "CONCILIAR"
        BoolColumn.HeaderText = "Conciliar"
        BoolColumn.Width = 80
        BoolColumn.Alignment = HorizontalAlignment.Center
        ' Both this column and the whole grid are read-only, so the mark can change only through
        ' dgDetalle_MouseUp or buscar_cheque, which keep ContadorRegistros and the totals in step.
        BoolColumn.ReadOnly = True
        ts1.GridColumnStyles.Add(BoolColumn)

        TextColumn = New DataGridTextBoxColumn()
        TextColumn.MappingName = "FECHACONCILIACION1"
        TextColumn.HeaderText = "Fecha de Pago"
        TextColumn.Width = 150
        TextColumn.ReadOnly = False
        ts1.GridColumnStyles.Add(TextColumn)

        TextColumn = New DataGridTextBoxColumn()
        TextColumn.MappingName = "DESTARJETA"
        TextColumn.HeaderText = "Nombre Tarjeta"
        TextColumn.Width = 590
        TextColumn.ReadOnly = False
        ts1.GridColumnStyles.Add(TextColumn)

        ts1.SelectionBackColor = Color.SteelBlue
        ts1.HeaderFont = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        ' Clearing first is needed because the collection rejects a second style with the same
        ' MappingName, and this method runs on every load.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(ts1)
        dgDetalle.ReadOnly = True
        ' Sorting is off because dgDetalle_MouseUp uses the hit-test row number as an index into
        ' detConci.Rows; a sorted view would make the clicked row and the changed row differ.
        ts1.AllowSorting = False
    End Sub


    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Allowed keys are letters, including Spanish accented ones, digits, a few symbols,
        ' Backspace, Enter and space; any other key is turned into 0 and then swallowed.
        Dim StringCadena = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789*" + Chr(8) + Chr(13) + " "
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TextBox3.Focus()
            End If
        End If
        ' The asterisk (code 42) opens the branch lookup. The lookup leaves the chosen key in the
        ' shared Campo_clave_tablas, where 0 means nothing was picked. Tag then receives the
        ' branch code, Text the branch number and Label2 its description.
        If KeyAscii = 42 Then
            KeyAscii = 0
            MdBuscador.Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "")
            If (Campo_clave_tablas = 0) Then
                Me.TextBox1.Tag = 0
                Me.TextBox1.Text = ""
                Me.Label2.Text = ""
            Else
                Me.TextBox1.Tag = Campo_clave_tablas
                Me.TextBox1.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
                Me.Label2.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim StringCadena = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789*" + Chr(8) + Chr(13) + " "
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TextBox6.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            ' The asterisk opens a lookup of issuers: clients that own a TIPOTARJETA row. The pick
            ' comes back in the shared Campo_numero_tablas as text, "0" meaning none, and that
            ' client number goes into Tag.
            MdBuscador.Buscar_Tabla_Ultimo("TIPOTARJETA TT INNER JOIN CLIENTES C ON C.CODCLIENTE = TT.CODCLIENTE", "MAX(C.APELLIDO)", "MAX(C.NUMCLIENTE)", "MAX(C.NUMCLIENTE)", "Buscar Emisoras", "TT.CODEMPRESA =", "C.NUMCLIENTE", "", "", "", "", "", "", "", "", "")
            If (Campo_numero_tablas = "0") Then
                Me.TextBox2.Tag = 0
                Me.TextBox2.Text = ""
                Me.Label4.Text = ""
            Else
                Me.TextBox2.Tag = Campo_numero_tablas
                Me.TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "NUMCLIENTE", Campo_numero_tablas, Principal.EmpCodigo)
                Me.Label4.Text = sentFuncion.Descripcion_Tabla("APELLIDO", "CLIENTES", "NUMCLIENTE", Campo_numero_tablas, Principal.EmpCodigo)
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' The date boxes accept only digits, slash, Backspace and Enter. Any other key replaces
        ' the whole text with today's date from funFecha and is swallowed.
        Dim StringCadena = "/0123456789" + Chr(8) + Chr(13)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TextBox2.Focus()
            End If
        End If

        If KeyAscii = 0 Then
            KeyAscii = 0
            TextBox3.Text = funFecha()
        End If
        ' A slash is inserted before the third and sixth characters as digits are typed. For
        ' example, with "12" in the box, typing 3 first appends "/" and the 3 then lands after it,
        ' giving "12/3".
        If KeyAscii >= 48 And KeyAscii <= 57 Then
            If TextBox3.Text.Trim.Length = 2 Or TextBox3.Text.Trim.Length = 5 Then
                TextBox3.AppendText("/")
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim StringCadena = "/0123456789" + Chr(8) + Chr(13)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.cmdGrabar.Focus()
            End If
        End If

        If KeyAscii = 0 Then
            KeyAscii = 0
            TextBox4.Text = funFecha()
        End If
        If KeyAscii >= 48 And KeyAscii <= 57 Then
            If TextBox4.Text.Trim.Length = 2 Or TextBox4.Text.Trim.Length = 5 Then
                TextBox4.AppendText("/")
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown

        ' The Up and Down arrows move between the header fields in a fixed ring: TextBox1,
        ' TextBox3, TextBox2, TextBox6, TextBox7, TxtMoneda9, TextBox4 and back to TextBox1. Up
        ' goes the other way, except that TextBox4 goes up to TextBox3.
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox4.Focus()
            Case Keys.Down
                Me.TextBox3.Focus()
        End Select

    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox3.Focus()
            Case Keys.Down
                Me.TextBox6.Focus()
        End Select

    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox1.Focus()
            Case Keys.Down
                Me.TextBox2.Focus()
        End Select

    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox3.Focus()
            Case Keys.Down
                Me.TextBox1.Focus()
        End Select

    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' Tag is set to the branch code found for the typed number; the helper's result is shown
        ' only when it is not "0".
        Me.TextBox1.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", Me.TextBox1.Text, EmpCodigo)
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox1, Me.Label2, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If RTrim(TextBox2.Text) <> "" Then
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox2, Me.Label4, "CODCLIENTE", "CLIENTES", "APELLIDO", "NUMCLIENTE", EmpCodigo))
            ' The four rates are looked up in TIPOTARJETA by CODCLIENTE = TextBox2.Tag after the
            ' validation call. They feed every later MakeTotales, and PorComision and Renta are
            ' also sent to Conciliar.
            PorComision = sentFuncion.Validar_Trae_Importe("COMISION", "TIPOTARJETA", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
            IvaComision = sentFuncion.Validar_Trae_Importe("IVACOMISION", "TIPOTARJETA", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
            Renta = sentFuncion.Validar_Trae_Importe("RENTA", "TIPOTARJETA", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
            IvaRenta = sentFuncion.Validar_Trae_Importe("IVARENTA", "TIPOTARJETA", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
        Else
            Label4.Text = ""
        End If
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If RTrim(TextBox3.Text) = "" Then
            TextBox3.Text = funFecha()
        End If
    End Sub

    ''' <summary>
    ''' Leaving the payment-date box is what loads the grid, and it happens only when one of
    ''' RadioButton1 or RadioButton2 is checked; otherwise a message is shown and focus goes to
    ''' RadioButton1 without querying.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If RTrim(TextBox4.Text) = "" Then
            TextBox4.Text = funFecha()
        End If

        If RadioButton1.Checked = True Then Marcado = 1
        If RadioButton2.Checked = True Then Marcado = 0
        If Not RadioButton1.Checked And Not RadioButton2.Checked Then
            Mensaje("tiene que chequear algo")
            RadioButton1.Focus()
        Else
            ArmarCondicion()
        End If
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Builds today's date as a two-digit day, two-digit month and four-digit year joined by
    ''' slashes, whatever the culture. Limpiar instead uses the culture's short date format.
    ''' </summary>
    Private Function funFecha() As String
        Dim fec As String
        fec = Format(Now, "dd")
        fec = fec & "/" & Format(Now, "MM")
        fec = fec & "/" & Format(Now, "yyyy")
        Return fec
    End Function

    Private Sub ArmarCondicion()
        condicion = ""
        ' Single quotes in the typed values are doubled before they are placed inside SQL string
        ' literals, so text such as ab'c becomes 'ab''c'. The aliases C, S and V must match the
        ' query that DsConciliar builds around this fragment; the sale date is compared against
        ' the text of TextBox3.
        condicion = " AND C.NUMCLIENTE = '" + Replace(RTrim(Me.TextBox2.Text), "'", "''") + "' AND S.NUMSUCURSAL = '" + Replace(RTrim(Me.TextBox1.Text), "'", "''") + "' AND V.FECHAVENTA <= '" + Replace(RTrim(Me.TextBox3.Text), "'", "''") + "' "
        AsignarDataBindsGrilla()
    End Sub

    Private Sub AsignarDataBindsGrilla()
        ' The mark checkbox is reset first so that a load which returns no rows leaves nothing
        ' marked.
        dtDetalle.Rows.Clear()
        Me.CheckBox5.Checked = False
        Try

            dtDetalle = SentPagoTarjetas.DsConciliar(condicion, EmpCodigo, Marcado)
            detConci.Rows.Clear()
            ContadorRegistros = 0

            ' For each result row, the values are staged in the fields and in the hidden helpers,
            ' then makedataset adds a detConci row and reruns MakeTotales. After the last row, the
            ' totals and dates cover every loaded row.
            For i As Integer = 0 To dtDetalle.Rows.Count - 1

                Boleta = dtDetalle.Rows(i).Item("CUPON")
                FechaEmision = dtDetalle.Rows(i).Item("FECHAVENTA1")
                moneda = dtDetalle.Rows(i).Item("MONEDA")
                conciliar = dtDetalle.Rows(i).Item("CONCILIADO")
                If conciliar = False Then
                    CheckBox5.Checked = False
                Else
                    CheckBox5.Checked = True
                End If
                ' The counter is rebuilt on each load and goes up once per row loaded as
                ' conciliated.
                If conciliar = True Then
                    ContadorRegistros = ContadorRegistros + 1
                End If

                ' Amounts in currency GS are shown with no decimals; all others use the shared
                ' CANDECIMALESIMPORTE before the amount is stored in detConci as text.
                If dtDetalle.Rows(i).Item("MONEDA") = "GS" Then
                    TxtMoneda2.TxtMonedaDecimales = 0
                Else
                    TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
                End If
                TxtMoneda2.Text = dtDetalle.Rows(i).Item("IMPORTE")
                TxtMoneda2.TextoSQL(TxtMoneda2.Text)
                FechaConcilia = ""
                Tarjeta = (dtDetalle.Rows(i).Item("DESTARJETA"))
                Codtarjeta = (dtDetalle.Rows(i).Item("CODTARJETA"))
                CodIngreso = (dtDetalle.Rows(i).Item("CODINGRESO"))
                makedataset()
            Next
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' The style is always rebuilt; with rows the grid is bound to detConci and the current
            ' cell moves to the first row, with none the style and binding are removed.
            Call MakeStyleDetalle()
            If dtDetalle.Rows.Count <> 0 Then
                dgDetalle.DataSource = detConci
                Dim i As Integer = detConci.Rows.Count - 1
                Dim fila As New DataGridCell(0, 0)
                dgDetalle.CurrentCell = fila
                cmdGrabar.Focus()
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
        End Try
    End Sub

    Private Sub makedataset()
        ' The index is taken before Rows.Add, so i - 1 is the new row's position. For example,
        ' with 3 existing rows i becomes 4 and the new row is written at index 3.
        i = detConci.Rows.Count + 1
        newRow1 = detConci.NewRow()
        detConci.Rows.Add(newRow1)
        detConci.Rows(i - 1)("NUMBOLETA") = Boleta
        detConci.Rows(i - 1)("EMISION") = FechaEmision
        detConci.Rows(i - 1)("IMPORTE") = TxtMoneda2.Text
        detConci.Rows(i - 1)("MONEDA") = moneda
        detConci.Rows(i - 1)("CONCILIAR") = CheckBox5.Checked
        detConci.Rows(i - 1)("CODDEBITO") = Coddebito
        detConci.Rows(i - 1)("FECHACONCILIACION1") = FechaConcilia
        detConci.Rows(i - 1)("DESTARJETA") = Tarjeta
        detConci.Rows(i - 1)("CODTARJETA") = Codtarjeta
        detConci.Rows(i - 1)("CODINGRESO") = CodIngreso
        MakeTotales()
    End Sub

    ''' <summary>
    ''' Recomputes all totals from the marked rows. As a side effect, each marked row gets the
    ''' current payment date from TextBox4 and each unmarked row gets an empty date, so detConci
    ''' carries the date that Conciliar receives.
    ''' </summary>
    Private Sub MakeTotales()
        Totx = 0
        ComX = 0
        IvaComX = 0
        RentaX = 0
        IvaRentaX = 0
        Tot2 = 0

        For i = 0 To detConci.Rows.Count - 1
            If detConci.Rows(i).Item("CONCILIAR") = True Then
                detConci.Rows(i).Item("FECHACONCILIACION1") = TextBox4.Text
                Totx = Totx + CDec(detConci.Rows(i).Item("IMPORTE"))
                ' Commission and rent are recalculated from the running gross at each marked row,
                ' so only the value after the last marked row counts. Math.Round without digits
                ' gives whole numbers, with ties rounded to even.
                ComX = Math.Round(PorComision * Totx / 100)
                RentaX = Math.Round(Totx * Renta / 100)
                ' VAT is computed only when the stored rate is exactly 10; it is the amount
                ' divided by 11, the 10% part contained in a gross of 110%. Any other rate leaves
                ' that VAT at 0.
                If IvaComision = 10 Then
                    IvaComX = Math.Round(ComX / 11)
                End If
                If IvaRenta = 10 Then
                    IvaRentaX = Math.Round(RentaX / 11)
                End If
            Else
                detConci.Rows(i).Item("FECHACONCILIACION1") = ""
            End If
        Next
        ' Example: gross 1,000,000 with a commission of 3 and rent of 1, both VAT rates 10.
        ' Commission is 30,000, its VAT 2,727, rent 10,000, its VAT 909, and the net is 1,000,000
        ' - 43,636 = 956,364.
        Tot2 = Totx - (ComX + IvaComX + RentaX + IvaRentaX)

        TxtMoneda1.Text = Totx
        TxtMoneda3.Text = (ComX)
        TxtMoneda4.Text = (IvaComX)
        TxtMoneda5.Text = (RentaX)
        TxtMoneda6.Text = (IvaRentaX)
        TxtMoneda7.Text = Tot2
        TxtMoneda8.Text = ContadorRegistros
        ' The difference is the processor's total minus the marked gross total. It is computed
        ' from the Text of both boxes, so both must hold numeric text; an empty processor box is
        ' set to 0 here, as TxtMoneda9_KeyPress also does.
        If Len(TxtMoneda9.Text) = 0 Then
            TxtMoneda9.Text = 0
        End If
        TxtMoneda10.Text = (TxtMoneda9.Text) - (TxtMoneda1.Text)

        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        TxtMoneda5.TextoSQL(TxtMoneda5.Text)
        TxtMoneda6.TextoSQL(TxtMoneda6.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)

    End Sub


    ''' <summary>
    ''' Recomputes only the net, from whatever the four deduction boxes now hold, after the user
    ''' edits one of them; VAT is not rederived from an edited base. The next MakeTotales call
    ''' overwrites these edits. Example: gross 1,000,000 with commission edited to 25,000 and the
    ''' others at 10,000, 2,727 and 909 gives 961,364.
    ''' </summary>
    Private Sub MakeTotales1()
        Dim Tot1 As Decimal = Nothing
        Tot1 = ImporteTexto(TxtMoneda1.Text) - (ImporteTexto(TxtMoneda3.Text) + ImporteTexto(TxtMoneda5.Text) + ImporteTexto(TxtMoneda4.Text) + ImporteTexto(TxtMoneda6.Text))
        TxtMoneda7.Text = Tot1
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
    End Sub

    Private Function ImporteTexto(ByVal valor As String) As Decimal
        ' Blank or all-space text counts as 0; any other text that is not numeric makes CDec
        ' throw.
        If Len(RTrim(valor)) = 0 Then Return 0
        Return CDec(valor)
    End Function

    ''' <summary>
    ''' Toggles the marked state of the clicked row and keeps ContadorRegistros in step, plus one or
    ''' minus one. A click outside any row gives a hit-test row of -1 and is ignored.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        Try
            Dim ctrl As DataGrid = DirectCast(sender, DataGrid)
            Dim inf As DataGrid.HitTestInfo = ctrl.HitTest(e.X, e.Y)
            If inf.Row() < 0 Then Exit Sub
            ' The whole row toggles no matter which column was clicked, because only the hit row
            ' is tested; MakeTotales then refreshes that row's payment date and every total.
            If detConci.Rows(inf.Row()).Item("CONCILIAR") = False Then
                detConci.Rows(inf.Row()).Item("CONCILIAR") = True
                ContadorRegistros = ContadorRegistros + 1
            Else
                detConci.Rows(inf.Row()).Item("CONCILIAR") = False
                ContadorRegistros = ContadorRegistros - 1
            End If
            MakeTotales()
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click

        cantidad = 0
        Debe = 0
        ' Three checks run before asking: there are loaded rows, at least one is marked, and a
        ' bank account has been entered. Each stops with a message.
        If detConci.Rows.Count = 0 Then
            Mensaje("No Existen debitos a Conciliar")
            Exit Sub
        End If
        For i = 0 To detConci.Rows.Count - 1
            If detConci.Rows(i).Item("CONCILIAR") = True Then
                cantidad = cantidad + 1
            End If
        Next
        If cantidad = 0 Then
            Mensaje("No ha seleccionado ningun Cupon")
            Exit Sub
        End If
        If Len(RTrim(TextBox7.Text)) = 0 Then
            Mensaje("Falta Definir la Cuenta del Banco")
            TextBox7.Focus()
            Exit Sub
        End If
        ' If neither radio button is checked, Debe keeps the 0 it was reset to above.
        If RadioButton3.Checked = True Then Debe = 0
        If RadioButton4.Checked = True Then Debe = 1

        Dim frm As New frmMensaje

        frm.lblMensaje.Text = "Está seguro de realizar este proceso?"
        frm.ShowDialog()

        If frm.DialogResult = Windows.Forms.DialogResult.Yes Then
            ' Amounts go to Conciliar as each box's TxtMonedaBase, not its displayed Text. The
            ' rates PorComision and Renta go as percentages, and the branch, issuer, bank and
            ' accounting account go by their Tag values; TextBox3 and TextBox4 are each passed
            ' twice.
            If SentPagoTarjetas.Conciliar(RTrim(TextBox4.Text), detConci, RTrim(Me.Label2.Text), TextBox2.Tag, RTrim(TextBox2.Text), RTrim(TextBox3.Text), UsuCodigo, EmpCodigo, SucCodigo, TextBox6.Tag, TextBox7.Text, TextBox3.Text, TextBox4.Text, TxtMoneda1.TxtMonedaBase, PorComision, TxtMoneda3.TxtMonedaBase, TxtMoneda4.TxtMonedaBase, Renta, TxtMoneda6.TxtMonedaBase, TxtMoneda5.TxtMonedaBase, TextBox1.Tag, TxtMoneda9.TxtMonedaBase, TxtConta1.Tag, Debe) = True Then
                Mensaje("Proceso realizado correctamente")
                Totx = 0
                ComX = 0
                IvaComX = 0
                RentaX = 0
                IvaRentaX = 0
                TxtMoneda1.Text = ""
                TxtMoneda3.Text = ""
                TxtMoneda4.Text = ""
                TxtMoneda5.Text = ""
                TxtMoneda6.Text = ""


                Limpiar()
            Else
                Mensaje("El proceso no se ha realizado")
            End If
            ' The query runs again after either outcome with whatever the filter boxes hold at
            ' that moment; after a success Limpiar has already blanked them.
            ArmarCondicion()
        Else
            cmdGrabar.Focus()
        End If
        frm.Dispose()

    End Sub


    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If RTrim(TextBox5.Text) <> "" Then buscar_cheque()
    End Sub
    ''' <summary>
    ''' Looks for the first coupon whose trimmed NUMBOLETA equals TextBox5's text exactly. fila
    ''' keeps the 1-based position after Exit For. The CONCILIAR flag is set here, and the totals
    ''' and ContadorRegistros are brought up to date.
    ''' </summary>
    Private Sub buscar_cheque()
        Dim col As New DataGridCell
        Dim fila, Chequera As Integer
        Dim flag As Integer = 0
        Dim NumCheq As String
        If detConci.Rows.Count > 0 Then
            ' The loop runs from 1 so that, after Exit For, fila is the 1-based position of the
            ' hit. For example, a match on the third row leaves fila at 3 and row index 2 is used.
            ' The comparison is exact and case-sensitive against the untrimmed text of TextBox5.
            For fila = 1 To detConci.Rows.Count
                NumCheq = Funcion.Cadenas.AllTrim(detConci.Rows(fila - 1)("numboleta"))
                If NumCheq = TextBox5.Text Then
                    flag = 1
                    Exit For
                End If
            Next
        End If
        If flag = 0 Then
            MsgBox("Numero de Cheque Inexistente")
            Exit Sub
        Else
            Dim posicion As Integer = fila
            Dim loFilaCols As New DataGridCell(posicion - 1, 1)
            dgDetalle.Select(posicion - 1)
            dgDetalle.CurrentCell = loFilaCols
            ' The search only ever marks a row; the counter goes up only if the row was unmarked,
            ' so finding the same coupon twice does not count it twice.
            If detConci.Rows(posicion - 1)("CONCILIAR") = False Then
                ContadorRegistros = ContadorRegistros + 1
            End If
            detConci.Rows(posicion - 1)("CONCILIAR") = True
            MakeTotales()
        End If
        ' Clearing the box after a hit means the later Validated event finds it empty and does not
        ' search again; after a miss the text stays.
        TextBox5.Text = ""
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Enter searches straight away; this and TextBox5_Validated are the two ways buscar_cheque
        ' is reached.
        If KeyAscii = 13 Then
            buscar_cheque()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox2.Focus()
            Case Keys.Down
                Me.TextBox7.Focus()
        End Select

    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim StringCadena = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789*" + Chr(8) + Chr(13) + " "
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TextBox7.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            ' The bank lookup stores the chosen bank number in Tag. TextBox7's account lookup
            ' filters on Val of that Tag, so the bank must be picked first.
            MdBuscador.Buscar_Tabla_Ultimo("BANCO", "DESBANCO", "CODBANCO", "NUMBANCO", "Buscar Banco", "", "", "", "", "", "", "", "", "", "", "")
            If (Campo_numero_tablas = "0") Then
                Me.TextBox6.Tag = 0
                Me.TextBox6.Text = ""
                Me.Label9.Text = ""
            Else
                Me.TextBox6.Tag = Campo_numero_tablas
                Me.TextBox6.Text = sentFuncion.Descripcion_Tabla("NUMBANCO", "BANCO", "NUMBANCO", Campo_numero_tablas, Principal.EmpCodigo)
                Me.Label9.Text = sentFuncion.Descripcion_Tabla("DESBANCO", "BANCO", "NUMBANCO", Campo_numero_tablas, Principal.EmpCodigo)
            End If

            KeyAscii = 0

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub


    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        ' The blank check does not return, so the table validation below also runs on an empty
        ' box.
        If Len(Me.TextBox6.Text) = 0 Then
            Mensaje("No puede pasar en blanco")
            TextBox6.Focus()
        End If
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox6, Me.Label9, "CODBANCO", "BANCO", "DESBANCO", "NUMBANCO", EmpCodigo))
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown


        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox6.Focus()
            Case Keys.Down
                Me.TxtMoneda9.Focus()
        End Select

    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Allowed characters for the account box come from the shared Principal.StringCadena
        ' instead of a local list.
        Dim StringCadena = Principal.StringCadena
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TxtMoneda9.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            ' The account lookup is limited to the selected bank and the company. Only the account
            ' number is kept, in both Tag and Text, and cmdGrabar_Click requires that text to be
            ' non-blank.
            MdBuscador.Buscar_Tabla_Ultimo("CUENTABANCARIA", "DESCRIPCION", "NUMCUENTA", "NUMCUENTA", "Buscar Cuenta", "CODBANCO = " + CStr(Val(Me.TextBox6.Tag)) + " AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "")
            If (Campo_numero_tablas = "0") Then
                Me.TextBox7.Tag = 0
                Me.TextBox7.Text = ""
            Else
                Me.TextBox7.Tag = Campo_numero_tablas
                Me.TextBox7.Text = sentFuncion.Descripcion_Tabla("NUMCUENTA", "CUENTABANCARIA", "NUMCUENTA", Campo_numero_tablas, EmpCodigo)
            End If

            KeyAscii = 0

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub RadioButton1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.Validated
    End Sub

    ''' <summary>
    ''' Editing any of the four deduction boxes recalculates only the net through MakeTotales1; the
    ''' gross and the count stay as MakeTotales left them.
    ''' </summary>
    Private Sub TxtMoneda3_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        MakeTotales1()

    End Sub

    Private Sub TxtMoneda5_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda5.Validated
        MakeTotales1()
    End Sub

    Private Sub TxtMoneda4_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        MakeTotales1()

    End Sub

    Private Sub TxtMoneda6_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda6.Validated
        MakeTotales1()

    End Sub

    ''' <summary>
    ''' Enter moves through the deduction boxes in order, TxtMoneda3, 4, 5, 6, then the net
    ''' TxtMoneda7, then back to the gross TxtMoneda1.
    ''' </summary>
    Private Sub TxtMoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.TxtMoneda4.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtMoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.TxtMoneda5.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtMoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.TxtMoneda6.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtMoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.TxtMoneda7.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub


    Private Sub TxtMoneda7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.TxtMoneda1.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated

    End Sub

    Private Sub TxtMoneda9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda9.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox7.Focus()
            Case Keys.Down
                Me.TextBox4.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' An empty processor-total box is set to "0" on any key, so MakeTotales can subtract the
        ' gross from it. Its TxtMonedaBase is what Conciliar receives as the processor total.
        If Len(TxtMoneda9.Text) = 0 Then
            TxtMoneda9.Text = 0
        End If
        If (KeyAscii = 13) Then
            Me.TextBox4.Focus()
        End If

        If (KeyAscii = 0) Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtConta1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta1.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.cmdGrabar.Focus()
        End If

        ' The asterisk opens the account search only while Procesar is enabled; it is swallowed
        ' either way so it never reaches the box.
        If KeyAscii = 42 Then
            If Me.cmdGrabar.Enabled = True Then
                Dim dsBus As New DataSet
                Buscar_cuenta()
            End If
            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Opens the chart-of-accounts search restricted to postable accounts (asentable = 1). On OK,
    ''' the account code goes into TxtConta1.Tag, which Conciliar receives, and the account number
    ''' is both stored and displayed.
    ''' </summary>
    Public Sub Buscar_cuenta()

        Dim Buscar As New BuscarCuenta

        Dim sentFuncion As New Funcion.Funcion

        Buscar.Text = "Buscar Cuenta Contable"

        Buscar.CargarConoSinAsentables("  and asentable = 1")

        Buscar.Cargar_Datos(sentFuncion.BuscarCuenta(CStr(EmpCodigo), 1, "CODPLANCUENTA", "NUMPLANCUENTA", "DESPLANCUENTA", "SUBCUENTA", "PLANCUENTAS", "CODEMPRESA"))

        Buscar.ShowDialog()

        If Buscar.DialogResult = Windows.Forms.DialogResult.OK Then

            Dim ResultadoBusqueda As parametros = Buscar.ResultadoBusqueda

            TxtConta1.Tag = Val(ResultadoBusqueda.CodBuscarCuenta)

            TxtConta1.Cuenta = ResultadoBusqueda.NumBuscarCuenta

            TxtConta1.SetText(ResultadoBusqueda.NumBuscarCuenta)

        End If

        Buscar.Dispose()

    End Sub


    Private Sub TxtConta1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta1.Validated

        Dim resp As String

        ' sender is used late-bound, so Cuenta, Tag, Reset and Mask are resolved at run time on
        ' the TxtConta control; a Cuenta of "0" means nothing was entered and clears the
        ' description and Tag.
        If sender.cuenta <> "0" Then

            ' The asentable filter is appended to the company argument, so only postable accounts
            ' are found; a Tag of 0 means no match, and the control is reset and refocused.
            sender.tag = sentFuncion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", sender.Cuenta, EmpCodigo & "  and asentable = 1")

            If sender.tag = 0 Then
                Mensaje("La cuenta contable no existe, ingrese otra")
                sender.Reset = True
                sender.Mask = sender.Mask
                sender.focus()


            Else
                ' A second check reads ASENTABLE for the found code; only when it is non-zero is
                ' the account description shown in Label20.
                If Val(sentFuncion.Validar_Tabla("ASENTABLE", "PLANCUENTAS", "CODPLANCUENTA", sender.Tag, EmpCodigo)) = 0 Then
                    Mensaje("La cuenta no es imputable, ingrese otra")
                    sender.focus()
                Else
                    Label20.Text = sentFuncion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", sender.tag, EmpCodigo)

                End If
            End If

        Else
            Label20.Text = ""
            sender.tag = 0
        End If

    End Sub

    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
    End Sub

    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged

    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub
End Class
End Namespace
