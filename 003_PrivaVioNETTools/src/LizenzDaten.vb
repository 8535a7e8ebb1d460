''' <summary>
''' Holds licence data in memory as a typed ADO.NET DataSet with two tables: KundenDaten, with five
''' string columns and the date column GültigBis, and tblLizenzen, with two string columns, a date
''' column and two Boolean flags. Each table class creates its columns, caches them in fields and
''' hands out typed rows whose properties cast the raw cell values. The set and its tables keep
''' these cached fields in step through InitVars, which re-reads tables and columns by name after
''' cloning, deserialization and any table removal. The binary, XML and designer serialization hooks
''' rebuild the typed tables from a stored schema before any data is loaded.
''' </summary>
<System.Serializable(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.ComponentModel.ToolboxItem(true),  _
 System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedDataSetSchema"),  _
 System.Xml.Serialization.XmlRootAttribute("LizenzDaten"),  _
 System.ComponentModel.Design.HelpKeywordAttribute("vs.data.DataSet"),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
Public Class LizenzDaten
    Inherits System.Data.DataSet
    
    ''' <summary>
    ''' Cached reference to the KundenDaten table in MyBase.Tables. InitClass sets it, and InitVars
    ''' refreshes it by name, so it becomes Nothing when no table of that name is present. It goes
    ''' stale if the table is replaced without InitVars being run; SchemaChanged only covers
    ''' removals.
    ''' </summary>
    Private tableKundenDaten As KundenDatenDataTable
    
    ''' <summary>
    ''' Cached reference to the tblLizenzen table, kept under the same rules as tableKundenDaten.
    ''' </summary>
    Private tabletblLizenzen As tblLizenzenDataTable
    
    ''' <summary>
    ''' Starts as IncludeSchema. The SchemaSerializationMode override below reads and writes this
    ''' field instead of the base storage, which is why Clone copies the value by hand.
    ''' </summary>
    Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
    
    ''' <summary>
    ''' Builds an empty set. InitClass runs between BeginInit and EndInit, so the two tables are
    ''' added as one initialization step. The schema handler is attached only after InitClass, so
    ''' adding the initial tables never reaches SchemaChanged. Tables and Relations share the one
    ''' handler instance.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit
    End Sub
    
    ''' <summary>
    ''' Deserialization constructor. Passing false to the base constructor stops it from building
    ''' the schema itself, so the code below decides how the typed tables are rebuilt. On the binary
    ''' path, InitVars(false) re-reads only the two table fields. Each table's column cache is left
    ''' to that table's own serialization constructor, which calls its InitVars.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context, false)
        If (Me.IsBinarySerialized(info, context) = true) Then
            Me.InitVars(false)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' On the non-binary path, the schema is stored as a string under the key XmlSchema and
        ' must be present in info.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)),String)
        ' With IncludeSchema, the stored schema is first loaded into a plain DataSet, and each
        ' known table name is then wrapped in its typed class. The wrapper constructor copies only
        ' the name and settings, so the columns reach the typed tables through the Merge call with
        ' MissingSchemaAction.Add. InitVars then caches the new tables and columns. A table that
        ' is absent from the schema is skipped, and its field stays Nothing.
        If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As System.Data.DataSet = New System.Data.DataSet()
            ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("KundenDaten")) Is Nothing) Then
                MyBase.Tables.Add(New KundenDatenDataTable(ds.Tables("KundenDaten")))
            End If
            If (Not (ds.Tables("tblLizenzen")) Is Nothing) Then
                MyBase.Tables.Add(New tblLizenzenDataTable(ds.Tables("tblLizenzen")))
            End If
            ' Set-level settings are copied before Merge, so tables that leave these values to
            ' their set follow the stored ones.
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' preserveChanges is False. Only a schema has been read at this point, so this step
            ' carries columns, not rows.
            Me.Merge(ds, false, System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            ' Otherwise the stored schema string is read straight into this set.
            Me.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Loads the row data from info. This must come after the schema steps, because the rows
        ' need their columns to exist.
        Me.GetSerializationData(info, context)
        ' The handlers are attached last, so no table change made while loading runs
        ' SchemaChanged.
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub
    
    ''' <summary>
    ''' Returns the cached field rather than looking the table up, so the result is Nothing whenever
    ''' InitVars found no KundenDaten table.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content),  _
     System.ComponentModel.Browsable(false)>  _
    Public ReadOnly Property KundenDaten() As KundenDatenDataTable
        Get
            Return Me.tableKundenDaten
        End Get
    End Property
    
    ''' <summary>
    ''' Returns the cached field, which is Nothing whenever InitVars found no tblLizenzen table.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content),  _
     System.ComponentModel.Browsable(false)>  _
    Public ReadOnly Property tblLizenzen() As tblLizenzenDataTable
        Get
            Return Me.tabletblLizenzen
        End Get
    End Property
    
    ''' <summary>
    ''' Backed by _schemaSerializationMode. The serialization paths and Clone read this value.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.ComponentModel.BrowsableAttribute(true),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)>  _
    Public Overrides Property SchemaSerializationMode() As System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set
            Me._schemaSerializationMode = value
        End Set
    End Property
    
    ''' <summary>
    ''' Shadows the base collection only to hide it from designer serialization. It returns the same
    ''' object as MyBase.Tables, so changes made through it still reach SchemaChanged.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Tables() As System.Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property
    
    ''' <summary>
    ''' Like Tables, this returns the base collection and hides it from the designer. No relations
    ''' are ever added by this class.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Relations() As System.Data.DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property
    
    ''' <summary>
    ''' Hook the base class calls to build the typed schema in place. It repeats the constructor's
    ''' InitClass step inside BeginInit and EndInit, but unlike the constructor it attaches no
    ''' schema handler.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    ''' <summary>
    ''' The copy's table fields are refreshed with InitVars so they point at the copy's own tables,
    ''' not this set's. The serialization mode lives in a field of this class, so it is copied
    ''' explicitly.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Overrides Function Clone() As System.Data.DataSet
        Dim cln As LizenzDaten = CType(MyBase.Clone,LizenzDaten)
        cln.InitVars
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function
    
    ''' <summary>
    ''' Returning False keeps the designer from writing the Tables collection into form code. The
    ''' ShouldSerialize methods of both typed table properties also return False, so no table
    ''' content is written there.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return false
    End Function
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return false
    End Function
    
    ''' <summary>
    ''' Reads this set from XML for XML serialization. With an inline schema, the whole stream goes
    ''' into a plain DataSet, and the known tables are wrapped and merged the same way as in the
    ''' deserialization constructor.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            ' Reset empties this set first, so the tables created by InitClass do not clash with
            ' the ones added from the stream.
            Me.Reset
            Dim ds As System.Data.DataSet = New System.Data.DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("KundenDaten")) Is Nothing) Then
                MyBase.Tables.Add(New KundenDatenDataTable(ds.Tables("KundenDaten")))
            End If
            If (Not (ds.Tables("tblLizenzen")) Is Nothing) Then
                MyBase.Tables.Add(New tblLizenzenDataTable(ds.Tables("tblLizenzen")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, false, System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            ' Without an inline schema, the XML is read into the existing typed tables. InitVars
            ' then re-reads all cached fields in case the read changed the table collection.
            Me.ReadXml(reader)
            Me.InitVars
        End If
    End Sub
    
    ''' <summary>
    ''' Produces this set's XSD by writing the schema into memory and parsing it back as an
    ''' XmlSchema object. The schema provider methods use it to register the schema.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
        Me.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
        ' Rewinding is required. After the write, the position is at the end of the stream, and
        ' XmlSchema.Read would find no content.
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
    End Function
    
    ''' <summary>
    ''' Full refresh: re-reads both table fields and each table's column fields.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Overloads Sub InitVars()
        Me.InitVars(true)
    End Sub
    
    ''' <summary>
    ''' initTable False re-reads only the two table references and leaves the tables' column caches
    ''' untouched. The binary deserialization path depends on this.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' The lookup is by name. A missing table yields Nothing, which the checks below skip. A
        ' table of that name that is not a KundenDatenDataTable fails the cast.
        Me.tableKundenDaten = CType(MyBase.Tables("KundenDaten"),KundenDatenDataTable)
        If (initTable = true) Then
            If (Not (Me.tableKundenDaten) Is Nothing) Then
                Me.tableKundenDaten.InitVars
            End If
        End If
        Me.tabletblLizenzen = CType(MyBase.Tables("tblLizenzen"),tblLizenzenDataTable)
        If (initTable = true) Then
            If (Not (Me.tabletblLizenzen) Is Nothing) Then
                Me.tabletblLizenzen.InitVars
            End If
        End If
    End Sub
    
    ''' <summary>
    ''' Sets the set-level identity and creates both typed tables. No relations or keys link the two
    ''' tables, so rows in one never constrain rows in the other. EnforceConstraints is True,
    ''' although neither table defines a constraint here.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub InitClass()
        Me.DataSetName = "LizenzDaten"
        Me.Prefix = ""
        Me.Namespace = "http://lizenzdaten.example"
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        ' Each table is stored in its field and then added, so the fields are valid right after
        ' construction without a call to InitVars.
        Me.tableKundenDaten = New KundenDatenDataTable()
        MyBase.Tables.Add(Me.tableKundenDaten)
        Me.tabletblLizenzen = New tblLizenzenDataTable()
        MyBase.Tables.Add(Me.tabletblLizenzen)
    End Sub
    
    ''' <summary>
    ''' Returning False keeps the designer from writing the KundenDaten property into form code.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeKundenDaten() As Boolean
        Return false
    End Function
    
    ''' <summary>
    ''' Returning False keeps the designer from writing the tblLizenzen property into form code.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializetblLizenzen() As Boolean
        Return false
    End Function
    
    ''' <summary>
    ''' Only Remove is handled, because a removed table would otherwise stay cached in its field.
    ''' Other actions are ignored, so code that swaps tables in by other means must call InitVars
    ''' itself, as ReadXmlSerializable does.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub
    
    ''' <summary>
    ''' Schema provider named in the class attribute. It registers the full set schema in xs, built
    ''' from a fresh instance. It then describes this type as a sequence holding one element of any
    ''' kind from the set's namespace, with the default occurrence of exactly one.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
        Dim ds As LizenzDaten = New LizenzDaten()
        Dim type As System.Xml.Schema.XmlSchemaComplexType = New System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As System.Xml.Schema.XmlSchemaSequence = New System.Xml.Schema.XmlSchemaSequence()
        xs.Add(ds.GetSchemaSerializable)
        Dim any1 As System.Xml.Schema.XmlSchemaAny = New System.Xml.Schema.XmlSchemaAny()
        any1.Namespace = ds.Namespace
        sequence.Items.Add(any1)
        type.Particle = sequence
        Return type
    End Function
    
    ''' <summary>
    ''' Handler signature for the four typed row events of KundenDatenDataTable. The argument e
    ''' carries the typed row and the DataRowAction.
    ''' </summary>
    Public Delegate Sub KundenDatenRowChangeEventHandler(ByVal sender As Object, ByVal e As KundenDatenRowChangeEvent)
    
    ''' <summary>
    ''' Handler signature for the four typed row events of tblLizenzenDataTable.
    ''' </summary>
    Public Delegate Sub tblLizenzenRowChangeEventHandler(ByVal sender As Object, ByVal e As tblLizenzenRowChangeEvent)
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <System.Serializable(),  _
     System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class KundenDatenDataTable
        Inherits System.Data.DataTable
        Implements System.Collections.IEnumerable
        
        ''' <summary>
        ''' Table with six columns, created by InitClass. Each field caches one DataColumn, so typed
        ''' rows can index cells without a name lookup. InitVars refreshes the fields by name after
        ''' cloning or deserialization.
        ''' </summary>
        Private columnSNR As System.Data.DataColumn
        
        Private columnKunde As System.Data.DataColumn
        
        Private columnFirma As System.Data.DataColumn
        
        Private columnEmail As System.Data.DataColumn
        
        ''' <summary>
        ''' The only non-string column of this table, typed as Date.
        ''' </summary>
        Private columnGültigBis As System.Data.DataColumn
        
        Private columnLizenzen As System.Data.DataColumn
        
        ''' <summary>
        ''' The name is set before InitClass so the columns go into a table already named
        ''' KundenDaten. That is the name the set's InitVars looks up.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "KundenDaten"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        ''' <summary>
        ''' Wraps a plain table read from a stored schema. Only the name and settings are copied
        ''' here; columns arrive later through the set's Merge call, and its InitVars caches them.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal table As System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            ' Each setting is copied only when it differs from the owning set, so a value the
            ' table inherited keeps being inherited from whichever set it joins. table.DataSet
            ' must not be Nothing, because each comparison reads it.
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        
        ''' <summary>
        ''' The base constructor restores the columns from info, and InitVars then fills the column
        ''' fields from them by name.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        ''' <summary>
        ''' Returns the cached column, so it is Nothing when InitVars did not find a column named
        ''' SNR.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property SNRColumn() As System.Data.DataColumn
            Get
                Return Me.columnSNR
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property KundeColumn() As System.Data.DataColumn
            Get
                Return Me.columnKunde
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property FirmaColumn() As System.Data.DataColumn
            Get
                Return Me.columnFirma
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property EmailColumn() As System.Data.DataColumn
            Get
                Return Me.columnEmail
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property GültigBisColumn() As System.Data.DataColumn
            Get
                Return Me.columnGültigBis
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property LizenzenColumn() As System.Data.DataColumn
            Get
                Return Me.columnLizenzen
            End Get
        End Property
        
        ''' <summary>
        ''' Counts every entry in Rows, including rows marked Deleted that AcceptChanges has not yet
        ''' removed.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        ''' <summary>
        ''' Casts the row at the given index to the typed row. An index outside 0 to Count - 1
        ''' throws from Rows.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As KundenDatenRow
            Get
                Return CType(Me.Rows(index),KundenDatenRow)
            End Get
        End Property
        
        ''' <summary>
        ''' Each of these four events is raised by the matching On override below, after the base
        ''' event.
        ''' </summary>
        Public Event KundenDatenRowChanging As KundenDatenRowChangeEventHandler
        
        Public Event KundenDatenRowChanged As KundenDatenRowChangeEventHandler
        
        Public Event KundenDatenRowDeleting As KundenDatenRowChangeEventHandler
        
        Public Event KundenDatenRowDeleted As KundenDatenRowChangeEventHandler
        
        ''' <summary>
        ''' The row must come from NewKundenDatenRow of this table. Rows.Add rejects a row that
        ''' already belongs to a table.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddKundenDatenRow(ByVal row As KundenDatenRow)
            Me.Rows.Add(row)
        End Sub
        
        ''' <summary>
        ''' Values are assigned by position, so the array order must match the column order set by
        ''' InitClass: SNR, Kunde, Firma, Email, GültigBis and Lizenzen at positions 0 to 5.
        ''' GültigBis is a Date, so this overload cannot store a missing expiry; call
        ''' SetGültigBisNull on the returned row for that.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddKundenDatenRow(ByVal SNR As String, ByVal Kunde As String, ByVal Firma As String, ByVal Email As String, ByVal GültigBis As Date, ByVal Lizenzen As String) As KundenDatenRow
            Dim rowKundenDatenRow As KundenDatenRow = CType(Me.NewRow,KundenDatenRow)
            rowKundenDatenRow.ItemArray = New Object() {SNR, Kunde, Firma, Email, GültigBis, Lizenzen}
            Me.Rows.Add(rowKundenDatenRow)
            Return rowKundenDatenRow
        End Function
        
        ''' <summary>
        ''' Yields the rows as Object, so For Each loops need to cast each item or declare the loop
        ''' variable as KundenDatenRow.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overridable Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        ''' <summary>
        ''' The base copy is built through CreateInstance, so it is a KundenDatenDataTable. InitVars
        ''' then re-reads the column fields by name so they refer to the copy's columns.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As System.Data.DataTable
            Dim cln As KundenDatenDataTable = CType(MyBase.Clone,KundenDatenDataTable)
            cln.InitVars
            Return cln
        End Function
        
        ''' <summary>
        ''' Lets the base copying code create this typed class instead of a plain DataTable.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As System.Data.DataTable
            Return New KundenDatenDataTable()
        End Function
        
        ''' <summary>
        ''' A column missing from the table leaves its field Nothing. Later typed access to that
        ''' column then fails.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            Me.columnSNR = MyBase.Columns("SNR")
            Me.columnKunde = MyBase.Columns("Kunde")
            Me.columnFirma = MyBase.Columns("Firma")
            Me.columnEmail = MyBase.Columns("Email")
            Me.columnGültigBis = MyBase.Columns("GültigBis")
            Me.columnLizenzen = MyBase.Columns("Lizenzen")
        End Sub
        
        ''' <summary>
        ''' The order of Columns.Add fixes the positions that AddKundenDatenRow fills through
        ''' ItemArray. No column sets a default, AllowDBNull False or a key, so every cell of a new
        ''' row starts as DBNull and duplicate rows are accepted.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            Me.columnSNR = New System.Data.DataColumn("SNR", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSNR)
            Me.columnKunde = New System.Data.DataColumn("Kunde", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnKunde)
            Me.columnFirma = New System.Data.DataColumn("Firma", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFirma)
            Me.columnEmail = New System.Data.DataColumn("Email", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEmail)
            Me.columnGültigBis = New System.Data.DataColumn("GültigBis", GetType(Date), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGültigBis)
            Me.columnLizenzen = New System.Data.DataColumn("Lizenzen", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLizenzen)
        End Sub
        
        ''' <summary>
        ''' The new row is detached until it is passed to AddKundenDatenRow. All of its cells are
        ''' DBNull, so reading a property before setting it throws.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewKundenDatenRow() As KundenDatenRow
            Return CType(Me.NewRow,KundenDatenRow)
        End Function
        
        ''' <summary>
        ''' Makes NewRow and the base loading code create KundenDatenRow objects. The casts in Item,
        ''' NewKundenDatenRow and the event overrides rely on this.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
            Return New KundenDatenRow(builder)
        End Function
        
        ''' <summary>
        ''' Tells the base class which row type to use for the typed row arrays it creates, for
        ''' example in Select.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(KundenDatenRow)
        End Function
        
        ''' <summary>
        ''' The base handler runs first, so plain RowChanged subscribers hear about a change before
        ''' KundenDatenRowChanged subscribers do.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent KundenDatenRowChanged(Me, New KundenDatenRowChangeEvent(CType(e.Row,KundenDatenRow), e.Action))
        End Sub
        
        ''' <summary>
        ''' Raised before the change is applied. As with the base event, an exception thrown from a
        ''' handler cancels the change.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent KundenDatenRowChanging(Me, New KundenDatenRowChangeEvent(CType(e.Row,KundenDatenRow), e.Action))
        End Sub
        
        ''' <summary>
        ''' Raised after removal, with the row wrapped in the typed event argument.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent KundenDatenRowDeleted(Me, New KundenDatenRowChangeEvent(CType(e.Row,KundenDatenRow), e.Action))
        End Sub
        
        ''' <summary>
        ''' Base handler first, then the typed KundenDatenRowDeleting event with the same row and
        ''' action.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent KundenDatenRowDeleting(Me, New KundenDatenRowChangeEvent(CType(e.Row,KundenDatenRow), e.Action))
        End Sub
        
        ''' <summary>
        ''' Removes the row from Rows at once instead of marking it Deleted, so no deleted version
        ''' is left for change tracking.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemoveKundenDatenRow(ByVal row As KundenDatenRow)
            Me.Rows.Remove(row)
        End Sub
        
        ''' <summary>
        ''' Describes the table for XML schema export. It registers the full set schema in xs. It
        ''' then returns a type whose content is zero or more elements from the XML Schema namespace
        ''' followed by one required diffgram element, both validated laxly. The fixed attributes
        ''' namespace and tableTypeName carry the set's namespace and this table's class name.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
            Dim type As System.Xml.Schema.XmlSchemaComplexType = New System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As System.Xml.Schema.XmlSchemaSequence = New System.Xml.Schema.XmlSchemaSequence()
            Dim ds As LizenzDaten = New LizenzDaten()
            xs.Add(ds.GetSchemaSerializable)
            Dim any1 As System.Xml.Schema.XmlSchemaAny = New System.Xml.Schema.XmlSchemaAny()
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            ' In the schema object model, Decimal.MaxValue stands for an unbounded maxOccurs.
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As System.Xml.Schema.XmlSchemaAny = New System.Xml.Schema.XmlSchemaAny()
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As System.Xml.Schema.XmlSchemaAttribute = New System.Xml.Schema.XmlSchemaAttribute()
            attribute1.Name = "namespace"
            attribute1.FixedValue = ds.Namespace
            type.Attributes.Add(attribute1)
            Dim attribute2 As System.Xml.Schema.XmlSchemaAttribute = New System.Xml.Schema.XmlSchemaAttribute()
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "KundenDatenDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            Return type
        End Function
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <System.Serializable(),  _
     System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class tblLizenzenDataTable
        Inherits System.Data.DataTable
        Implements System.Collections.IEnumerable
        
        ''' <summary>
        ''' Table with five columns: LizID and LizEnum as strings, GültigBis as a Date, and the
        ''' Boolean flags Freigegeben and Unbefristet. Each field caches a DataColumn so typed rows
        ''' avoid name lookups. InitVars refreshes the fields after cloning or deserialization.
        ''' </summary>
        Private columnLizID As System.Data.DataColumn
        
        Private columnLizEnum As System.Data.DataColumn
        
        Private columnGültigBis As System.Data.DataColumn
        
        Private columnFreigegeben As System.Data.DataColumn
        
        Private columnUnbefristet As System.Data.DataColumn
        
        ''' <summary>
        ''' The name is set before InitClass so it matches the name tblLizenzen that the set's
        ''' InitVars looks up.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "tblLizenzen"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        ''' <summary>
        ''' Wraps a plain table read from a stored schema. As in the KundenDaten wrapper, settings
        ''' are copied only where they differ from the owning set, and the columns arrive later
        ''' through Merge.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal table As System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        
        ''' <summary>
        ''' The base constructor restores the columns from info, and InitVars then caches them by
        ''' name.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property LizIDColumn() As System.Data.DataColumn
            Get
                Return Me.columnLizID
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property LizEnumColumn() As System.Data.DataColumn
            Get
                Return Me.columnLizEnum
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property GültigBisColumn() As System.Data.DataColumn
            Get
                Return Me.columnGültigBis
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property FreigegebenColumn() As System.Data.DataColumn
            Get
                Return Me.columnFreigegeben
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property UnbefristetColumn() As System.Data.DataColumn
            Get
                Return Me.columnUnbefristet
            End Get
        End Property
        
        ''' <summary>
        ''' Includes rows marked Deleted until AcceptChanges removes them.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        ''' <summary>
        ''' Casts the row at the given index. An index outside 0 to Count - 1 throws from Rows.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As tblLizenzenRow
            Get
                Return CType(Me.Rows(index),tblLizenzenRow)
            End Get
        End Property
        
        ''' <summary>
        ''' Raised by the On overrides below, each after its base event.
        ''' </summary>
        Public Event tblLizenzenRowChanging As tblLizenzenRowChangeEventHandler
        
        Public Event tblLizenzenRowChanged As tblLizenzenRowChangeEventHandler
        
        Public Event tblLizenzenRowDeleting As tblLizenzenRowChangeEventHandler
        
        Public Event tblLizenzenRowDeleted As tblLizenzenRowChangeEventHandler
        
        ''' <summary>
        ''' The row must be a new, detached row of this table, as returned by NewtblLizenzenRow.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddtblLizenzenRow(ByVal row As tblLizenzenRow)
            Me.Rows.Add(row)
        End Sub
        
        ''' <summary>
        ''' Positions 0 to 4 map to LizID, LizEnum, GültigBis, Freigegeben and Unbefristet, in the
        ''' order InitClass adds them. Both flags are Boolean parameters, so a row added here holds
        ''' True or False in them until a SetNull method is called.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddtblLizenzenRow(ByVal LizID As String, ByVal LizEnum As String, ByVal GültigBis As Date, ByVal Freigegeben As Boolean, ByVal Unbefristet As Boolean) As tblLizenzenRow
            Dim rowtblLizenzenRow As tblLizenzenRow = CType(Me.NewRow,tblLizenzenRow)
            rowtblLizenzenRow.ItemArray = New Object() {LizID, LizEnum, GültigBis, Freigegeben, Unbefristet}
            Me.Rows.Add(rowtblLizenzenRow)
            Return rowtblLizenzenRow
        End Function
        
        ''' <summary>
        ''' Yields rows as Object, so callers cast each item to tblLizenzenRow.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overridable Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        ''' <summary>
        ''' The copy comes from CreateInstance, and InitVars re-points its column fields at the
        ''' copy's own columns.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As System.Data.DataTable
            Dim cln As tblLizenzenDataTable = CType(MyBase.Clone,tblLizenzenDataTable)
            cln.InitVars
            Return cln
        End Function
        
        ''' <summary>
        ''' Lets base copying create a tblLizenzenDataTable rather than a plain table.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As System.Data.DataTable
            Return New tblLizenzenDataTable()
        End Function
        
        ''' <summary>
        ''' A column missing from the table leaves its field Nothing.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            Me.columnLizID = MyBase.Columns("LizID")
            Me.columnLizEnum = MyBase.Columns("LizEnum")
            Me.columnGültigBis = MyBase.Columns("GültigBis")
            Me.columnFreigegeben = MyBase.Columns("Freigegeben")
            Me.columnUnbefristet = MyBase.Columns("Unbefristet")
        End Sub
        
        ''' <summary>
        ''' The column order fixes the ItemArray positions used by AddtblLizenzenRow. Neither table
        ''' defines a key, so duplicate LizID values are accepted.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            Me.columnLizID = New System.Data.DataColumn("LizID", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLizID)
            Me.columnLizEnum = New System.Data.DataColumn("LizEnum", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLizEnum)
            Me.columnGültigBis = New System.Data.DataColumn("GültigBis", GetType(Date), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGültigBis)
            Me.columnFreigegeben = New System.Data.DataColumn("Freigegeben", GetType(Boolean), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFreigegeben)
            Me.columnUnbefristet = New System.Data.DataColumn("Unbefristet", GetType(Boolean), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUnbefristet)
            ' The defaults are set after the columns are added. Each new row then starts with
            ' False in both flags instead of DBNull, so those getters return False without a prior
            ' set. The other three columns still start as DBNull.
            Me.columnFreigegeben.DefaultValue = CType(false,Boolean)
            Me.columnUnbefristet.DefaultValue = CType(false,Boolean)
        End Sub
        
        ''' <summary>
        ''' Detached new row: LizID, LizEnum and GültigBis are DBNull, and both flags are False
        ''' until set.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewtblLizenzenRow() As tblLizenzenRow
            Return CType(Me.NewRow,tblLizenzenRow)
        End Function
        
        ''' <summary>
        ''' Makes every row of this table a tblLizenzenRow, which the casts in Item and in the event
        ''' overrides rely on.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
            Return New tblLizenzenRow(builder)
        End Function
        
        ''' <summary>
        ''' Row type the base class uses for the typed arrays it creates.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(tblLizenzenRow)
        End Function
        
        ''' <summary>
        ''' Base handler first, then the typed tblLizenzenRowChanged event.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent tblLizenzenRowChanged(Me, New tblLizenzenRowChangeEvent(CType(e.Row,tblLizenzenRow), e.Action))
        End Sub
        
        ''' <summary>
        ''' Raised before the change is applied. An exception from a handler cancels the change.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent tblLizenzenRowChanging(Me, New tblLizenzenRowChangeEvent(CType(e.Row,tblLizenzenRow), e.Action))
        End Sub
        
        ''' <summary>
        ''' Raised after removal with the typed row.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent tblLizenzenRowDeleted(Me, New tblLizenzenRowChangeEvent(CType(e.Row,tblLizenzenRow), e.Action))
        End Sub
        
        ''' <summary>
        ''' Base handler first, then the typed tblLizenzenRowDeleting event.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent tblLizenzenRowDeleting(Me, New tblLizenzenRowChangeEvent(CType(e.Row,tblLizenzenRow), e.Action))
        End Sub
        
        ''' <summary>
        ''' Removes the row at once rather than marking it Deleted.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemovetblLizenzenRow(ByVal row As tblLizenzenRow)
            Me.Rows.Remove(row)
        End Sub
        
        ''' <summary>
        ''' Same schema shape as the KundenDaten version. Only the fixed tableTypeName value
        ''' differs.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
            Dim type As System.Xml.Schema.XmlSchemaComplexType = New System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As System.Xml.Schema.XmlSchemaSequence = New System.Xml.Schema.XmlSchemaSequence()
            Dim ds As LizenzDaten = New LizenzDaten()
            xs.Add(ds.GetSchemaSerializable)
            Dim any1 As System.Xml.Schema.XmlSchemaAny = New System.Xml.Schema.XmlSchemaAny()
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As System.Xml.Schema.XmlSchemaAny = New System.Xml.Schema.XmlSchemaAny()
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As System.Xml.Schema.XmlSchemaAttribute = New System.Xml.Schema.XmlSchemaAttribute()
            attribute1.Name = "namespace"
            attribute1.FixedValue = ds.Namespace
            type.Attributes.Add(attribute1)
            Dim attribute2 As System.Xml.Schema.XmlSchemaAttribute = New System.Xml.Schema.XmlSchemaAttribute()
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "tblLizenzenDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            Return type
        End Function
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class KundenDatenRow
        Inherits System.Data.DataRow
        
        ''' <summary>
        ''' Owning table, cast once from Me.Table in the constructor. Each property uses this
        ''' table's column fields to index its cell. A DataRow cannot move between tables, so the
        ''' reference stays valid for the row's lifetime.
        ''' </summary>
        Private tableKundenDaten As KundenDatenDataTable
        
        ''' <summary>
        ''' Called from NewRowFromBuilder. The builder has already bound the row to its table, so
        ''' Me.Table is set by the time of the cast.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableKundenDaten = CType(Me.Table,KundenDatenDataTable)
        End Sub
        
        ''' <summary>
        ''' Reading a DBNull cell makes the String cast throw InvalidCastException. That exception
        ''' is rethrown as StrongTypingException with a German message and the original as inner
        ''' exception. Call IsSNRNull first when the cell may be empty.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SNR() As String
            Get
                Try 
                    Return CType(Me(Me.tableKundenDaten.SNRColumn),String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Der Wert für Spalte SNR in Tabelle KundenDaten ist DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableKundenDaten.SNRColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same DBNull rule as SNR. Check IsKundeNull before reading a row whose Kunde may be
        ''' unset.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Kunde() As String
            Get
                Try 
                    Return CType(Me(Me.tableKundenDaten.KundeColumn),String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Der Wert für Spalte Kunde in Tabelle KundenDaten ist DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableKundenDaten.KundeColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same DBNull rule. Check IsFirmaNull before reading.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Firma() As String
            Get
                Try 
                    Return CType(Me(Me.tableKundenDaten.FirmaColumn),String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Der Wert für Spalte Firma in Tabelle KundenDaten ist DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableKundenDaten.FirmaColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same DBNull rule. Check IsEmailNull before reading.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Email() As String
            Get
                Try 
                    Return CType(Me(Me.tableKundenDaten.EmailColumn),String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Der Wert für Spalte Email in Tabelle KundenDaten ist DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableKundenDaten.EmailColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Date is a value type, so the setter cannot store a missing date; use SetGültigBisNull
        ''' for that. A DBNull cell makes the getter throw StrongTypingException, so check
        ''' IsGültigBisNull first.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property GültigBis() As Date
            Get
                Try 
                    Return CType(Me(Me.tableKundenDaten.GültigBisColumn),Date)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Der Wert für Spalte GültigBis in Tabelle KundenDaten ist DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableKundenDaten.GültigBisColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same DBNull rule. Check IsLizenzenNull before reading.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Lizenzen() As String
            Get
                Try 
                    Return CType(Me(Me.tableKundenDaten.LizenzenColumn),String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Der Wert für Spalte Lizenzen in Tabelle KundenDaten ist DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableKundenDaten.LizenzenColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' True for a DBNull cell, which every new row of this table has until SNR is set.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSNRNull() As Boolean
            Return Me.IsNull(Me.tableKundenDaten.SNRColumn)
        End Function
        
        ''' <summary>
        ''' Writing DBNull goes through the row indexer like the setter, so column validation and
        ''' change events behave as for any other value.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSNRNull()
            Me(Me.tableKundenDaten.SNRColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Guard to call before reading Kunde.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsKundeNull() As Boolean
            Return Me.IsNull(Me.tableKundenDaten.KundeColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull through the indexer, after which the Kunde getter throws.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetKundeNull()
            Me(Me.tableKundenDaten.KundeColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Guard to call before reading Firma.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsFirmaNull() As Boolean
            Return Me.IsNull(Me.tableKundenDaten.FirmaColumn)
        End Function
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetFirmaNull()
            Me(Me.tableKundenDaten.FirmaColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Guard to call before reading Email.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsEmailNull() As Boolean
            Return Me.IsNull(Me.tableKundenDaten.EmailColumn)
        End Function
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetEmailNull()
            Me(Me.tableKundenDaten.EmailColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Guard to call before reading GültigBis. It is the only way to detect a missing date,
        ''' because the property type cannot hold one.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsGültigBisNull() As Boolean
            Return Me.IsNull(Me.tableKundenDaten.GültigBisColumn)
        End Function
        
        ''' <summary>
        ''' The only way to clear the expiry date, because the GültigBis setter accepts only a Date.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetGültigBisNull()
            Me(Me.tableKundenDaten.GültigBisColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Guard to call before reading Lizenzen.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsLizenzenNull() As Boolean
            Return Me.IsNull(Me.tableKundenDaten.LizenzenColumn)
        End Function
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetLizenzenNull()
            Me(Me.tableKundenDaten.LizenzenColumn) = System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class tblLizenzenRow
        Inherits System.Data.DataRow
        
        ''' <summary>
        ''' Owning table, cast once from Me.Table in the constructor. Its column fields drive every
        ''' property below.
        ''' </summary>
        Private tabletblLizenzen As tblLizenzenDataTable
        
        ''' <summary>
        ''' Called from NewRowFromBuilder after the builder has bound the row, so Me.Table is
        ''' already set.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tabletblLizenzen = CType(Me.Table,tblLizenzenDataTable)
        End Sub
        
        ''' <summary>
        ''' A DBNull cell makes the String cast fail, and the failure is rethrown as
        ''' StrongTypingException. New rows hold DBNull here until LizID is set.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property LizID() As String
            Get
                Try 
                    Return CType(Me(Me.tabletblLizenzen.LizIDColumn),String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Der Wert für Spalte LizID in Tabelle tblLizenzen ist DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletblLizenzen.LizIDColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same DBNull rule as LizID. Check IsLizEnumNull before reading.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property LizEnum() As String
            Get
                Try 
                    Return CType(Me(Me.tabletblLizenzen.LizEnumColumn),String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Der Wert für Spalte LizEnum in Tabelle tblLizenzen ist DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletblLizenzen.LizEnumColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Starts as DBNull in a new row, and the getter throws StrongTypingException then. Clear
        ''' it only with SetGültigBisNull, because the setter takes a Date.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property GültigBis() As Date
            Get
                Try 
                    Return CType(Me(Me.tabletblLizenzen.GültigBisColumn),Date)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Der Wert für Spalte GültigBis in Tabelle tblLizenzen ist DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletblLizenzen.GültigBisColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Throws only when the cell holds DBNull. A new row never starts that way, because
        ''' InitClass gives the column a default of False.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Freigegeben() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tabletblLizenzen.FreigegebenColumn),Boolean)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Der Wert für Spalte Freigegeben in Tabelle tblLizenzen ist DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletblLizenzen.FreigegebenColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Like Freigegeben, the column defaults to False, so this throws only after the cell has
        ''' been set to DBNull.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Unbefristet() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tabletblLizenzen.UnbefristetColumn),Boolean)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Der Wert für Spalte Unbefristet in Tabelle tblLizenzen ist DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabletblLizenzen.UnbefristetColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Guard to call before reading LizID.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsLizIDNull() As Boolean
            Return Me.IsNull(Me.tabletblLizenzen.LizIDColumn)
        End Function
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetLizIDNull()
            Me(Me.tabletblLizenzen.LizIDColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Guard to call before reading LizEnum.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsLizEnumNull() As Boolean
            Return Me.IsNull(Me.tabletblLizenzen.LizEnumColumn)
        End Function
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetLizEnumNull()
            Me(Me.tabletblLizenzen.LizEnumColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' The only way to detect a missing expiry date, because the property type cannot hold one.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsGültigBisNull() As Boolean
            Return Me.IsNull(Me.tabletblLizenzen.GültigBisColumn)
        End Function
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetGültigBisNull()
            Me(Me.tabletblLizenzen.GültigBisColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' False for new rows because of the column default. It is True only after an explicit
        ''' DBNull has been stored.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsFreigegebenNull() As Boolean
            Return Me.IsNull(Me.tabletblLizenzen.FreigegebenColumn)
        End Function
        
        ''' <summary>
        ''' Overrides the False default with DBNull, after which the Freigegeben getter throws.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetFreigegebenNull()
            Me(Me.tabletblLizenzen.FreigegebenColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' False for new rows because of the column default.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsUnbefristetNull() As Boolean
            Return Me.IsNull(Me.tabletblLizenzen.UnbefristetColumn)
        End Function
        
        ''' <summary>
        ''' Overrides the False default with DBNull, after which the Unbefristet getter throws.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetUnbefristetNull()
            Me(Me.tabletblLizenzen.UnbefristetColumn) = System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class KundenDatenRowChangeEvent
        Inherits System.EventArgs
        
        ''' <summary>
        ''' The row and the action are fixed at construction and exposed read-only. The table's On
        ''' overrides create one instance per raised event.
        ''' </summary>
        Private eventRow As KundenDatenRow
        
        ''' <summary>
        ''' The DataRowAction the base event reported, for example Change, Add or Delete.
        ''' </summary>
        Private eventAction As System.Data.DataRowAction
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New(ByVal row As KundenDatenRow, ByVal action As System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Row() As KundenDatenRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Action() As System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class tblLizenzenRowChangeEvent
        Inherits System.EventArgs
        
        ''' <summary>
        ''' Holds the row and the action for the tblLizenzen events. Both are set once in the
        ''' constructor and exposed read-only.
        ''' </summary>
        Private eventRow As tblLizenzenRow
        
        ''' <summary>
        ''' The DataRowAction passed through from the base event arguments.
        ''' </summary>
        Private eventAction As System.Data.DataRowAction
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New(ByVal row As tblLizenzenRow, ByVal action As System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Row() As tblLizenzenRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Action() As System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
End Class
