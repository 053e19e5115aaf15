' Keeps the in-memory detail table `dtDetalle` behind the `dgdetalle` grid on this form, and its
' grid presentation. `MakeTableServicioFennobex` creates the schema and must run before the other
' methods, since they all read `dtDetalle.Rows`. `MakeStyleDetalle` maps those columns onto one
' grid table style. Deleting a row is driven by the form field `linea`, which holds a 1-based row
' number; after the delete, `Lin` is renumbered, the style is rebuilt and the grid is rebound.
' `AgregarDetalle` rebinds the same way and then hands focus back through `AgregarNuevoDetalle`,
' so `dtDetalle`, `linea`, `estadoDetalle` and `dgdetalle` form the state these methods share.
Imports Microsoft.Office.Interop
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports Stock.Reportes
Imports Stock.SentFunciones
Imports Stock.Mouses
Imports System.Net.Mail
Imports System.ComponentModel

Namespace Stock
Partial Public Class PlanillaOrdenTrabajoExcel
    Inherits System.Windows.Forms.Form

    'VARIABLES

#Region "FennobexMultiCheques"

    ''' <summary>
    ''' Assigns a new, empty DataTable to the shared `dtDetalle` field, discarding any earlier table
    ''' and its rows. A grid still bound to the previous table keeps showing it until its DataSource
    ''' is set again. The table name "dtDetalle" is the name `MakeStyleDetalle` maps its style to.
    ''' </summary>
    Private Sub MakeTableServicioFennobex()
        dtDetalle = New DataTable("dtDetalle")
        Dim myDataColumn As DataColumn
        ' `Lin` is the only Int64 column. It holds the row's 1-based position, which
        ' `EliminarLinea` rewrites as 1, 2, 3... after every delete.
        myDataColumn = New DataColumn("Lin", System.Type.GetType("System.Int64"))
        Dim myDataColumncheckConciliar As DataColumn
        ' The four flag columns are Boolean so that `DataGridBoolColumn` styles can render them as
        ' check boxes. A new row leaves them DBNull until a value is assigned.
        myDataColumncheckConciliar = New DataColumn("CONCILIAR", System.Type.GetType("System.Boolean"))
        Dim myDataColumncheckminicarga As DataColumn
        myDataColumncheckminicarga = New DataColumn("minicarga", System.Type.GetType("System.Boolean"))
        Dim myDataColumncheckgiros As DataColumn
        myDataColumncheckgiros = New DataColumn("giros", System.Type.GetType("System.Boolean"))
        Dim myDataColumncheckcontrarecibos As DataColumn
        myDataColumncheckcontrarecibos = New DataColumn("contrarecibos", System.Type.GetType("System.Boolean"))
        Dim myDataColumncodsecuencia As DataColumn
        ' From here to `multa` every column is System.String, including numeric-looking ones such
        ' as `factura` or `pago`. Grid sorting (AllowSorting is on) therefore compares text, so
        ' "100" sorts before "20".
        myDataColumncodsecuencia = New DataColumn("codsecuencia", System.Type.GetType("System.String"))
        Dim myDataColumnCodoperacion As DataColumn
        ' `Codoperacion` is part of the table, but `MakeStyleDetalle` gives it no column style.
        ' Its values travel with the rows and are not displayed in the grid.
        myDataColumnCodoperacion = New DataColumn("Codoperacion", System.Type.GetType("System.String"))
        Dim myDataColumnsupcod As DataColumn
        myDataColumnsupcod = New DataColumn("supcod", System.Type.GetType("System.String"))
        Dim myDataColumnsupervisor As DataColumn
        myDataColumnsupervisor = New DataColumn("supervisor", System.Type.GetType("System.String"))
        Dim myDataColumnagecod As DataColumn
        myDataColumnagecod = New DataColumn("agecod", System.Type.GetType("System.String"))
        Dim myDataColumncedula As DataColumn
        myDataColumncedula = New DataColumn("cedula", System.Type.GetType("System.String"))
        Dim myDataColumninterb As DataColumn
        myDataColumninterb = New DataColumn("interb", System.Type.GetType("System.String"))
        Dim myDataColumntelefono As DataColumn
        myDataColumntelefono = New DataColumn("telefono", System.Type.GetType("System.String"))
        Dim myDataColumncelgiro As DataColumn
        myDataColumncelgiro = New DataColumn("celgiro", System.Type.GetType("System.String"))
        Dim myDataColumncelmini As DataColumn
        myDataColumncelmini = New DataColumn("celmini", System.Type.GetType("System.String"))
        Dim myDataColumnagente As DataColumn
        myDataColumnagente = New DataColumn("agente", System.Type.GetType("System.String"))
        Dim myDataColumnnombre As DataColumn
        myDataColumnnombre = New DataColumn("nombre", System.Type.GetType("System.String"))
        Dim myDataColumnnombres As DataColumn
        myDataColumnnombres = New DataColumn("nombres", System.Type.GetType("System.String"))
        Dim myDataColumnnombreb As DataColumn
        myDataColumnnombreb = New DataColumn("nombreb", System.Type.GetType("System.String"))
        Dim myDataColumn17 As DataColumn
        myDataColumn17 = New DataColumn("facant", System.Type.GetType("System.String"))
        Dim myDataColumn18 As DataColumn
        myDataColumn18 = New DataColumn("descant", System.Type.GetType("System.String"))
        Dim myDataColumn19 As DataColumn
        myDataColumn19 = New DataColumn("saldoant", System.Type.GetType("System.String"))
        Dim myDataColumn20 As DataColumn
        myDataColumn20 = New DataColumn("comision", System.Type.GetType("System.String"))
        Dim myDataColumn21 As DataColumn
        myDataColumn21 = New DataColumn("factura", System.Type.GetType("System.String"))
        Dim myDataColumnFacSistema As DataColumn
        myDataColumnFacSistema = New DataColumn("facsistema", System.Type.GetType("System.String"))
        Dim myDataColumn22 As DataColumn
        myDataColumn22 = New DataColumn("descuento", System.Type.GetType("System.String"))
        Dim myDataColumndesSistema As DataColumn
        myDataColumndesSistema = New DataColumn("dessistema", System.Type.GetType("System.String"))
        Dim myDataColumn26 As DataColumn
        myDataColumn26 = New DataColumn("adelanto", System.Type.GetType("System.String"))
        Dim myDataColumnadelSistema As DataColumn
        myDataColumnadelSistema = New DataColumn("adelsistema", System.Type.GetType("System.String"))
        Dim myDataColumn24 As DataColumn
        myDataColumn24 = New DataColumn("pago", System.Type.GetType("System.String"))
        Dim myDataColumn30 As DataColumn
        myDataColumn30 = New DataColumn("pagoban", System.Type.GetType("System.String"))
        Dim myDataColumnpagobansu As DataColumn
        myDataColumnpagobansu = New DataColumn("pagobansu", System.Type.GetType("System.String"))
        Dim mydataColumn31 As DataColumn
        mydataColumn31 = New DataColumn("pagoche", System.Type.GetType("System.String"))
        Dim mydataColumn32 As DataColumn
        mydataColumn32 = New DataColumn("pagoefe", System.Type.GetType("System.String"))
        Dim mydataColumn33 As DataColumn
        mydataColumn33 = New DataColumn("tcash", System.Type.GetType("System.String"))
        Dim mydataColumn34 As DataColumn
        mydataColumn34 = New DataColumn("deposito", System.Type.GetType("System.String"))
        Dim mydataColumn35 As DataColumn
        mydataColumn35 = New DataColumn("retencion", System.Type.GetType("System.String"))
        Dim myDataColumn42 As DataColumn
        myDataColumn42 = New DataColumn("retsistema", System.Type.GetType("System.String"))
        Dim mydataColumn36 As DataColumn
        mydataColumn36 = New DataColumn("apagar", System.Type.GetType("System.String"))
        Dim mydataColumn37 As DataColumn
        mydataColumn37 = New DataColumn("arecuperar", System.Type.GetType("System.String"))
        Dim mydataColumn38 As DataColumn
        mydataColumn38 = New DataColumn("nopag", System.Type.GetType("System.String"))
        Dim mydataColumnanho As DataColumn
        mydataColumnanho = New DataColumn("anho", System.Type.GetType("System.String"))
        Dim mydataColumnmes As DataColumn
        mydataColumnmes = New DataColumn("mes", System.Type.GetType("System.String"))
        Dim myDataColumnactivo As DataColumn
        myDataColumnactivo = New DataColumn("activo", System.Type.GetType("System.String"))
        Dim myDataColumnnroremision As DataColumn
        myDataColumnnroremision = New DataColumn("nroremision", System.Type.GetType("System.String"))
        Dim myDataColumn39 As DataColumn
        myDataColumn39 = New DataColumn("multa", System.Type.GetType("System.String"))

        ' `ModificoUsuario` likewise has no style entry, so it is kept in the data but hidden in
        ' the grid.
        Dim mydatacolumnCodUsuario As DataColumn
        mydatacolumnCodUsuario = New DataColumn("ModificoUsuario", System.Type.GetType("System.String"))

        'CHEQUES DETALLE
        Dim mydataColumnDB As DataColumn
        ' The six cheque flags are Boolean, like the four check columns above. They are the only
        ' columns `MakeStyleDetalle` marks with ReadOnly = False.
        mydataColumnDB = New DataColumn("DB", System.Type.GetType("System.Boolean"))
        Dim mydataColumnMNPDA As DataColumn
        mydataColumnMNPDA = New DataColumn("MNPDA", System.Type.GetType("System.Boolean"))
        Dim mydataColumnCHEMI As DataColumn
        mydataColumnCHEMI = New DataColumn("CHEMI", System.Type.GetType("System.Boolean"))
        Dim mydataColumnCHPDA As DataColumn
        mydataColumnCHPDA = New DataColumn("CHPDA", System.Type.GetType("System.Boolean"))
        Dim mydataColumnDBSU As DataColumn
        mydataColumnDBSU = New DataColumn("DBSU", System.Type.GetType("System.Boolean"))
        Dim mydataColumnREC As DataColumn
        mydataColumnREC = New DataColumn("REC", System.Type.GetType("System.Boolean"))

        ' The order of these Add calls fixes each column's ordinal in `dtDetalle`, starting with
        ' `Lin` at 0. Declaration order above does not matter. A second column with the same name
        ' would make Add throw, so each name appears once.
        dtDetalle.Columns.Add(myDataColumn)
        dtDetalle.Columns.Add(myDataColumncheckConciliar)
        dtDetalle.Columns.Add(myDataColumncheckminicarga)
        dtDetalle.Columns.Add(myDataColumncheckgiros)
        dtDetalle.Columns.Add(myDataColumncheckcontrarecibos)
        dtDetalle.Columns.Add(myDataColumncodsecuencia)
        dtDetalle.Columns.Add(myDataColumnCodoperacion)
        dtDetalle.Columns.Add(myDataColumnsupcod)
        dtDetalle.Columns.Add(myDataColumnsupervisor)
        dtDetalle.Columns.Add(myDataColumnagecod)
        dtDetalle.Columns.Add(myDataColumncedula)
        dtDetalle.Columns.Add(myDataColumninterb)
        dtDetalle.Columns.Add(myDataColumntelefono)
        dtDetalle.Columns.Add(myDataColumncelgiro)
        dtDetalle.Columns.Add(myDataColumncelmini)
        dtDetalle.Columns.Add(myDataColumnagente)
        dtDetalle.Columns.Add(myDataColumnnombre)
        dtDetalle.Columns.Add(myDataColumnnombres)
        dtDetalle.Columns.Add(myDataColumnnombreb)
        dtDetalle.Columns.Add(myDataColumn17)
        dtDetalle.Columns.Add(myDataColumn18)
        dtDetalle.Columns.Add(myDataColumn19)
        dtDetalle.Columns.Add(myDataColumn20)
        dtDetalle.Columns.Add(myDataColumn21)
        dtDetalle.Columns.Add(myDataColumn22)
        dtDetalle.Columns.Add(myDataColumn26)
        dtDetalle.Columns.Add(myDataColumn24)
        dtDetalle.Columns.Add(myDataColumn30)
        dtDetalle.Columns.Add(myDataColumnpagobansu)
        dtDetalle.Columns.Add(mydataColumn31)
        dtDetalle.Columns.Add(mydataColumn32)
        dtDetalle.Columns.Add(mydataColumn33)
        dtDetalle.Columns.Add(mydataColumn34)
        dtDetalle.Columns.Add(mydataColumn35)
        dtDetalle.Columns.Add(mydataColumn36)
        dtDetalle.Columns.Add(mydataColumn37)
        dtDetalle.Columns.Add(mydataColumn38)
        dtDetalle.Columns.Add(mydataColumnanho)
        dtDetalle.Columns.Add(mydataColumnmes)
        dtDetalle.Columns.Add(myDataColumnactivo)
        dtDetalle.Columns.Add(myDataColumnnroremision)
        dtDetalle.Columns.Add(myDataColumn39)
        ' These four columns are appended after `multa`, not beside their counterparts. That makes
        ' `facsistema` ordinal 42 while `factura` is ordinal 23. Code that reads row items by
        ' index must use these ordinals, while the grid's left-to-right order comes from
        ' `MakeStyleDetalle` instead.
        dtDetalle.Columns.Add(myDataColumnFacSistema)
        dtDetalle.Columns.Add(myDataColumndesSistema)
        dtDetalle.Columns.Add(myDataColumn42)
        dtDetalle.Columns.Add(myDataColumnadelSistema)
        dtDetalle.Columns.Add(mydatacolumnCodUsuario)

        'DETALLES CHEQUES
        dtDetalle.Columns.Add(mydataColumnDB)
        ' The cheque flags take ordinals 47 to 52, after `ModificoUsuario` at 46, giving 53
        ' columns in all.
        dtDetalle.Columns.Add(mydataColumnMNPDA)
        dtDetalle.Columns.Add(mydataColumnCHEMI)
        dtDetalle.Columns.Add(mydataColumnCHPDA)
        dtDetalle.Columns.Add(mydataColumnDBSU)
        dtDetalle.Columns.Add(mydataColumnREC)

    End Sub
    ''' <summary>
    ''' Builds one DataGridTableStyle listing the columns the grid shows, in display order, and
    ''' installs it on `dgdetalle`. Once the style applies, table columns without an entry here are
    ''' not displayed. `EliminarLinea` calls this on every run, so it has to stay repeatable.
    ''' </summary>
    Private Sub MakeStyleDetalle()
        Dim TableStyleDetalle As New DataGridTableStyle()

        ' This must match the DataTable name given in MakeTableServicioFennobex ("dtDetalle"), or
        ' the grid ignores this style and falls back to its default columns.
        TableStyleDetalle.MappingName = "dtDetalle"
        TableStyleDetalle.AlternatingBackColor = Color.Wheat
        TableStyleDetalle.AllowSorting = True
        ' ReadOnly here covers the whole table style. The six cheque columns near the end set
        ' ReadOnly = False on themselves, while both this style and `dgdetalle` stay marked
        ' read-only.
        TableStyleDetalle.ReadOnly = True

        Dim estilo0 As DataGridTextBoxColumn
        estilo0 = New DataGridTextBoxColumn
        ' Each column style binds to a `dtDetalle` column by MappingName. Its width is in pixels.
        estilo0.MappingName = "Lin"
        estilo0.HeaderText = "Linea"
        estilo0.Width = 40
        TableStyleDetalle.GridColumnStyles.Add(estilo0)

        'estado

        Dim estilo1 As DataGridBoolColumn
        ' `DataGridBoolColumn` shows the Boolean values as check boxes. The variable `estilo1` is
        ' reused for the next three columns; this works because each Add keeps its own object
        ' before the variable is reassigned.
        estilo1 = New DataGridBoolColumn
        estilo1.MappingName = "CONCILIAR"
        estilo1.HeaderText = "Estado"
        estilo1.Width = 40
        estilo1.Alignment = HorizontalAlignment.Center
        estilo1.ReadOnly = True
        TableStyleDetalle.GridColumnStyles.Add(estilo1)

        ''minicarga
        estilo1 = New DataGridBoolColumn
        estilo1.MappingName = "minicarga"
        estilo1.HeaderText = "Mini"
        estilo1.Width = 40
        estilo1.Alignment = HorizontalAlignment.Center
        estilo1.ReadOnly = True
        TableStyleDetalle.GridColumnStyles.Add(estilo1)

        ''giros
        estilo1 = New DataGridBoolColumn
        estilo1.MappingName = "giros"
        estilo1.HeaderText = "giros"
        estilo1.Width = 40
        estilo1.Alignment = HorizontalAlignment.Center
        estilo1.ReadOnly = True
        TableStyleDetalle.GridColumnStyles.Add(estilo1)

        ''contrarecibos
        estilo1 = New DataGridBoolColumn
        estilo1.MappingName = "contrarecibos"
        estilo1.HeaderText = "contra rec"
        estilo1.Width = 40
        estilo1.Alignment = HorizontalAlignment.Center
        estilo1.ReadOnly = True
        TableStyleDetalle.GridColumnStyles.Add(estilo1)

        ' The text column styles follow. The order of these Add calls decides where each column
        ' appears on screen. That is why `facSistema` shows right after `factura` even though it
        ' is ordinal 42 in the table.
        Dim estilo As DataGridTextBoxColumn

        'secuencia
        estilo = New DataGridTextBoxColumn
        ' `codsecuencia` is the first text column shown; `Codoperacion`, which comes next in the
        ' table, is skipped.
        estilo.MappingName = "codsecuencia"
        estilo.HeaderText = "Sec.generada"
        estilo.Width = 60
        estilo.ReadOnly = True
        TableStyleDetalle.GridColumnStyles.Add(estilo)

        'SUPCOD
        estilo = New DataGridTextBoxColumn
        estilo.MappingName = "supcod"
        estilo.HeaderText = "supcod"
        estilo.Width = 60
        estilo.ReadOnly = True
        TableStyleDetalle.GridColumnStyles.Add(estilo)

        'SUPERVISOR
        estilo = New DataGridTextBoxColumn
        estilo.MappingName = "supervisor"
        estilo.HeaderText = "supervisor"
        estilo.Width = 80
        estilo.ReadOnly = True
        TableStyleDetalle.GridColumnStyles.Add(estilo)

        'AGECOD
        estilo = New DataGridTextBoxColumn
        estilo.MappingName = "agecod"
        estilo.HeaderText = "agecod"
        estilo.Width = 80
        estilo.ReadOnly = True
        TableStyleDetalle.GridColumnStyles.Add(estilo)

        'CEDULA
        estilo = New DataGridTextBoxColumn
        estilo.MappingName = "cedula"
        estilo.HeaderText = "cedula"
        estilo.Width = 80
        estilo.ReadOnly = True
        TableStyleDetalle.GridColumnStyles.Add(estilo)

        'interb
        estilo = New DataGridTextBoxColumn
        estilo.MappingName = "interb"
        estilo.HeaderText = "interb"
        estilo.Width = 80
        estilo.ReadOnly = True
        TableStyleDetalle.GridColumnStyles.Add(estilo)

        'telefono
        estilo = New DataGridTextBoxColumn
        estilo.MappingName = "telefono"
        estilo.HeaderText = "telefono"
        estilo.Width = 80
        estilo.ReadOnly = True
        TableStyleDetalle.GridColumnStyles.Add(estilo)

        'celgiro
        estilo = New DataGridTextBoxColumn
        estilo.MappingName = "celgiro"
        estilo.HeaderText = "Cel Giros"
        estilo.Width = 80
        estilo.ReadOnly = True
        TableStyleDetalle.GridColumnStyles.Add(estilo)

        'celmini
        estilo = New DataGridTextBoxColumn
        estilo.MappingName = "celmini"
        estilo.HeaderText = "Cel Minicarga"
        estilo.Width = 80
        estilo.ReadOnly = True
        TableStyleDetalle.GridColumnStyles.Add(estilo)

        'agente
        estilo = New DataGridTextBoxColumn
        estilo.MappingName = "agente"
        estilo.HeaderText = "agente"
        estilo.Width = 140
        estilo.ReadOnly = True
        TableStyleDetalle.GridColumnStyles.Add(estilo)

        'nombre
        estilo = New DataGridTextBoxColumn
        estilo.MappingName = "nombre"
        estilo.HeaderText = "nombre"
        estilo.Width = 140
        estilo.ReadOnly = True
        TableStyleDetalle.GridColumnStyles.Add(estilo)
        'nombres
        estilo = New DataGridTextBoxColumn
        estilo.MappingName = "nombres"
        estilo.HeaderText = "nombres"
        estilo.Width = 140
        estilo.ReadOnly = True
        TableStyleDetalle.GridColumnStyles.Add(estilo)
        'nombreb
        estilo = New DataGridTextBoxColumn
        estilo.MappingName = "nombreb"
        estilo.HeaderText = "nombreb"
        estilo.Width = 140
        estilo.ReadOnly = True
        TableStyleDetalle.GridColumnStyles.Add(estilo)
        'facant
        estilo = New DataGridTextBoxColumn
        estilo.MappingName = "facant"
        estilo.HeaderText = "facant"
        estilo.Width = 100
        estilo.ReadOnly = True
        TableStyleDetalle.GridColumnStyles.Add(estilo)

        'descant
        estilo = New DataGridTextBoxColumn
        estilo.MappingName = "descant"
        estilo.HeaderText = "descant"
        estilo.Width = 100
        estilo.ReadOnly = True
        TableStyleDetalle.GridColumnStyles.Add(estilo)

        'saldoant
        estilo = New DataGridTextBoxColumn
        estilo.MappingName = "saldoant"
        estilo.HeaderText = "saldoant"
        estilo.Width = 100
        estilo.ReadOnly = True
        TableStyleDetalle.GridColumnStyles.Add(estilo)

        'comision
        estilo = New DataGridTextBoxColumn
        estilo.MappingName = "comision"
        estilo.HeaderText = "comision"
        estilo.Width = 100
        estilo.ReadOnly = True
        TableStyleDetalle.GridColumnStyles.Add(estilo)
        'factura
        estilo = New DataGridTextBoxColumn
        estilo.MappingName = "factura"
        estilo.HeaderText = "factura"
        estilo.Width = 100
        estilo.ReadOnly = True
        TableStyleDetalle.GridColumnStyles.Add(estilo)


        'fac sistema
        estilo = New DataGridTextBoxColumn
        ' This places the `sistema` value immediately beside its manually entered counterpart. The
        ' same pattern is repeated for `desSistema`, `AdelSistema` and `retsistema`.
        estilo.MappingName = "facSistema"
        estilo.HeaderText = "facSistema"
        estilo.Width = 100
        estilo.ReadOnly = True
        TableStyleDetalle.GridColumnStyles.Add(estilo)

        'descuento
        estilo = New DataGridTextBoxColumn
        estilo.MappingName = "descuento"
        estilo.HeaderText = "descuento"
        estilo.Width = 100
        estilo.ReadOnly = True
        TableStyleDetalle.GridColumnStyles.Add(estilo)

        'des sistema
        estilo = New DataGridTextBoxColumn
        estilo.MappingName = "desSistema"
        estilo.HeaderText = "desSistema"
        estilo.Width = 100
        estilo.ReadOnly = True
        TableStyleDetalle.GridColumnStyles.Add(estilo)

        'adelanto
        estilo = New DataGridTextBoxColumn
        estilo.MappingName = "ADELANTO"
        estilo.HeaderText = "adelanto"
        estilo.Width = 100
        estilo.ReadOnly = True
        TableStyleDetalle.GridColumnStyles.Add(estilo)

        'adelantoSistema
        estilo = New DataGridTextBoxColumn
        estilo.MappingName = "AdelSistema"
        estilo.HeaderText = "adelSistema"
        estilo.Width = 100
        estilo.ReadOnly = True
        TableStyleDetalle.GridColumnStyles.Add(estilo)

        'pago
        estilo = New DataGridTextBoxColumn
        estilo.MappingName = "pago"
        estilo.HeaderText = "pago"
        estilo.Width = 100
        estilo.ReadOnly = True
        TableStyleDetalle.GridColumnStyles.Add(estilo)

        'pago ban
        estilo = New DataGridTextBoxColumn
        estilo.MappingName = "pagoban"
        estilo.HeaderText = "pagoban"
        estilo.Width = 100
        estilo.ReadOnly = True
        TableStyleDetalle.GridColumnStyles.Add(estilo)
        'pago ban su
        estilo = New DataGridTextBoxColumn
        estilo.MappingName = "pagobansu"
        estilo.HeaderText = "pagobansu"
        estilo.Width = 100
        estilo.ReadOnly = True
        TableStyleDetalle.GridColumnStyles.Add(estilo)

        'pago che
        estilo = New DataGridTextBoxColumn
        estilo.MappingName = "pagoche"
        estilo.HeaderText = "pagoche"
        estilo.Width = 100
        estilo.ReadOnly = True
        TableStyleDetalle.GridColumnStyles.Add(estilo)

        'pago efe
        estilo = New DataGridTextBoxColumn
        estilo.MappingName = "pagoefe"
        estilo.HeaderText = "pagoefe"
        estilo.Width = 100
        estilo.ReadOnly = True
        TableStyleDetalle.GridColumnStyles.Add(estilo)


        'tcash
        estilo = New DataGridTextBoxColumn
        estilo.MappingName = "tcash"
        estilo.HeaderText = "tcash"
        estilo.Width = 100
        estilo.ReadOnly = True
        TableStyleDetalle.GridColumnStyles.Add(estilo)

        'deposito
        estilo = New DataGridTextBoxColumn
        estilo.MappingName = "deposito"
        estilo.HeaderText = "deposito"
        estilo.Width = 100
        estilo.ReadOnly = True
        TableStyleDetalle.GridColumnStyles.Add(estilo)

        'retencion
        estilo = New DataGridTextBoxColumn
        estilo.MappingName = "retencion"
        estilo.HeaderText = "retencion"
        estilo.Width = 100
        estilo.ReadOnly = True
        TableStyleDetalle.GridColumnStyles.Add(estilo)


        'retsistema
        estilo = New DataGridTextBoxColumn
        estilo.MappingName = "retsistema"
        estilo.HeaderText = "retSistema"
        estilo.Width = 100
        estilo.ReadOnly = True
        TableStyleDetalle.GridColumnStyles.Add(estilo)

        'apagar
        estilo = New DataGridTextBoxColumn
        estilo.MappingName = "apagar"
        estilo.HeaderText = "apagar"
        estilo.Width = 100
        estilo.ReadOnly = True
        TableStyleDetalle.GridColumnStyles.Add(estilo)

        'arecuperar
        estilo = New DataGridTextBoxColumn
        estilo.MappingName = "arecuperar"
        estilo.HeaderText = "arecuperar"
        estilo.Width = 100
        estilo.ReadOnly = True
        TableStyleDetalle.GridColumnStyles.Add(estilo)

        'nopag
        estilo = New DataGridTextBoxColumn
        ' `nopag` is given 140 pixels, the same width as the name columns, while most other text
        ' columns get 100.
        estilo.MappingName = "nopag"
        estilo.HeaderText = "nopag"
        estilo.Width = 140
        estilo.ReadOnly = True
        TableStyleDetalle.GridColumnStyles.Add(estilo)

        'anho
        estilo = New DataGridTextBoxColumn
        estilo.MappingName = "anho"
        estilo.HeaderText = "anho"
        estilo.Width = 60
        estilo.ReadOnly = True
        TableStyleDetalle.GridColumnStyles.Add(estilo)

        'mes
        estilo = New DataGridTextBoxColumn
        estilo.MappingName = "mes"
        estilo.HeaderText = "mes"
        ' `mes` at 30 pixels and `activo` at 20 are the narrowest columns, enough only for very
        ' short values.
        estilo.Width = 30
        estilo.ReadOnly = True
        TableStyleDetalle.GridColumnStyles.Add(estilo)

        'Activo
        estilo = New DataGridTextBoxColumn
        estilo.MappingName = "activo"
        estilo.HeaderText = "activo"
        estilo.Width = 20
        estilo.ReadOnly = True
        TableStyleDetalle.GridColumnStyles.Add(estilo)

        'Nro Remision
        estilo = New DataGridTextBoxColumn
        estilo.MappingName = "nroremision"
        estilo.HeaderText = "nroremision"
        estilo.Width = 80
        estilo.ReadOnly = True
        TableStyleDetalle.GridColumnStyles.Add(estilo)

        'Multa
        estilo = New DataGridTextBoxColumn
        estilo.MappingName = "multa"
        estilo.HeaderText = "multa"
        estilo.Width = 80
        estilo.ReadOnly = True
        TableStyleDetalle.GridColumnStyles.Add(estilo)


        'CHEQUES DETALLES
        Dim estilo1CH As DataGridBoolColumn
        ' The six cheque flags are shown last, matching their place at the end of `dtDetalle`.
        ' Their widths (40, 43, 45) vary with the length of their header text, and the two
        ' variables alternate between them.
        estilo1CH = New DataGridBoolColumn
        estilo1CH.MappingName = "DB"
        estilo1CH.HeaderText = "DB"
        estilo1CH.Width = 40
        estilo1CH.Alignment = HorizontalAlignment.Center
        estilo1CH.ReadOnly = False
        TableStyleDetalle.GridColumnStyles.Add(estilo1CH)

        Dim estilo0CH As DataGridBoolColumn
        estilo0CH = New DataGridBoolColumn
        estilo0CH.MappingName = "MNPDA"
        estilo0CH.HeaderText = "MNPDA"
        estilo0CH.Width = 43
        estilo0CH.Alignment = HorizontalAlignment.Center
        estilo0CH.ReadOnly = False
        TableStyleDetalle.GridColumnStyles.Add(estilo0CH)

        estilo1CH = New DataGridBoolColumn
        estilo1CH.MappingName = "CHEMI"
        estilo1CH.HeaderText = "CHEMI"
        estilo1CH.Width = 45
        estilo1CH.Alignment = HorizontalAlignment.Center
        estilo1CH.ReadOnly = False
        TableStyleDetalle.GridColumnStyles.Add(estilo1CH)

        estilo0CH = New DataGridBoolColumn
        estilo0CH.MappingName = "CHPDA"
        estilo0CH.HeaderText = "CHPDA"
        estilo0CH.Width = 45
        estilo0CH.Alignment = HorizontalAlignment.Center
        estilo0CH.ReadOnly = False
        TableStyleDetalle.GridColumnStyles.Add(estilo0CH)

        estilo1CH = New DataGridBoolColumn
        estilo1CH.MappingName = "DBSU"
        estilo1CH.HeaderText = "DBSU"
        estilo1CH.Width = 40
        estilo1CH.Alignment = HorizontalAlignment.Center
        estilo1CH.ReadOnly = False
        TableStyleDetalle.GridColumnStyles.Add(estilo1CH)

        estilo0CH = New DataGridBoolColumn
        estilo0CH.MappingName = "REC"
        estilo0CH.HeaderText = "REC"
        estilo0CH.Width = 40
        estilo0CH.Alignment = HorizontalAlignment.Center
        estilo0CH.ReadOnly = False
        TableStyleDetalle.GridColumnStyles.Add(estilo0CH)


        ' Read-only at grid level applies on top of the table style's own ReadOnly setting.
        dgdetalle.ReadOnly = True
        ' The collection is cleared first because the grid's table-style collection rejects a
        ' second style with the same MappingName. Without the Clear, the second call from
        ' `EliminarLinea` would throw an ArgumentException.
        dgdetalle.TableStyles.Clear()
        dgdetalle.TableStyles.Add(TableStyleDetalle)
        ' Sorting is enabled on the grid as well as on the style. Because the data columns are
        ' strings, the sort order is textual.
        dgdetalle.AllowSorting = True

    End Sub

    ''' <summary>
    ''' After a Yes/No confirmation, deletes the row whose 1-based number is in `linea`, renumbers
    ''' `Lin`, then rebuilds the style and rebinds the grid. When `linea` is negative, nothing is
    ''' deleted, but the rebuild and rebind at the end still run.
    ''' </summary>
    Private Sub EliminarLinea()
        Dim pos As Integer
        ' A `linea` of 0 passes this check. It makes `pos` equal -1, and `Rows(-1)` throws, which
        ' the Catch turns into the "Seleccione una Linea!" message. So 0 behaves as "no row
        ' selected".
        If linea >= 0 Then


            Dim e As Integer = 0

            If MsgBox("Desea eliminar esta fila del detalle?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Extracto Cuenta") = MsgBoxResult.Yes Then
                '' Tabla Tempora de Extracto de Cuentas
                Dim dtsDetalle As New DataSet
                ' For example, `linea` = 3 gives `pos` = 2, the third row. `linea` is reset to 0
                ' before the delete, so a repeat call without a new selection takes the -1 path
                ' above.
                pos = linea - 1
                linea = 0
                Try
                    ' `Delete` on a row added since the last AcceptChanges removes it from Rows at
                    ' once. On a row that was already accepted, it only marks the row Deleted, and
                    ' the row is still counted in Rows.
                    dtDetalle.Rows(pos).Delete()
                Catch ex As Exception
                    Mensajes("Seleccione una Linea!")
                End Try
                ' `estadoDetalle` is reset to 0 whether the delete succeeded or the Catch ran.
                estadoDetalle = 0

                ' Renumbers from 1 in row order. With four rows and the third removed, the
                ' remaining rows get `Lin` 1, 2, 3, and the former fourth row becomes 3.
                For e = 0 To dtDetalle.Rows.Count() - 1
                    dtDetalle.Rows(e).Item("Lin") = e + 1
                Next
            Else
                ' On a "No" answer, only the grid's row highlight is cleared; `linea` keeps its
                ' value for the next attempt.
                dgdetalle.UnSelect(dgdetalle.CurrentRowIndex)
            End If
        End If

        ' This runs on every path, including a negative `linea` and a "No" answer. The Clear
        ' inside `MakeStyleDetalle` is what keeps these repeated calls from failing.
        MakeStyleDetalle()
        ' If rows remain, the grid is rebound and the current cell moves to the last row, column
        ' 0; with 5 rows that is row index 4. If the table is empty, the styles are dropped and
        ' the grid is unbound, so it shows nothing.
        If dtDetalle.Rows.Count <> 0 Then

            dgdetalle.DataSource = dtDetalle
            Dim i As Integer = dtDetalle.Rows.Count - 1
            Dim fila As New DataGridCell(i, 0)
            dgdetalle.CurrentCell = fila
        Else
            dgdetalle.TableStyles.Clear()
            dgdetalle.DataSource = Nothing
        End If

    End Sub


    ''' <summary>
    ''' Swaps the stacking order of two overlapping control pairs so that `Volcar1` and `Borrar1`
    ''' sit in front of `Volcar2` and `Borrar2`. It then moves the input focus and changes no table
    ''' data.
    ''' </summary>
    Public Sub AgregarNuevoDetalle()

        Volcar1.BringToFront()
        Volcar2.SendToBack()
        Borrar1.BringToFront()
        Borrar2.SendToBack()
        ' Focus goes to `TextBox2` when `cmdGrabar` is enabled, and otherwise to `cmdNuevo`.
        If cmdGrabar.Enabled = True Then
            TextBox2.Focus()
        Else
            cmdNuevo.Focus()
        End If


    End Sub
    ''' <summary>
    ''' Runs `MakeDataSetServicioFennobex` on a new `PlanillaServicioFennobex` instance, which is
    ''' not kept after the call. It then rebinds `dgdetalle` to `dtDetalle` the same way the end of
    ''' `EliminarLinea` does, and finishes with `AgregarNuevoDetalle` to reset the buttons and
    ''' focus.
    ''' </summary>
    Public Sub AgregarDetalle()

        Dim dts As New PlanillaServicioFennobex
        dts.MakeDataSetServicioFennobex()

        ' Unlike `EliminarLinea`, this does not call `MakeStyleDetalle` first. If an earlier empty
        ' table cleared the styles, the grid binds with its default columns, one per table column,
        ' until `MakeStyleDetalle` runs again.
        If dtDetalle.Rows.Count <> 0 Then
            dgdetalle.DataSource = dtDetalle
            Dim i As Integer = dtDetalle.Rows.Count - 1
            Dim fila As New DataGridCell(i, 0)
            ' With, say, 3 rows, the cursor lands on row index 2, column 0, the most recently
            ' appended row.
            dgdetalle.CurrentCell = fila
        Else
            ' An empty table leaves the grid with no style and no data source, so that same
            ' default-column case applies after the next bind.
            dgdetalle.TableStyles.Clear()
            dgdetalle.DataSource = Nothing
        End If
        ' This call is made on both branches, so the button order and focus are reset even when
        ' the table is empty.
        AgregarNuevoDetalle()
    End Sub

#End Region


End Class
End Namespace
