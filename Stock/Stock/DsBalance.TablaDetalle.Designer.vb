Option Strict Off
Option Explicit On

Namespace Stock
Partial Public Class DsBalance
    Inherits Global.System.Data.DataSet
    
    Partial Public Class DetalleDataTable
        Inherits Global.System.Data.TypedTableBase(Of DetalleRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property NUMERO40Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnNUMERO40
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
         Global.System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As DetalleRow
            Get
                Return CType(Me.Rows(index),DetalleRow)
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Sub AddDetalleRow(ByVal row As DetalleRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Function AddDetalleRow( _
                    ByVal Campo1 As String,  _
                    ByVal Campo2 As String,  _
                    ByVal Campo3 As String,  _
                    ByVal Campo4 As String,  _
                    ByVal Campo5 As String,  _
                    ByVal Campo6 As String,  _
                    ByVal Campo7 As String,  _
                    ByVal Campo8 As String,  _
                    ByVal Campo9 As String,  _
                    ByVal Campo10 As String,  _
                    ByVal Campo11 As String,  _
                    ByVal Campo12 As String,  _
                    ByVal Campo13 As String,  _
                    ByVal Campo14 As String,  _
                    ByVal Campo15 As String,  _
                    ByVal Campo16 As String,  _
                    ByVal Campo17 As String,  _
                    ByVal Campo18 As String,  _
                    ByVal Campo19 As String,  _
                    ByVal Campo20 As String,  _
                    ByVal Campo21 As String,  _
                    ByVal Campo22 As String,  _
                    ByVal Campo23 As String,  _
                    ByVal Campo24 As String,  _
                    ByVal Campo25 As String,  _
                    ByVal Campo26 As String,  _
                    ByVal Campo27 As String,  _
                    ByVal Campo28 As String,  _
                    ByVal Campo29 As String,  _
                    ByVal Campo30 As String,  _
                    ByVal Numero1 As Decimal,  _
                    ByVal Numero2 As Decimal,  _
                    ByVal Numero3 As Decimal,  _
                    ByVal Numero4 As Decimal,  _
                    ByVal Numero5 As Decimal,  _
                    ByVal Numero6 As Decimal,  _
                    ByVal Numero7 As Decimal,  _
                    ByVal Numero8 As Decimal,  _
                    ByVal Numero9 As Decimal,  _
                    ByVal Numero10 As Decimal,  _
                    ByVal Numero11 As Decimal,  _
                    ByVal Numero12 As Decimal,  _
                    ByVal Numero13 As Decimal,  _
                    ByVal Numero14 As Decimal,  _
                    ByVal Numero15 As Decimal,  _
                    ByVal Numero16 As Decimal,  _
                    ByVal Numero17 As Decimal,  _
                    ByVal Numero18 As Decimal,  _
                    ByVal Numero19 As Decimal,  _
                    ByVal Numero20 As Decimal,  _
                    ByVal Numero21 As Decimal,  _
                    ByVal Numero22 As Decimal,  _
                    ByVal Numero23 As Decimal,  _
                    ByVal Numero24 As Decimal,  _
                    ByVal Numero25 As Decimal,  _
                    ByVal Numero26 As Decimal,  _
                    ByVal Numero27 As Decimal,  _
                    ByVal Numero28 As Decimal,  _
                    ByVal Numero29 As Decimal,  _
                    ByVal Numero30 As Decimal,  _
                    ByVal Imagen1() As Byte,  _
                    ByVal Imagen2() As Byte,  _
                    ByVal Check1 As Boolean,  _
                    ByVal NUMERO31 As Decimal,  _
                    ByVal NUMERO32 As Decimal,  _
                    ByVal NUMERO33 As Decimal,  _
                    ByVal NUMERO34 As Decimal,  _
                    ByVal NUMERO35 As Decimal,  _
                    ByVal MUMERO36 As Decimal,  _
                    ByVal NUMERO37 As Decimal,  _
                    ByVal NUMERO38 As Decimal,  _
                    ByVal NUMERO39 As Decimal,  _
                    ByVal NUMERO40 As Decimal) As DetalleRow
            Dim rowDetalleRow As DetalleRow = CType(Me.NewRow,DetalleRow)
            Dim columnValuesArray() As Object = New Object() {Campo1, Campo2, Campo3, Campo4, Campo5, Campo6, Campo7, Campo8, Campo9, Campo10, Campo11, Campo12, Campo13, Campo14, Campo15, Campo16, Campo17, Campo18, Campo19, Campo20, Campo21, Campo22, Campo23, Campo24, Campo25, Campo26, Campo27, Campo28, Campo29, Campo30, Numero1, Numero2, Numero3, Numero4, Numero5, Numero6, Numero7, Numero8, Numero9, Numero10, Numero11, Numero12, Numero13, Numero14, Numero15, Numero16, Numero17, Numero18, Numero19, Numero20, Numero21, Numero22, Numero23, Numero24, Numero25, Numero26, Numero27, Numero28, Numero29, Numero30, Imagen1, Imagen2, Check1, NUMERO31, NUMERO32, NUMERO33, NUMERO34, NUMERO35, MUMERO36, NUMERO37, NUMERO38, NUMERO39, NUMERO40}
            rowDetalleRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowDetalleRow)
            Return rowDetalleRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As DetalleDataTable = CType(MyBase.Clone,DetalleDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New DetalleDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnCampo1 = MyBase.Columns("Campo1")
            Me.columnCampo2 = MyBase.Columns("Campo2")
            Me.columnCampo3 = MyBase.Columns("Campo3")
            Me.columnCampo4 = MyBase.Columns("Campo4")
            Me.columnCampo5 = MyBase.Columns("Campo5")
            Me.columnCampo6 = MyBase.Columns("Campo6")
            Me.columnCampo7 = MyBase.Columns("Campo7")
            Me.columnCampo8 = MyBase.Columns("Campo8")
            Me.columnCampo9 = MyBase.Columns("Campo9")
            Me.columnCampo10 = MyBase.Columns("Campo10")
            Me.columnCampo11 = MyBase.Columns("Campo11")
            Me.columnCampo12 = MyBase.Columns("Campo12")
            Me.columnCampo13 = MyBase.Columns("Campo13")
            Me.columnCampo14 = MyBase.Columns("Campo14")
            Me.columnCampo15 = MyBase.Columns("Campo15")
            Me.columnCampo16 = MyBase.Columns("Campo16")
            Me.columnCampo17 = MyBase.Columns("Campo17")
            Me.columnCampo18 = MyBase.Columns("Campo18")
            Me.columnCampo19 = MyBase.Columns("Campo19")
            Me.columnCampo20 = MyBase.Columns("Campo20")
            Me.columnCampo21 = MyBase.Columns("Campo21")
            Me.columnCampo22 = MyBase.Columns("Campo22")
            Me.columnCampo23 = MyBase.Columns("Campo23")
            Me.columnCampo24 = MyBase.Columns("Campo24")
            Me.columnCampo25 = MyBase.Columns("Campo25")
            Me.columnCampo26 = MyBase.Columns("Campo26")
            Me.columnCampo27 = MyBase.Columns("Campo27")
            Me.columnCampo28 = MyBase.Columns("Campo28")
            Me.columnCampo29 = MyBase.Columns("Campo29")
            Me.columnCampo30 = MyBase.Columns("Campo30")
            Me.columnNumero1 = MyBase.Columns("Numero1")
            Me.columnNumero2 = MyBase.Columns("Numero2")
            Me.columnNumero3 = MyBase.Columns("Numero3")
            Me.columnNumero4 = MyBase.Columns("Numero4")
            Me.columnNumero5 = MyBase.Columns("Numero5")
            Me.columnNumero6 = MyBase.Columns("Numero6")
            Me.columnNumero7 = MyBase.Columns("Numero7")
            Me.columnNumero8 = MyBase.Columns("Numero8")
            Me.columnNumero9 = MyBase.Columns("Numero9")
            Me.columnNumero10 = MyBase.Columns("Numero10")
            Me.columnNumero11 = MyBase.Columns("Numero11")
            Me.columnNumero12 = MyBase.Columns("Numero12")
            Me.columnNumero13 = MyBase.Columns("Numero13")
            Me.columnNumero14 = MyBase.Columns("Numero14")
            Me.columnNumero15 = MyBase.Columns("Numero15")
            Me.columnNumero16 = MyBase.Columns("Numero16")
            Me.columnNumero17 = MyBase.Columns("Numero17")
            Me.columnNumero18 = MyBase.Columns("Numero18")
            Me.columnNumero19 = MyBase.Columns("Numero19")
            Me.columnNumero20 = MyBase.Columns("Numero20")
            Me.columnNumero21 = MyBase.Columns("Numero21")
            Me.columnNumero22 = MyBase.Columns("Numero22")
            Me.columnNumero23 = MyBase.Columns("Numero23")
            Me.columnNumero24 = MyBase.Columns("Numero24")
            Me.columnNumero25 = MyBase.Columns("Numero25")
            Me.columnNumero26 = MyBase.Columns("Numero26")
            Me.columnNumero27 = MyBase.Columns("Numero27")
            Me.columnNumero28 = MyBase.Columns("Numero28")
            Me.columnNumero29 = MyBase.Columns("Numero29")
            Me.columnNumero30 = MyBase.Columns("Numero30")
            Me.columnImagen1 = MyBase.Columns("Imagen1")
            Me.columnImagen2 = MyBase.Columns("Imagen2")
            Me.columnCheck1 = MyBase.Columns("Check1")
            Me.columnNUMERO31 = MyBase.Columns("NUMERO31")
            Me.columnNUMERO32 = MyBase.Columns("NUMERO32")
            Me.columnNUMERO33 = MyBase.Columns("NUMERO33")
            Me.columnNUMERO34 = MyBase.Columns("NUMERO34")
            Me.columnNUMERO35 = MyBase.Columns("NUMERO35")
            Me.columnMUMERO36 = MyBase.Columns("MUMERO36")
            Me.columnNUMERO37 = MyBase.Columns("NUMERO37")
            Me.columnNUMERO38 = MyBase.Columns("NUMERO38")
            Me.columnNUMERO39 = MyBase.Columns("NUMERO39")
            Me.columnNUMERO40 = MyBase.Columns("NUMERO40")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Private Sub InitClass()
            Me.columnCampo1 = New Global.System.Data.DataColumn("Campo1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo1)
            Me.columnCampo2 = New Global.System.Data.DataColumn("Campo2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo2)
            Me.columnCampo3 = New Global.System.Data.DataColumn("Campo3", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo3)
            Me.columnCampo4 = New Global.System.Data.DataColumn("Campo4", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo4)
            Me.columnCampo5 = New Global.System.Data.DataColumn("Campo5", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo5)
            Me.columnCampo6 = New Global.System.Data.DataColumn("Campo6", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo6)
            Me.columnCampo7 = New Global.System.Data.DataColumn("Campo7", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo7)
            Me.columnCampo8 = New Global.System.Data.DataColumn("Campo8", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo8)
            Me.columnCampo9 = New Global.System.Data.DataColumn("Campo9", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo9)
            Me.columnCampo10 = New Global.System.Data.DataColumn("Campo10", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo10)
            Me.columnCampo11 = New Global.System.Data.DataColumn("Campo11", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo11)
            Me.columnCampo12 = New Global.System.Data.DataColumn("Campo12", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo12)
            Me.columnCampo13 = New Global.System.Data.DataColumn("Campo13", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo13)
            Me.columnCampo14 = New Global.System.Data.DataColumn("Campo14", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo14)
            Me.columnCampo15 = New Global.System.Data.DataColumn("Campo15", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo15)
            Me.columnCampo16 = New Global.System.Data.DataColumn("Campo16", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo16)
            Me.columnCampo17 = New Global.System.Data.DataColumn("Campo17", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo17)
            Me.columnCampo18 = New Global.System.Data.DataColumn("Campo18", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo18)
            Me.columnCampo19 = New Global.System.Data.DataColumn("Campo19", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo19)
            Me.columnCampo20 = New Global.System.Data.DataColumn("Campo20", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo20)
            Me.columnCampo21 = New Global.System.Data.DataColumn("Campo21", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo21)
            Me.columnCampo22 = New Global.System.Data.DataColumn("Campo22", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo22)
            Me.columnCampo23 = New Global.System.Data.DataColumn("Campo23", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo23)
            Me.columnCampo24 = New Global.System.Data.DataColumn("Campo24", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo24)
            Me.columnCampo25 = New Global.System.Data.DataColumn("Campo25", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo25)
            Me.columnCampo26 = New Global.System.Data.DataColumn("Campo26", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo26)
            Me.columnCampo27 = New Global.System.Data.DataColumn("Campo27", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo27)
            Me.columnCampo28 = New Global.System.Data.DataColumn("Campo28", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo28)
            Me.columnCampo29 = New Global.System.Data.DataColumn("Campo29", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo29)
            Me.columnCampo30 = New Global.System.Data.DataColumn("Campo30", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo30)
            Me.columnNumero1 = New Global.System.Data.DataColumn("Numero1", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNumero1)
            Me.columnNumero2 = New Global.System.Data.DataColumn("Numero2", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNumero2)
            Me.columnNumero3 = New Global.System.Data.DataColumn("Numero3", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNumero3)
            Me.columnNumero4 = New Global.System.Data.DataColumn("Numero4", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNumero4)
            Me.columnNumero5 = New Global.System.Data.DataColumn("Numero5", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNumero5)
            Me.columnNumero6 = New Global.System.Data.DataColumn("Numero6", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNumero6)
            Me.columnNumero7 = New Global.System.Data.DataColumn("Numero7", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNumero7)
            Me.columnNumero8 = New Global.System.Data.DataColumn("Numero8", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNumero8)
            Me.columnNumero9 = New Global.System.Data.DataColumn("Numero9", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNumero9)
            Me.columnNumero10 = New Global.System.Data.DataColumn("Numero10", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNumero10)
            Me.columnNumero11 = New Global.System.Data.DataColumn("Numero11", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNumero11)
            Me.columnNumero12 = New Global.System.Data.DataColumn("Numero12", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNumero12)
            Me.columnNumero13 = New Global.System.Data.DataColumn("Numero13", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNumero13)
            Me.columnNumero14 = New Global.System.Data.DataColumn("Numero14", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNumero14)
            Me.columnNumero15 = New Global.System.Data.DataColumn("Numero15", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNumero15)
            Me.columnNumero16 = New Global.System.Data.DataColumn("Numero16", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNumero16)
            Me.columnNumero17 = New Global.System.Data.DataColumn("Numero17", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNumero17)
            Me.columnNumero18 = New Global.System.Data.DataColumn("Numero18", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNumero18)
            Me.columnNumero19 = New Global.System.Data.DataColumn("Numero19", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNumero19)
            Me.columnNumero20 = New Global.System.Data.DataColumn("Numero20", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNumero20)
            Me.columnNumero21 = New Global.System.Data.DataColumn("Numero21", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNumero21)
            Me.columnNumero22 = New Global.System.Data.DataColumn("Numero22", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNumero22)
            Me.columnNumero23 = New Global.System.Data.DataColumn("Numero23", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNumero23)
            Me.columnNumero24 = New Global.System.Data.DataColumn("Numero24", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNumero24)
            Me.columnNumero25 = New Global.System.Data.DataColumn("Numero25", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNumero25)
            Me.columnNumero26 = New Global.System.Data.DataColumn("Numero26", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNumero26)
            Me.columnNumero27 = New Global.System.Data.DataColumn("Numero27", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNumero27)
            Me.columnNumero28 = New Global.System.Data.DataColumn("Numero28", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNumero28)
            Me.columnNumero29 = New Global.System.Data.DataColumn("Numero29", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNumero29)
            Me.columnNumero30 = New Global.System.Data.DataColumn("Numero30", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNumero30)
            Me.columnImagen1 = New Global.System.Data.DataColumn("Imagen1", GetType(Byte()), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnImagen1)
            Me.columnImagen2 = New Global.System.Data.DataColumn("Imagen2", GetType(Byte()), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnImagen2)
            Me.columnCheck1 = New Global.System.Data.DataColumn("Check1", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCheck1)
            Me.columnNUMERO31 = New Global.System.Data.DataColumn("NUMERO31", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNUMERO31)
            Me.columnNUMERO32 = New Global.System.Data.DataColumn("NUMERO32", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNUMERO32)
            Me.columnNUMERO33 = New Global.System.Data.DataColumn("NUMERO33", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNUMERO33)
            Me.columnNUMERO34 = New Global.System.Data.DataColumn("NUMERO34", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNUMERO34)
            Me.columnNUMERO35 = New Global.System.Data.DataColumn("NUMERO35", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNUMERO35)
            Me.columnMUMERO36 = New Global.System.Data.DataColumn("MUMERO36", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMUMERO36)
            Me.columnNUMERO37 = New Global.System.Data.DataColumn("NUMERO37", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNUMERO37)
            Me.columnNUMERO38 = New Global.System.Data.DataColumn("NUMERO38", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNUMERO38)
            Me.columnNUMERO39 = New Global.System.Data.DataColumn("NUMERO39", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNUMERO39)
            Me.columnNUMERO40 = New Global.System.Data.DataColumn("NUMERO40", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNUMERO40)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function NewDetalleRow() As DetalleRow
            Return CType(Me.NewRow,DetalleRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New DetalleRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(DetalleRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.DetalleRowChangedEvent) Is Nothing) Then
                RaiseEvent DetalleRowChanged(Me, New DetalleRowChangeEvent(CType(e.Row,DetalleRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.DetalleRowChangingEvent) Is Nothing) Then
                RaiseEvent DetalleRowChanging(Me, New DetalleRowChangeEvent(CType(e.Row,DetalleRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.DetalleRowDeletedEvent) Is Nothing) Then
                RaiseEvent DetalleRowDeleted(Me, New DetalleRowChangeEvent(CType(e.Row,DetalleRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.DetalleRowDeletingEvent) Is Nothing) Then
                RaiseEvent DetalleRowDeleting(Me, New DetalleRowChangeEvent(CType(e.Row,DetalleRow), e.Action))
            End If
        End Sub
        
    End Class
    
End Class
End Namespace
