' Holds a typed in-memory data set with one table, IPassLog, made of ten typed columns, along with
' a typed row class, a row-change event argument and its delegate. The constructors and InitClass
' build the table. InitVars re-binds the cached table and column fields by name after anything
' that can replace those objects: deserialization, Clone, an XML read, or removal of a table from
' Tables. Rows are created through the table's NewRowFromBuilder, so each row is an IPassLogRow
' that reads and writes through its table's cached column references. The two schema-provider
' functions return an XML complex type and add the data set's schema to the caller's XmlSchemaSet
' unless a byte-identical copy is already registered under the same target namespace.
Option Strict Off
Option Explicit On

'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.Serializable(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.ComponentModel.ToolboxItem(true),  _
 Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedDataSetSchema"),  _
 Global.System.Xml.Serialization.XmlRootAttribute("DataSet3"),  _
 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.DataSet"),  _
 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
Public Class DataSet3
    Inherits Global.System.Data.DataSet
    
    ''' <summary>
    ''' Cached reference to the IPassLog table, set by InitClass and refreshed by InitVars; it
    ''' becomes Nothing when no table of that name is in Tables.
    ''' </summary>
    Private tableIPassLog As IPassLogDataTable
    
    ''' <summary>
    ''' Backing store for the overridden SchemaSerializationMode; starts as IncludeSchema, and Clone
    ''' copies it across explicitly because it lives in this class rather than in the base.
    ''' </summary>
    Private _schemaSerializationMode As Global.System.Data.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Sub New()
        MyBase.New
        ' BeginInit and EndInit bracket the schema build in InitClass so the table is added as one
        ' initialization batch.
        Me.BeginInit
        Me.InitClass
        ' One handler serves both collections and is attached only after InitClass has added the
        ' table; it reacts only to removals, so adding the IPassLog table here never triggers it.
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
        ' Passing False tells the base constructor not to build the schema itself; the branches
        ' below either use what the base restored or read the schema from the stream.
        MyBase.New(info, context, false)
        ' For a binary payload no schema is read here; InitVars(False) only re-fetches the table
        ' reference and does not ask the table to re-bind its columns.
        If (Me.IsBinarySerialized(info, context) = true) Then
            Me.InitVars(false)
            Dim schemaChangedHandler1 As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' The XML payload carries the schema as a string under the "XmlSchema" entry; both
        ' branches below parse it.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)),String)
        ' With IncludeSchema the schema is first loaded into a plain DataSet, so the IPassLog
        ' table can be recreated as the typed class before any columns or rows arrive.
        If (Me.DetermineSchemaSerializationMode(info, context) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
            ' The copying constructor transfers only names, locale, namespace, prefix and
            ' capacity; the columns reach the typed table through the Merge below.
            If (Not (ds.Tables("IPassLog")) Is Nothing) Then
                MyBase.Tables.Add(New IPassLogDataTable(ds.Tables("IPassLog")))
            End If
            ' Data-set level settings are copied from the parsed schema so this instance matches
            ' what was serialized, including whether constraints are enforced.
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' Merge with MissingSchemaAction.Add fills the typed table with the parsed columns and
            ' brings in any other tables; preserveChanges is False.
            Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
            ' InitVars must come after Merge, because only then do the columns it looks up by name
            ' exist in the typed table.
            Me.InitVars
        Else
            ' Any other schema mode reads the schema straight into this instance, with no
            ' typed-table substitution step.
            Me.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
        End If
        ' Row data is restored only after the schema is in place, since rows need their columns to
        ' exist.
        Me.GetSerializationData(info, context)
        ' Handlers are attached last so the table additions made during deserialization do not
        ' reach SchemaChanged.
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property IPassLog() As IPassLogDataTable
        Get
            ' Returns the cached field, which can be Nothing after the table has been removed from
            ' Tables.
            Return Me.tableIPassLog
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.BrowsableAttribute(true),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Visible)>  _
    Public Overrides Property SchemaSerializationMode() As Global.System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set
            ' Only stores the value; GetTypedDataSetSchema and the deserialization paths read the
            ' mode through DetermineSchemaSerializationMode, not through this field.
            Me._schemaSerializationMode = value
        End Set
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Tables() As Global.System.Data.DataTableCollection
        Get
            ' Shadowed only to carry the Hidden designer attribute; the collection returned is the
            ' base collection itself.
            Return MyBase.Tables
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Relations() As Global.System.Data.DataRelationCollection
        Get
            ' Same as Tables: the shadow exists for the designer attribute and returns the base
            ' collection.
            Return MyBase.Relations
        End Get
    End Property
    
    ''' <summary>
    ''' Overridden base hook that rebuilds the fixed schema the same way the parameterless
    ''' constructor does, but without attaching the removal handlers.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Overrides Function Clone() As Global.System.Data.DataSet
        ' The base clone copies the schema into a new instance; the copy's cached fields must then
        ' be re-bound by name to its own table and columns.
        Dim cln As DataSet3 = CType(MyBase.Clone,DataSet3)
        cln.InitVars
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        ' Returning False keeps the designer from persisting the tables, since InitClass recreates
        ' them on construction.
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
        ' This is the read path for the XmlSchemaProvider-based serialization; IncludeSchema input
        ' goes through the same plain-DataSet and Merge sequence as the deserialization
        ' constructor.
        If (Me.DetermineSchemaSerializationMode(reader) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            ' Reset empties this instance first, so the tables read below replace the ones
            ' InitClass built rather than adding to them.
            Me.Reset
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("IPassLog")) Is Nothing) Then
                MyBase.Tables.Add(New IPassLogDataTable(ds.Tables("IPassLog")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            ' Input without an inline schema is read straight into this instance, and InitVars
            ' then re-binds the cached fields.
            Me.ReadXml(reader)
            Me.InitVars
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
        ' The schema is written to memory and parsed back, turning this instance's schema into an
        ' XmlSchema object for the schema-provider functions.
        Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
        Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
        ' Rewinds the stream; without this, XmlSchema.Read would start at the end of the written
        ' data and find nothing.
        stream.Position = 0
        Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Overloads Sub InitVars()
        ' Shorthand that also asks the table to re-bind its column fields.
        Me.InitVars(true)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' Looks the table up by name: the result is Nothing when no such table exists, and CType
        ' throws InvalidCastException if a table of that name exists but is not an
        ' IPassLogDataTable.
        Me.tableIPassLog = CType(MyBase.Tables("IPassLog"),IPassLogDataTable)
        ' Passing False, as the binary deserialization path does, skips the table's own column
        ' re-binding.
        If (initTable = true) Then
            If (Not (Me.tableIPassLog) Is Nothing) Then
                Me.tableIPassLog.InitVars
            End If
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub InitClass()
        ' These identity settings are what get written into the XML schema; GetTypedDataSetSchema
        ' and GetTypedTableSchema read Namespace from a fresh instance.
        Me.DataSetName = "DataSet3"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/DataSet3.xsd"
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        ' The table is created with all its columns and constraints before it is added, so the
        ' data set's constraint checking sees a complete table.
        Me.tableIPassLog = New IPassLogDataTable()
        MyBase.Tables.Add(Me.tableIPassLog)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeIPassLog() As Boolean
        ' Keeps the designer from persisting the IPassLog property's contents.
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals re-bind the fields; Add and Refresh actions leave them as they are, so a
        ' table added later under this name is picked up only on the next InitVars call.
        If (e.Action = Global.System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub
    
    ''' <summary>
    ''' Acts as the XmlSchemaProvider for the data set: it returns a complex type holding a single
    ''' any element in the data set's namespace, and makes sure the full schema is in the set xs.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
        ' A throwaway instance supplies the namespace and the schema, because this function is
        ' Shared and has no instance of its own.
        Dim ds As DataSet3 = New DataSet3()
        Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
        Dim any As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        ' When xs already holds schemas for this target namespace, each one is serialized and
        ' compared byte for byte with this schema, so an identical copy is not added a second
        ' time.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
            Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
            Try 
                Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                    ' The s2 buffer is reused for each candidate, so it is truncated before every
                    ' write.
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' A cheap length check comes first; only schemas of equal length go on to the
                    ' byte comparison.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0
                        
                        ' Both streams are read in step until s1 runs out or a pair differs. For
                        ' example, with two 5-byte streams that differ at the third byte, the loop
                        ' stops with s1.Position at 3, which is not 5, so the next candidate is
                        ' tried.
                        Do While ((s1.Position <> s1.Length)  _
                                    AndAlso (s1.ReadByte = s2.ReadByte))
                            
                            
                        Loop
                        If (s1.Position = s1.Length) Then
                            ' A match means xs already has this schema, so the type is returned
                            ' without changing the set.
                            Return type
                        End If
                    End If
                    
                Loop
            Finally
                ' The memory streams are closed whether the loop matched, ran out or threw.
                If (Not (s1) Is Nothing) Then
                    s1.Close
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close
                End If
            End Try
        End If
        ' Reached when no stored schema matched or the namespace was absent; the schema is added
        ' before the type is returned.
        xs.Add(dsSchema)
        Return type
    End Function
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0"),  _
     Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class IPassLogDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        ''' <summary>
        ''' This and the fields below cache one DataColumn per column. InitClass assigns them when
        ''' it builds the table and InitVars assigns them after cloning or deserialization; every
        ''' typed row property reads through them.
        ''' </summary>
        Private columnLogTime As Global.System.Data.DataColumn
        
        Private columnUserID As Global.System.Data.DataColumn
        
        Private columnLoginDate As Global.System.Data.DataColumn
        
        Private columnInitBalance As Global.System.Data.DataColumn
        
        Private columnTranAmount As Global.System.Data.DataColumn
        
        Private columnTranBalance As Global.System.Data.DataColumn
        
        Private columnCradInfo As Global.System.Data.DataColumn
        
        Private columnRequestComm As Global.System.Data.DataColumn
        
        Private columnResponeComm As Global.System.Data.DataColumn
        
        Private columnCheckDone As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            ' The name is set before InitClass so the new table is already called IPassLog when it
            ' gets its columns.
            Me.TableName = "IPassLog"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            ' Settings are copied only when they differ from the source table's DataSet, so that
            ' in every other case the typed table takes them from the DataSet it joins.
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by their string names rather than by object reference.
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            ' The base constructor restores the columns from the stream; InitVars then points the
            ' cached fields at them.
            Me.InitVars
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property LogTimeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLogTime
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property UserIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnUserID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property LoginDateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLoginDate
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property InitBalanceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnInitBalance
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property TranAmountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTranAmount
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property TranBalanceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTranBalance
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property CradInfoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCradInfo
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RequestCommColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRequestComm
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property ResponeCommColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnResponeComm
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property CheckDoneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCheckDone
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                ' Counts every row in Rows, including rows marked Deleted that have not yet been
                ' accepted.
                Return Me.Rows.Count
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As IPassLogRow
            Get
                ' The cast holds because NewRowFromBuilder makes every row of this table an
                ' IPassLogRow; an index out of range throws from Rows.
                Return CType(Me.Rows(index),IPassLogRow)
            End Get
        End Property
        
        ''' <summary>
        ''' The four typed events are raised from the On* overrides below, after the base handling,
        ''' and carry the row already cast to IPassLogRow.
        ''' </summary>
        Public Event IPassLogRowChanging As IPassLogRowChangeEventHandler
        
        Public Event IPassLogRowChanged As IPassLogRowChangeEventHandler
        
        Public Event IPassLogRowDeleting As IPassLogRowChangeEventHandler
        
        Public Event IPassLogRowDeleted As IPassLogRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddIPassLogRow(ByVal row As IPassLogRow)
            ' The row must come from this table's NewRow or NewIPassLogRow; a row belonging to
            ' another table is rejected by Rows.Add.
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddIPassLogRow(ByVal LogTime As Date, ByVal UserID As String, ByVal LoginDate As Date, ByVal InitBalance As Integer, ByVal TranAmount As Integer, ByVal TranBalance As Integer, ByVal CradInfo As String, ByVal RequestComm As String, ByVal ResponeComm As String, ByVal CheckDone As Boolean) As IPassLogRow
            Dim rowIPassLogRow As IPassLogRow = CType(Me.NewRow,IPassLogRow)
            ' Values are placed by position, so this array must follow the column order in
            ' InitClass: LogTime first and CheckDone last. Adding or reordering a column there
            ' means changing this list.
            Dim columnValuesArray() As Object = New Object() {LogTime, UserID, LoginDate, InitBalance, TranAmount, TranBalance, CradInfo, RequestComm, ResponeComm, CheckDone}
            rowIPassLogRow.ItemArray = columnValuesArray
            ' Rows.Add applies the constraints. For example, a LogTime already in the table throws
            ' ConstraintException, and an 11-character UserID exceeds its MaxLength of 10 and is
            ' rejected.
            Me.Rows.Add(rowIPassLogRow)
            Return rowIPassLogRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function FindByLogTime(ByVal LogTime As Date) As IPassLogRow
            ' Searches by primary key, which is LogTime alone (see Constraint1 in InitClass); it
            ' returns Nothing when no row has that LogTime.
            Return CType(Me.Rows.Find(New Object() {LogTime}),IPassLogRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            ' Enumerates Rows directly, so a For Each yields every row, including rows marked
            ' Deleted.
            Return Me.Rows.GetEnumerator
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            ' The base clone creates the copy through CreateInstance; InitVars then re-binds the
            ' copy's column fields to its own columns rather than this table's.
            Dim cln As IPassLogDataTable = CType(MyBase.Clone,IPassLogDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            ' Used by the base class when it makes copies, so clones stay typed.
            Return New IPassLogDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            ' Columns are found by name; a column missing from the current schema leaves its field
            ' as Nothing.
            Me.columnLogTime = MyBase.Columns("LogTime")
            Me.columnUserID = MyBase.Columns("UserID")
            Me.columnLoginDate = MyBase.Columns("LoginDate")
            Me.columnInitBalance = MyBase.Columns("InitBalance")
            Me.columnTranAmount = MyBase.Columns("TranAmount")
            Me.columnTranBalance = MyBase.Columns("TranBalance")
            Me.columnCradInfo = MyBase.Columns("CradInfo")
            Me.columnRequestComm = MyBase.Columns("RequestComm")
            Me.columnResponeComm = MyBase.Columns("ResponeComm")
            Me.columnCheckDone = MyBase.Columns("CheckDone")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            ' The columns are added in the order that AddIPassLogRow's value array relies on.
            Me.columnLogTime = New Global.System.Data.DataColumn("LogTime", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLogTime)
            Me.columnUserID = New Global.System.Data.DataColumn("UserID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUserID)
            Me.columnLoginDate = New Global.System.Data.DataColumn("LoginDate", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLoginDate)
            Me.columnInitBalance = New Global.System.Data.DataColumn("InitBalance", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnInitBalance)
            Me.columnTranAmount = New Global.System.Data.DataColumn("TranAmount", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTranAmount)
            Me.columnTranBalance = New Global.System.Data.DataColumn("TranBalance", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTranBalance)
            Me.columnCradInfo = New Global.System.Data.DataColumn("CradInfo", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCradInfo)
            Me.columnRequestComm = New Global.System.Data.DataColumn("RequestComm", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRequestComm)
            Me.columnResponeComm = New Global.System.Data.DataColumn("ResponeComm", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnResponeComm)
            Me.columnCheckDone = New Global.System.Data.DataColumn("CheckDone", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCheckDone)
            ' The True argument makes Constraint1 the primary key on LogTime, which FindByLogTime
            ' depends on.
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columnLogTime}, true))
            ' LogTime must be set before a row is added; it cannot be DBNull.
            Me.columnLogTime.AllowDBNull = false
            Me.columnLogTime.Unique = true
            ' Length limits on the string columns: a longer value is rejected when it is assigned.
            Me.columnUserID.MaxLength = 10
            Me.columnCradInfo.MaxLength = 114
            Me.columnRequestComm.MaxLength = 84
            Me.columnResponeComm.MaxLength = 160
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewIPassLogRow() As IPassLogRow
            ' Returns a detached row whose columns are still unset; it joins the table only
            ' through AddIPassLogRow or Rows.Add.
            Return CType(Me.NewRow,IPassLogRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            ' Every row the table builds is an IPassLogRow; the casts in Item, NewIPassLogRow and
            ' the event overrides rely on this.
            Return New IPassLogRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            ' Reports the row class to the base class, which uses it when it creates typed row
            ' arrays.
            Return GetType(IPassLogRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            ' IPassLogRowChangedEvent is the backing delegate that Visual Basic creates for the
            ' event; it is Nothing when there are no subscribers, so no event argument is
            ' allocated in that case.
            If (Not (Me.IPassLogRowChangedEvent) Is Nothing) Then
                RaiseEvent IPassLogRowChanged(Me, New IPassLogRowChangeEvent(CType(e.Row,IPassLogRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            ' The base OnRowChanging runs first, so its untyped handlers see the change before the
            ' typed IPassLogRowChanging subscribers.
            MyBase.OnRowChanging(e)
            If (Not (Me.IPassLogRowChangingEvent) Is Nothing) Then
                RaiseEvent IPassLogRowChanging(Me, New IPassLogRowChangeEvent(CType(e.Row,IPassLogRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            ' Same order as the other overrides: the base RowDeleted notification runs, then the
            ' typed event fires only if it has subscribers.
            MyBase.OnRowDeleted(e)
            If (Not (Me.IPassLogRowDeletedEvent) Is Nothing) Then
                RaiseEvent IPassLogRowDeleted(Me, New IPassLogRowChangeEvent(CType(e.Row,IPassLogRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            ' The typed deleting event fires after the base handling, with the row still present
            ' and cast to IPassLogRow.
            MyBase.OnRowDeleting(e)
            If (Not (Me.IPassLogRowDeletingEvent) Is Nothing) Then
                RaiseEvent IPassLogRowDeleting(Me, New IPassLogRowChangeEvent(CType(e.Row,IPassLogRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemoveIPassLogRow(ByVal row As IPassLogRow)
            ' Rows.Remove takes the row out of the collection at once instead of marking it
            ' Deleted, so there is no pending deletion to accept or reject.
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As DataSet3 = New DataSet3()
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            ' Decimal.MaxValue is how XmlSchemaAny expresses an unbounded maxOccurs.
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute1.Name = "namespace"
            ' The fixed namespace value comes from a fresh DataSet3, so it always matches what
            ' InitClass sets.
            attribute1.FixedValue = ds.Namespace
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "IPassLogDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            ' The schema is registered exactly as in GetTypedDataSetSchema: candidates of equal
            ' length are compared byte for byte, and the schema is added only when none matches.
            If xs.Contains(dsSchema.TargetNamespace) Then
                Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Try 
                    Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                    dsSchema.Write(s1)
                    Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                    Do While schemas.MoveNext
                        schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                        s2.SetLength(0)
                        schema.Write(s2)
                        If (s1.Length = s2.Length) Then
                            s1.Position = 0
                            s2.Position = 0
                            
                            Do While ((s1.Position <> s1.Length)  _
                                        AndAlso (s1.ReadByte = s2.ReadByte))
                                
                                
                            Loop
                            If (s1.Position = s1.Length) Then
                                Return type
                            End If
                        End If
                        
                    Loop
                Finally
                    If (Not (s1) Is Nothing) Then
                        s1.Close
                    End If
                    If (Not (s2) Is Nothing) Then
                        s2.Close
                    End If
                End Try
            End If
            xs.Add(dsSchema)
            Return type
        End Function
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Partial Public Class IPassLogRow
        Inherits Global.System.Data.DataRow
        
        ''' <summary>
        ''' The owning table, captured once at construction; every property uses it to reach the
        ''' right column objects.
        ''' </summary>
        Private tableIPassLog As IPassLogDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            ' The row's Table is already set by the builder, so the cast yields the
            ' IPassLogDataTable that created this row.
            Me.tableIPassLog = CType(Me.Table,IPassLogDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property LogTime() As Date
            Get
                ' LogTime has no DBNull handling; reading it on a row where it is still DBNull
                ' throws the plain InvalidCastException.
                Return CType(Me(Me.tableIPassLog.LogTimeColumn),Date)
            End Get
            Set
                Me(Me.tableIPassLog.LogTimeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property UserID() As String
            Get
                ' When the stored value is DBNull the cast fails, and the getter rethrows a
                ' StrongTypingException whose message names the table and column. Call
                ' IsUserIDNull first to avoid it.
                Try 
                    Return CType(Me(Me.tableIPassLog.UserIDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("資料表 'IPassLog' 中資料行 'UserID' 的值是 DBNull。", e)
                End Try
            End Get
            Set
                Me(Me.tableIPassLog.UserIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property LoginDate() As Date
            Get
                Try 
                    ' Same DBNull handling as UserID; check IsLoginDateNull before reading.
                    Return CType(Me(Me.tableIPassLog.LoginDateColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("資料表 'IPassLog' 中資料行 'LoginDate' 的值是 DBNull。", e)
                End Try
            End Get
            Set
                Me(Me.tableIPassLog.LoginDateColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property InitBalance() As Integer
            Get
                Try 
                    ' An unset or nulled InitBalance cannot be cast to Integer, so it raises
                    ' StrongTypingException instead of returning 0.
                    Return CType(Me(Me.tableIPassLog.InitBalanceColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("資料表 'IPassLog' 中資料行 'InitBalance' 的值是 DBNull。", e)
                End Try
            End Get
            Set
                Me(Me.tableIPassLog.InitBalanceColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property TranAmount() As Integer
            Get
                Try 
                    ' Same DBNull handling as InitBalance; IsTranAmountNull tells the cases apart.
                    Return CType(Me(Me.tableIPassLog.TranAmountColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("資料表 'IPassLog' 中資料行 'TranAmount' 的值是 DBNull。", e)
                End Try
            End Get
            Set
                Me(Me.tableIPassLog.TranAmountColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property TranBalance() As Integer
            Get
                Try 
                    ' Same DBNull handling as InitBalance; check IsTranBalanceNull first.
                    Return CType(Me(Me.tableIPassLog.TranBalanceColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("資料表 'IPassLog' 中資料行 'TranBalance' 的值是 DBNull。", e)
                End Try
            End Get
            Set
                Me(Me.tableIPassLog.TranBalanceColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property CradInfo() As String
            Get
                Try 
                    ' Same DBNull handling as UserID; check IsCradInfoNull first.
                    Return CType(Me(Me.tableIPassLog.CradInfoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("資料表 'IPassLog' 中資料行 'CradInfo' 的值是 DBNull。", e)
                End Try
            End Get
            Set
                Me(Me.tableIPassLog.CradInfoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RequestComm() As String
            Get
                Try 
                    ' Same DBNull handling as UserID; check IsRequestCommNull first.
                    Return CType(Me(Me.tableIPassLog.RequestCommColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("資料表 'IPassLog' 中資料行 'RequestComm' 的值是 DBNull。", e)
                End Try
            End Get
            Set
                Me(Me.tableIPassLog.RequestCommColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ResponeComm() As String
            Get
                Try 
                    ' Same DBNull handling as UserID; check IsResponeCommNull first.
                    Return CType(Me(Me.tableIPassLog.ResponeCommColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("資料表 'IPassLog' 中資料行 'ResponeComm' 的值是 DBNull。", e)
                End Try
            End Get
            Set
                Me(Me.tableIPassLog.ResponeCommColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property CheckDone() As Boolean
            Get
                Try 
                    ' An unset CheckDone raises StrongTypingException rather than reading as
                    ' False.
                    Return CType(Me(Me.tableIPassLog.CheckDoneColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("資料表 'IPassLog' 中資料行 'CheckDone' 的值是 DBNull。", e)
                End Try
            End Get
            Set
                Me(Me.tableIPassLog.CheckDoneColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsUserIDNull() As Boolean
            ' Every column except LogTime has an Is...Null and Set...Null pair; LogTime has none
            ' because it disallows DBNull.
            Return Me.IsNull(Me.tableIPassLog.UserIDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetUserIDNull()
            ' Writes DBNull; until a value is stored again, the UserID getter throws
            ' StrongTypingException.
            Me(Me.tableIPassLog.UserIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsLoginDateNull() As Boolean
            Return Me.IsNull(Me.tableIPassLog.LoginDateColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetLoginDateNull()
            ' After this call, IsLoginDateNull returns True and the LoginDate getter throws.
            Me(Me.tableIPassLog.LoginDateColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsInitBalanceNull() As Boolean
            Return Me.IsNull(Me.tableIPassLog.InitBalanceColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetInitBalanceNull()
            ' Clears InitBalance to DBNull, which is distinct from storing 0.
            Me(Me.tableIPassLog.InitBalanceColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsTranAmountNull() As Boolean
            Return Me.IsNull(Me.tableIPassLog.TranAmountColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetTranAmountNull()
            ' Clears TranAmount to DBNull, which is distinct from storing 0.
            Me(Me.tableIPassLog.TranAmountColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsTranBalanceNull() As Boolean
            Return Me.IsNull(Me.tableIPassLog.TranBalanceColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetTranBalanceNull()
            ' Clears TranBalance to DBNull, which is distinct from storing 0.
            Me(Me.tableIPassLog.TranBalanceColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCradInfoNull() As Boolean
            Return Me.IsNull(Me.tableIPassLog.CradInfoColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCradInfoNull()
            ' After this call the CradInfo getter throws until a new string is stored.
            Me(Me.tableIPassLog.CradInfoColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRequestCommNull() As Boolean
            Return Me.IsNull(Me.tableIPassLog.RequestCommColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRequestCommNull()
            ' After this call the RequestComm getter throws until a new string is stored.
            Me(Me.tableIPassLog.RequestCommColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsResponeCommNull() As Boolean
            Return Me.IsNull(Me.tableIPassLog.ResponeCommColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetResponeCommNull()
            ' After this call the ResponeComm getter throws until a new string is stored.
            Me(Me.tableIPassLog.ResponeCommColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCheckDoneNull() As Boolean
            Return Me.IsNull(Me.tableIPassLog.CheckDoneColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCheckDoneNull()
            ' Clears CheckDone to DBNull, so it reads as neither True nor False; the getter throws
            ' instead.
            Me(Me.tableIPassLog.CheckDoneColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class IPassLogRowChangeEvent
        Inherits Global.System.EventArgs
        
        ''' <summary>
        ''' The row the event is about, already cast by the table's On* override.
        ''' </summary>
        Private eventRow As IPassLogRow
        
        ''' <summary>
        ''' The DataRowAction passed through unchanged from the base event arguments.
        ''' </summary>
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New(ByVal row As IPassLogRow, ByVal action As Global.System.Data.DataRowAction)
            ' Both values are fixed at construction and exposed read-only.
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Row() As IPassLogRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Signature shared by all four typed row events of IPassLogDataTable.
    ''' </summary>
    Public Delegate Sub IPassLogRowChangeEventHandler(ByVal sender As Object, ByVal e As IPassLogRowChangeEvent)
End Class
