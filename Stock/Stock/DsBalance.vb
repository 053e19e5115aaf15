' Strongly typed DataSet members: a detail table that can drop rows and describe itself as an XML
' schema type, and a header row that exposes thirty-four string cells as properties.
' GetTypedTableSchema builds a complex type made of wildcards for XML Schema and diffgram content,
' tags it with the dataset namespace and the table type name, and makes sure the dataset's own
' schema is registered in the caller's schema set. It adds that schema unless a byte comparison
' accepts an existing schema under the same target namespace. Each CabeceraRow caches its owning
' table when it is built, and every Campo property uses that cached table to find its column.
' Getters turn DBNull cast failures into StrongTypingException, and setters write straight through
' the row indexer.
Namespace Stock
Partial Public Class DsBalance
    Inherits Global.System.Data.DataSet
    
    Partial Public Class DetalleDataTable
        Inherits Global.System.Data.TypedTableBase(Of DetalleRow)
        
        ''' <summary>
        ''' Rows.Remove detaches the row from the collection instead of marking it Deleted, so
        ''' unlike row.Delete it leaves no pending deletion for a later update to send to a data
        ''' source.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub RemoveDetalleRow(ByVal row As DetalleRow)
            Me.Rows.Remove(row)
        End Sub
        
        ''' <summary>
        ''' Shared, so no table instance is needed; it returns the same complex type on both exit
        ''' paths, and the only side effect is adding the dataset schema to xs when no existing
        ''' schema with that target namespace is accepted as matching.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            ' The type gets two attributes and a sequence of two wildcards, rather than the
            ' table's real column layout.
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            ' A whole DsBalance is built on every call only to read its Namespace and its
            ' serializable schema.
            Dim ds As DsBalance = New DsBalance()
            ' The first wildcard accepts zero to unbounded XML Schema elements, since
            ' XmlSchemaParticle treats Decimal.MaxValue as unbounded; Lax validates an element
            ' only when a declaration for it is known.
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            ' MaxOccurs is left at its default of 1, so together with MinOccurs 1 exactly one
            ' diffgram element is required after the schema elements.
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            ' Fixed attribute values let a consumer of the type read back which dataset namespace
            ' and which table class it describes.
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute1.Name = "namespace"
            attribute1.FixedValue = ds.Namespace
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "DetalleDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            ' This schema is the one compared against xs below and, if none is accepted, added to
            ' it.
            Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            ' When xs has no schema under this target namespace, the comparison is skipped and
            ' control goes straight to the Add at the end.
            If xs.Contains(dsSchema.TargetNamespace) Then
                ' s1 is written once with the dataset schema; s2 is refilled for each candidate so
                ' both serializations can be compared as raw bytes.
                Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Try
                    Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                    dsSchema.Write(s1)
                    ' Several schemas can share one target namespace, so every one of them is
                    ' checked in turn until one is accepted.
                    Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                    Do While schemas.MoveNext
                        schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                        ' Truncating s2 drops the bytes of the previous candidate, so its length
                        ' reflects only the schema written next.
                        s2.SetLength(0)
                        schema.Write(s2)
                        ' Different lengths skip the candidate without reading any bytes; for
                        ' example, 1200 bytes against 1180 moves straight on to the next schema.
                        If (s1.Length = s2.Length) Then
                            ' Both positions are rewound because the Write calls left them at the
                            ' end of each stream.
                            s1.Position = 0
                            s2.Position = 0
                            
                            ' Each test reads one byte from each stream and advances both; for two
                            ' equal 3-byte streams the loop runs three times and stops with
                            ' s1.Position at 3, its length.
                            Do While ((s1.Position <> s1.Length)  _
                                        AndAlso (s1.ReadByte = s2.ReadByte))
                                
                                
                            Loop
                            ' Reaching the end of s1 accepts the candidate, and returning here
                            ' leaves xs unchanged, so repeated calls against one schema set don't
                            ' register the dataset schema again.
                            If (s1.Position = s1.Length) Then
                                Return type
                            End If
                        End If
                        
                    Loop
                Finally
                    ' The Finally closes both streams whether a match returned early, no match was
                    ' found, or a Write threw.
                    If (Not (s1) Is Nothing) Then
                        s1.Close
                    End If
                    If (Not (s2) Is Nothing) Then
                        s2.Close
                    End If
                End Try
            End If
            ' Reached when the namespace is absent or no candidate was accepted; the dataset
            ' schema then joins xs before the type is returned.
            xs.Add(dsSchema)
            Return type
        End Function
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class CabeceraRow
        Inherits Global.System.Data.DataRow
        
        ''' <summary>
        ''' Friend, so only code in this assembly builds rows directly; the DataRowBuilder comes
        ''' from the owning table when it creates a row.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            ' Caching the table as CabeceraDataTable lets every property reach its column without
            ' recasting Me.Table; if the row belongs to any other table type, this cast throws.
            Me.tableCabecera = CType(Me.Table,CabeceraDataTable)
        End Sub
        
        ''' <summary>
        ''' All Campo properties share this shape: the getter converts the stored cell to String and
        ''' the setter writes through the row indexer using the cached table's column member.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Campo1() As String
            Get
                ' A DBNull cell cannot be converted to String, so the conversion throws
                ' InvalidCastException, which the Catch turns into a typed error.
                Try 
                    Return CType(Me(Me.tableCabecera.Campo1Column),String)
                Catch e As Global.System.InvalidCastException
                    ' The original cast exception is kept as the inner exception, so the low-level
                    ' conversion detail survives the rethrow.
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'Campo1' de la tabla 'Cabecera' es DBNull.", e)
                End Try
            End Get
            Set
                ' Writing through the indexer raises the table's ColumnChanging and ColumnChanged
                ' events and applies the column's constraints.
                Me(Me.tableCabecera.Campo1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Campo2() As String
            Get
                Try 
                    ' The indexer reads the Default version: the proposed value while an edit is
                    ' open, otherwise the current value.
                    Return CType(Me(Me.tableCabecera.Campo2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'Campo2' de la tabla 'Cabecera' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCabecera.Campo2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Campo3() As String
            Get
                Try 
                    ' A deleted row throws DeletedRowInaccessibleException on read; only
                    ' InvalidCastException is caught, so that error passes through unwrapped.
                    Return CType(Me(Me.tableCabecera.Campo3Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'Campo3' de la tabla 'Cabecera' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCabecera.Campo3Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Campo4() As String
            Get
                Try 
                    Return CType(Me(Me.tableCabecera.Campo4Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'Campo4' de la tabla 'Cabecera' es DBNull.", e)
                End Try
            End Get
            Set
                ' Setting a value on an Unchanged attached row moves it to Modified, while an
                ' Added row stays Added.
                Me(Me.tableCabecera.Campo4Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Campo5() As String
            Get
                Try 
                    Return CType(Me(Me.tableCabecera.Campo5Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'Campo5' de la tabla 'Cabecera' es DBNull.", e)
                End Try
            End Get
            Set
                ' Between BeginEdit and EndEdit the assigned value stays proposed until EndEdit
                ' commits it or CancelEdit discards it.
                Me(Me.tableCabecera.Campo5Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Campo6() As String
            Get
                Try 
                    Return CType(Me(Me.tableCabecera.Campo6Column),String)
                Catch e As Global.System.InvalidCastException
                    ' The message names the column and the table, so it has to be kept in step if
                    ' either is renamed.
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'Campo6' de la tabla 'Cabecera' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCabecera.Campo6Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Campo7() As String
            Get
                Try 
                    ' A non-null value of another type converts rather than failing; for example,
                    ' an Integer 7 comes back as "7".
                    Return CType(Me(Me.tableCabecera.Campo7Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'Campo7' de la tabla 'Cabecera' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCabecera.Campo7Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Campo8() As String
            Get
                Try 
                    Return CType(Me(Me.tableCabecera.Campo8Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'Campo8' de la tabla 'Cabecera' es DBNull.", e)
                End Try
            End Get
            Set
                ' If the column sets a MaxLength, a longer string is rejected with
                ' ArgumentException before the row changes.
                Me(Me.tableCabecera.Campo8Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Campo9() As String
            Get
                Try 
                    ' An empty string stored in the cell comes back as an empty string, so only
                    ' DBNull raises the typed error.
                    Return CType(Me(Me.tableCabecera.Campo9Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'Campo9' de la tabla 'Cabecera' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCabecera.Campo9Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Campo10() As String
            Get
                Try 
                    Return CType(Me(Me.tableCabecera.Campo10Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'Campo10' de la tabla 'Cabecera' es DBNull.", e)
                End Try
            End Get
            Set
                ' The setter does no trimming or conversion of its own; the value is stored as
                ' given, subject to the column's rules.
                Me(Me.tableCabecera.Campo10Column) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Values are not cached in the row object, so every read reflects the row's latest state.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Campo11() As String
            Get
                Try 
                    Return CType(Me(Me.tableCabecera.Campo11Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'Campo11' de la tabla 'Cabecera' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCabecera.Campo11Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Campo12() As String
            Get
                Try 
                    Return CType(Me(Me.tableCabecera.Campo12Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'Campo12' de la tabla 'Cabecera' es DBNull.", e)
                End Try
            End Get
            Set
                ' A ColumnChanging handler sees the proposed value and can throw to cancel the
                ' write; that exception propagates out of this setter.
                Me(Me.tableCabecera.Campo12Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Campo13() As String
            Get
                Try 
                    ' Callers can handle a null cell in any of these properties by catching the
                    ' single StrongTypingException type.
                    Return CType(Me(Me.tableCabecera.Campo13Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'Campo13' de la tabla 'Cabecera' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCabecera.Campo13Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Campo14() As String
            Get
                Try 
                    Return CType(Me(Me.tableCabecera.Campo14Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'Campo14' de la tabla 'Cabecera' es DBNull.", e)
                End Try
            End Get
            Set
                ' If the column's data type is not String, the column converts the text itself and
                ' throws ArgumentException when it cannot.
                Me(Me.tableCabecera.Campo14Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Campo15() As String
            Get
                Try 
                    ' Reading never returns Nothing for an empty cell; code that must tolerate
                    ' empty cells has to check for DBNull before reading.
                    Return CType(Me(Me.tableCabecera.Campo15Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'Campo15' de la tabla 'Cabecera' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCabecera.Campo15Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Campo16() As String
            Get
                Try 
                    Return CType(Me(Me.tableCabecera.Campo16Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'Campo16' de la tabla 'Cabecera' es DBNull.", e)
                End Try
            End Get
            Set
                ' Each assignment costs one indexer write plus its change events, so bulk loads
                ' that set many Campo properties raise that many event pairs.
                Me(Me.tableCabecera.Campo16Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Campo17() As String
            Get
                Try 
                    ' The cast happens only after the indexer lookup succeeds, so a missing column
                    ' and a null cell fail with different exceptions.
                    Return CType(Me(Me.tableCabecera.Campo17Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'Campo17' de la tabla 'Cabecera' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCabecera.Campo17Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Campo18() As String
            Get
                Try 
                    Return CType(Me(Me.tableCabecera.Campo18Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'Campo18' de la tabla 'Cabecera' es DBNull.", e)
                End Try
            End Get
            Set
                ' A write to a detached row changes only that row's values; nothing reaches the
                ' table until the row is added.
                Me(Me.tableCabecera.Campo18Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Campo19() As String
            Get
                Try 
                    ' The Try covers only this conversion; setters have no handler, so their
                    ' errors reach the caller unchanged.
                    Return CType(Me(Me.tableCabecera.Campo19Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'Campo19' de la tabla 'Cabecera' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCabecera.Campo19Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Campo20() As String
            Get
                Try 
                    Return CType(Me(Me.tableCabecera.Campo20Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'Campo20' de la tabla 'Cabecera' es DBNull.", e)
                End Try
            End Get
            Set
                ' Writing this column while the row's table enforces a unique or foreign key
                ' constraint can throw from the indexer when the new value conflicts.
                Me(Me.tableCabecera.Campo20Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Campo21() As String
            Get
                Try 
                    ' Reading inside an open edit returns the proposed text, even before EndEdit
                    ' commits it.
                    Return CType(Me(Me.tableCabecera.Campo21Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'Campo21' de la tabla 'Cabecera' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCabecera.Campo21Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Campo22() As String
            Get
                Try 
                    Return CType(Me(Me.tableCabecera.Campo22Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'Campo22' de la tabla 'Cabecera' es DBNull.", e)
                End Try
            End Get
            Set
                ' The change is recorded in the row's version history, so RejectChanges can
                ' restore the previous value while the row is still tracked.
                Me(Me.tableCabecera.Campo22Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Campo23() As String
            Get
                Try 
                    ' The wrapped exception tells callers which column was null, which a bare cast
                    ' error would not.
                    Return CType(Me(Me.tableCabecera.Campo23Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'Campo23' de la tabla 'Cabecera' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCabecera.Campo23Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Campo24() As String
            Get
                Try 
                    Return CType(Me(Me.tableCabecera.Campo24Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'Campo24' de la tabla 'Cabecera' es DBNull.", e)
                End Try
            End Get
            Set
                ' Nothing from the caller is passed to the indexer as it is; this setter adds no
                ' null handling of its own.
                Me(Me.tableCabecera.Campo24Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Campo25() As String
            Get
                Try 
                    ' Because the getter throws on null, data binding or reflection that reads
                    ' every property fails on the first null cell it meets.
                    Return CType(Me(Me.tableCabecera.Campo25Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'Campo25' de la tabla 'Cabecera' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCabecera.Campo25Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Campo26() As String
            Get
                Try 
                    Return CType(Me(Me.tableCabecera.Campo26Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'Campo26' de la tabla 'Cabecera' es DBNull.", e)
                End Try
            End Get
            Set
                ' Assignments are not batched; each one is visible to other readers of the row at
                ' once unless an edit is open.
                Me(Me.tableCabecera.Campo26Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Campo27() As String
            Get
                Try 
                    ' As with the other getters, the cached table reference is used, so a row
                    ' never looks up a column on a different table.
                    Return CType(Me(Me.tableCabecera.Campo27Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'Campo27' de la tabla 'Cabecera' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCabecera.Campo27Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Campo28() As String
            Get
                Try 
                    Return CType(Me(Me.tableCabecera.Campo28Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'Campo28' de la tabla 'Cabecera' es DBNull.", e)
                End Try
            End Get
            Set
                ' Raising events from this setter means handlers on the table can run arbitrary
                ' code during the assignment.
                Me(Me.tableCabecera.Campo28Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Campo29() As String
            Get
                Try 
                    ' For a row whose cell holds a plain string, this getter returns it with no
                    ' copying or formatting beyond the conversion.
                    Return CType(Me(Me.tableCabecera.Campo29Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'Campo29' de la tabla 'Cabecera' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCabecera.Campo29Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Campo30() As String
            Get
                Try 
                    Return CType(Me(Me.tableCabecera.Campo30Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'Campo30' de la tabla 'Cabecera' es DBNull.", e)
                End Try
            End Get
            Set
                ' The column lookup uses the same cached table set in the constructor, so all
                ' setters write to the same table the row was built for.
                Me(Me.tableCabecera.Campo30Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Campo31() As String
            Get
                Try 
                    ' If several nulls exist in one row, the first property read determines which
                    ' column's name appears in the error.
                    Return CType(Me(Me.tableCabecera.Campo31Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'Campo31' de la tabla 'Cabecera' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCabecera.Campo31Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Campo32() As String
            Get
                Try 
                    Return CType(Me(Me.tableCabecera.Campo32Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'Campo32' de la tabla 'Cabecera' es DBNull.", e)
                End Try
            End Get
            Set
                ' After AcceptChanges a later write here makes the row Modified again, starting a
                ' new original value.
                Me(Me.tableCabecera.Campo32Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Campo33() As String
            Get
                Try 
                    ' Reading a row from a table that has since been cleared still goes through
                    ' this cast, so removal errors surface from the indexer rather than the Catch.
                    Return CType(Me(Me.tableCabecera.Campo33Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'Campo33' de la tabla 'Cabecera' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCabecera.Campo33Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Campo34() As String
            Get
                Try 
                    Return CType(Me(Me.tableCabecera.Campo34Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'Campo34' de la tabla 'Cabecera' es DBNull.", e)
                End Try
            End Get
            Set
                ' This is the last column setter; like the others it returns nothing and signals
                ' failure only by throwing.
                Me(Me.tableCabecera.Campo34Column) = value
            End Set
        End Property
        
    End Class
    
End Class
End Namespace
