Imports System
Imports System.ComponentModel

Imports MicroFour.StrataFrame
Imports MicroFour.StrataFrame.Security
Imports MicroFour.StrataFrame.Configuration
Imports MicroFour.StrataFrame.Business
Imports MicroFour.StrataFrame.Data
Imports MicroFour.StrataFrame.UI.Windows.Forms


''' <summary>
''' This is one split line of a transaction, stored as a row in dbo.[Transaction] and linked to its
''' parent TransactionBO through ParentId. Each typed property reads and writes the base class's
''' CurrentRow.
''' </summary>
<Serializable()>
Public Class TransactionSplitBO
    Inherits BusinessLayer

#Region " Component Designer generated code "

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The order matters. The base constructor runs first, InitializeComponent then sets the parent
    ''' relationship, and InitializeCustom wires the rule and default-value handlers last.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        InitializeCustom()

    End Sub

    ''' <summary>
    ''' Adding this object to the container before initialization lets the container dispose it
    ''' along with its owner. A Nothing container throws NullReferenceException before any
    ''' initialization runs.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        ' Container.Add comes after MyBase.New, so the container receives an object whose base
        ' part is already built but whose parent relationship and rule handlers are set only by
        ' the two calls below. If InitializeComponent or InitializeCustom throws, the container
        ' still holds the partly set up object.
        MyBase.New()

        'Required for Windows.Forms Class Composition Designer support
        Container.Add(Me)

        'This call is required by the Component Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        InitializeCustom()

    End Sub

    ''' <summary>
    ''' The runtime uses this constructor when it rebuilds a serialized TransactionSplitBO. No other
    ''' constructor runs during deserialization, so the parent relationship and the handlers wired
    ''' by InitializeCustom must be set up again here.
    ''' </summary>
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' Whatever the base restores from info is in place before InitializeComponent runs. The
        ' ParentRelationship the object ends up with is therefore always the one built in code,
        ' not a relationship carried in the serialized data.
        MyBase.New(info, context)
        InitializeComponent()
        InitializeCustom()
    End Sub

    'Component overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Overloads Sub Dispose(ByVal disposing As Boolean)
        ' components is disposed only on an explicit Dispose, never from a finalizer, and it is
        ' Nothing unless something assigned it. The base Dispose always runs last.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Component Designer
    'Do not modify using the Component Designer.
    <System.Diagnostics.DebuggerNonUserCode()> Private Sub InitializeComponent()
      Dim bpr As New BusinessParentRelationship
      bpr.ForeignKeyField = New String() {"ParentId"}
      bpr.ParentBusinessObjectType = "TransactionBO"
      bpr.ParentPrimaryKeyField = New String() {"TransactionID"}
      ParentRelationship = bpr

    End Sub

  ''' <summary>
  ''' This property is hidden from the property grid and from designer code, so the designer never
  ''' writes the collection out. Reads and writes pass straight to the base.
  ''' </summary>
  <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public Overrides Property RequiredFields() As RequiredFieldsCollection
    Get
      Return MyBase.RequiredFields
    End Get
    Set(ByVal Value As RequiredFieldsCollection)
      MyBase.RequiredFields = Value
    End Set
  End Property

  ''' <summary>
  ''' This property is hidden from the property grid and from designer code. Its value is set in
  ''' code by InitializeComponent, which links ParentId on this row to TransactionID on the parent
  ''' TransactionBO.
  ''' </summary>
  <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public Overrides Property ParentRelationship() As MicroFour.StrataFrame.Business.IBusinessParentRelationship
    Get
      Return MyBase.ParentRelationship
    End Get
    Set(ByVal Value As MicroFour.StrataFrame.Business.IBusinessParentRelationship)
      ' InitializeComponent assigns through this setter in every constructor, so the base always
      ' starts with the ParentId-to-TransactionID link. Each constructor builds its own
      ' BusinessParentRelationship, so assigning another value later replaces it for this instance
      ' only.
      MyBase.ParentRelationship = Value
    End Set
  End Property


#End Region

#Region " BO Helper Methods "


    ''' <summary>
    ''' The names and .NET types here must match the typed properties, FieldDbTypes and
    ''' AllFieldNames. The order follows the field enum, 0 to 40.
    ''' </summary>
    Protected Overrides Function CreateTableSchema() As System.Data.DataColumn()
        ' Each call builds a new array of new DataColumn objects. This matters because a
        ' DataColumn can belong to only one DataTable. No column sets AllowDBNull or DefaultValue,
        ' so by the ADO.NET defaults each column accepts DBNull, and a row made from them holds
        ' DBNull in all 41 fields until something writes them.
        Return New System.Data.DataColumn() {New System.Data.DataColumn("TransactionID", GetType(System.Int32)), _
        New System.Data.DataColumn("ParentId", GetType(System.Int32)), _
        New System.Data.DataColumn("RecordType", GetType(System.String)), _
        New System.Data.DataColumn("TransactionDate", GetType(System.DateTime)), _
        New System.Data.DataColumn("AccountGroup", GetType(System.String)), _
        New System.Data.DataColumn("AccountCode", GetType(System.String)), _
        New System.Data.DataColumn("TransactionDesc", GetType(System.String)), _
        New System.Data.DataColumn("Ref", GetType(System.String)), _
        New System.Data.DataColumn("InvoiceNumber", GetType(System.String)), _
        New System.Data.DataColumn("InvoiceDate", GetType(System.DateTime)), _
        New System.Data.DataColumn("CustomerID", GetType(System.Int32)), _
        New System.Data.DataColumn("CustomerName", GetType(System.String)), _
        New System.Data.DataColumn("ContactName", GetType(System.String)), _
        New System.Data.DataColumn("ContactTitle", GetType(System.String)), _
        New System.Data.DataColumn("Address", GetType(System.String)), _
        New System.Data.DataColumn("City", GetType(System.String)), _
        New System.Data.DataColumn("State", GetType(System.String)), _
        New System.Data.DataColumn("PostCode", GetType(System.String)), _
        New System.Data.DataColumn("Capital", GetType(System.Boolean)), _
        New System.Data.DataColumn("Export", GetType(System.Boolean)), _
        New System.Data.DataColumn("SplitTotalAmt", GetType(System.Double)), _
        New System.Data.DataColumn("GrossAmt", GetType(System.Double)), _
        New System.Data.DataColumn("GrossAmtBusiness", GetType(System.Double)), _
        New System.Data.DataColumn("GrossAmtPrivate", GetType(System.Double)), _
        New System.Data.DataColumn("BusinessPercent", GetType(System.Double)), _
        New System.Data.DataColumn("TaxCode", GetType(System.String)), _
        New System.Data.DataColumn("TaxPercent", GetType(System.Double)), _
        New System.Data.DataColumn("TaxAmt", GetType(System.Double)), _
        New System.Data.DataColumn("TaxAmtPrivate", GetType(System.Double)), _
        New System.Data.DataColumn("TaxAmtBusiness", GetType(System.Double)), _
        New System.Data.DataColumn("NetAmtPrivate", GetType(System.Double)), _
        New System.Data.DataColumn("NetAmtBusiness", GetType(System.Double)), _
        New System.Data.DataColumn("NetAmt", GetType(System.Double)), _
        New System.Data.DataColumn("Notes", GetType(System.String)), _
        New System.Data.DataColumn("ItemCode", GetType(System.String)), _
        New System.Data.DataColumn("Qty", GetType(System.Double)), _
        New System.Data.DataColumn("UnitPrice", GetType(System.Double)), _
        New System.Data.DataColumn("InsUser", GetType(System.String)), _
        New System.Data.DataColumn("InsDate", GetType(System.DateTime)), _
        New System.Data.DataColumn("UpdUser", GetType(System.String)), _
        New System.Data.DataColumn("UpdDate", GetType(System.DateTime))}
    End Function

    ''' <summary>
    ''' The typed field is cast to System.Enum so the base records the broken rule against that
    ''' field.
    ''' </summary>
    Protected Overloads Sub AddBrokenRule(ByVal Field As TransactionSplitBOFieldNames, ByVal ErrorMessage As String)
        ' GrossAmt, for example, reaches the base as a boxed enum value of 21. This overload
        ' passes no name string, so the base gets the field only as that enum value.
        MyBase.AddBrokenRule(CType(Field, System.Enum), ErrorMessage)
    End Sub

    ''' <summary>
    ''' This is the String form, for callers that hold a field name rather than an enum value.
    ''' </summary>
    Protected Overloads Sub AddBrokenRule(ByVal FieldName As String, ByVal ErrorMessage As String)
        ' FieldName is not checked against the 41 column names here. A misspelled name reaches the
        ' base unchanged, and how it is handled depends on the base alone.
        MyBase.AddBrokenRule(FieldName, ErrorMessage)
    End Sub

    ''' <summary>
    ''' This works like AddBrokenRule, except that the message is given as a key rather than as
    ''' text.
    ''' </summary>
    Protected Overloads Sub AddBrokenRuleByKey(ByVal Field As TransactionSplitBOFieldNames, ByVal ErrorMessageKey As String)
        ' As in AddBrokenRule, the boxed enum selects the base overload that takes System.Enum.
        ' ErrorMessageKey passes through untouched, so turning the key into text happens in the
        ' base, not in this class.
        MyBase.AddBrokenRuleByKey(CType(Field, System.Enum), ErrorMessageKey)
    End Sub

    ''' <summary>
    ''' This is the String form of the keyed overload. The field name and the key both go to the
    ''' base exactly as given, with no check that the name is one of the columns.
    ''' </summary>
    Protected Overloads Sub AddBrokenRuleByKey(ByVal FieldName As String, ByVal ErrorMessageKey As String)
        MyBase.AddBrokenRuleByKey(FieldName, ErrorMessageKey)
    End Sub

#End Region

#Region " BO Field Members "

    'Generate All Field Names list and provide access to it
    Protected Overrides ReadOnly Property AllFieldNames() As String
        Get
            ' Every column is prefixed with the table name Transaction. The list must name the
            ' same 41 columns as CreateTableSchema.
            Return "Transaction.TransactionID, Transaction.ParentId, Transaction.RecordType, Transaction.TransactionDate, Transaction.AccountGroup, Transaction.AccountCode, Transaction.TransactionDesc, Transaction.Ref, Transaction.InvoiceNumber, Transaction.InvoiceDate, Transaction.CustomerID, Transaction.CustomerName, Transaction.ContactName, Transaction.ContactTitle, Transaction.Address, Transaction.City, Transaction.State, Transaction.PostCode, Transaction.Capital, Transaction.Export, Transaction.SplitTotalAmt, Transaction.GrossAmt, Transaction.GrossAmtBusiness, Transaction.GrossAmtPrivate, Transaction.BusinessPercent, Transaction.TaxCode, Transaction.TaxPercent, Transaction.TaxAmt, Transaction.TaxAmtPrivate, Transaction.TaxAmtBusiness, Transaction.NetAmtPrivate, Transaction.NetAmtBusiness, Transaction.NetAmt, Transaction.Notes, Transaction.ItemCode, Transaction.Qty, Transaction.UnitPrice, Transaction.InsUser, Transaction.InsDate, Transaction.UpdUser, Transaction.UpdDate"
        End Get
    End Property

    ''' <summary>
    ''' This is the key of the data source this object reads from and writes to.
    ''' </summary>
    Public Overloads Overrides ReadOnly Property Database() As String
        Get
            ' Every instance reports the same key. Changing this string moves all reads and writes
            ' of TransactionSplitBO, for every instance at once, to the data source the new key
            ' names.
            Return "Gst"
        End Get
    End Property

  ''' <summary>
  ''' A single shared array serves every instance. Callers must not change its contents, or the
  ''' primary key changes for all TransactionSplitBO objects.
  ''' </summary>
  Private Shared _PrimaryKeyFields() As String = New String() {"TransactionID"}
  ''' <summary>
  ''' ParentId on a split holds the parent's TransactionID, so both ends of the relationship use a
  ''' column of that name.
  ''' </summary>
  Public Overloads Overrides ReadOnly Property PrimaryKeyFields() As String()
        Get
      ' The key is the single Int32 column TransactionID. The shared array is handed out as it is,
      ' with no copy made per call.
      Return _PrimaryKeyFields
    End Get
  End Property

    ''' <summary>
    ''' Together with TableSchema this gives the two-part name dbo.[Transaction]. The brackets are
    ''' part of the returned text, so any code that compares TableName with a plain table name must
    ''' allow for them.
    ''' </summary>
    Public Overrides ReadOnly Property TableName() As String
        Get
            ' The name is bracketed because TRANSACTION is a reserved word in SQL Server, and an
            ' unbracketed table name would break the generated statements.
            Return "[Transaction]"
        End Get
    End Property

    Public Overrides ReadOnly Property TableSchema() As String
        Get
            Return "dbo"
        End Get
    End Property

#End Region

#Region " Broken Rule Management "

  ''' <summary>
  ''' This flag is shared by the whole process and backs AreCustomDescriptorsEvaluated. It starts
  ''' False, is only ever set to True and is never reset.
  ''' </summary>
  Private Shared _CustomDescriptorsEvaluated As Boolean = False
  ''' <summary>
  ''' The shared constructor puts 41 descriptors in this dictionary, one per column, keyed by
  ''' property name. CUSTOM_FIELD gets none, even though the enum has a member for it.
  ''' </summary>
  Private Shared _PropertyDescriptors As New PropertyDescriptorDictionary(46)
  ' Add list of fields to validate on
  Private Shared _AllFieldsList As New System.Collections.Generic.List(Of System.String)(41)
  'Add a dictionary so we can derive data types
  Private Shared _FieldDbTypes As New Dictionary(Of System.String, System.Data.DbType)(41)
  'Add enum values, not strictly necessary but makes translations better in UI
  Private Shared _FieldEnums As New BusinessLayerFieldEnumDictionary(42)
  ''' <summary>
  ''' 41 is the initial capacity for the 41 columns, not a limit.
  ''' </summary>
  Private Shared _FieldLengths As New System.Collections.Generic.Dictionary(Of System.String, System.Int32)(41)
  ''' <summary>
  ''' This table holds one provider type code per column, keyed by the same bare names as
  ''' _FieldDbTypes. Both tables describe the same 41 columns, so they must gain or lose entries
  ''' together.
  ''' </summary>
  Private Shared _FieldNativeDbTypes As New System.Collections.Generic.Dictionary(Of System.String, System.Int32)(41)
  ''' <summary>
  ''' This table is keyed by field name like the others, but the shared constructor adds no entries
  ''' to it.
  ''' </summary>
  Private Shared _FieldPermissionKeys As New System.Collections.Generic.Dictionary(Of System.String, System.String)(41)

  ''' <summary>
  ''' This runs once per application domain, before the first instance or shared member is used.
  ''' Every table is keyed by the exact column name, so the names must match CreateTableSchema and
  ''' the enum. A duplicate key makes Add throw, the type initializer fails, and every later use of
  ''' the class raises TypeInitializationException.
  ''' </summary>
  Shared Sub New()
    ' Each key is a property name. The type passed here must be that property's type, since the
    ' descriptor converts values to it in SetValue.
    _PropertyDescriptors.Add("TransactionID", New TransactionSplitBOFieldPropertyDescriptor(TransactionSplitBOFieldNames.TransactionID, GetType(System.Int32)))
    ' ParentId is the foreign key named in InitializeComponent's relationship. It is registered as
    ' Int32 here to match both its column and the ParentId property.
    _PropertyDescriptors.Add("ParentId", New TransactionSplitBOFieldPropertyDescriptor(TransactionSplitBOFieldNames.ParentId, GetType(System.Int32)))
    _PropertyDescriptors.Add("RecordType", New TransactionSplitBOFieldPropertyDescriptor(TransactionSplitBOFieldNames.RecordType, GetType(System.String)))
    _PropertyDescriptors.Add("TransactionDate", New TransactionSplitBOFieldPropertyDescriptor(TransactionSplitBOFieldNames.TransactionDate, GetType(System.DateTime)))
    _PropertyDescriptors.Add("AccountGroup", New TransactionSplitBOFieldPropertyDescriptor(TransactionSplitBOFieldNames.AccountGroup, GetType(System.String)))
    _PropertyDescriptors.Add("AccountCode", New TransactionSplitBOFieldPropertyDescriptor(TransactionSplitBOFieldNames.AccountCode, GetType(System.String)))
    _PropertyDescriptors.Add("TransactionDesc", New TransactionSplitBOFieldPropertyDescriptor(TransactionSplitBOFieldNames.TransactionDesc, GetType(System.String)))
    _PropertyDescriptors.Add("Ref", New TransactionSplitBOFieldPropertyDescriptor(TransactionSplitBOFieldNames.Ref, GetType(System.String)))
    _PropertyDescriptors.Add("InvoiceNumber", New TransactionSplitBOFieldPropertyDescriptor(TransactionSplitBOFieldNames.InvoiceNumber, GetType(System.String)))
    _PropertyDescriptors.Add("InvoiceDate", New TransactionSplitBOFieldPropertyDescriptor(TransactionSplitBOFieldNames.InvoiceDate, GetType(System.DateTime)))
    _PropertyDescriptors.Add("CustomerID", New TransactionSplitBOFieldPropertyDescriptor(TransactionSplitBOFieldNames.CustomerID, GetType(System.Int32)))
    _PropertyDescriptors.Add("CustomerName", New TransactionSplitBOFieldPropertyDescriptor(TransactionSplitBOFieldNames.CustomerName, GetType(System.String)))
    _PropertyDescriptors.Add("ContactName", New TransactionSplitBOFieldPropertyDescriptor(TransactionSplitBOFieldNames.ContactName, GetType(System.String)))
    _PropertyDescriptors.Add("ContactTitle", New TransactionSplitBOFieldPropertyDescriptor(TransactionSplitBOFieldNames.ContactTitle, GetType(System.String)))
    _PropertyDescriptors.Add("Address", New TransactionSplitBOFieldPropertyDescriptor(TransactionSplitBOFieldNames.Address, GetType(System.String)))
    _PropertyDescriptors.Add("City", New TransactionSplitBOFieldPropertyDescriptor(TransactionSplitBOFieldNames.City, GetType(System.String)))
    _PropertyDescriptors.Add("State", New TransactionSplitBOFieldPropertyDescriptor(TransactionSplitBOFieldNames.State, GetType(System.String)))
    _PropertyDescriptors.Add("PostCode", New TransactionSplitBOFieldPropertyDescriptor(TransactionSplitBOFieldNames.PostCode, GetType(System.String)))
    ' Capital and Export are the only two Boolean fields, and both are registered with
    ' GetType(System.Boolean) to match their columns.
    _PropertyDescriptors.Add("Capital", New TransactionSplitBOFieldPropertyDescriptor(TransactionSplitBOFieldNames.Capital, GetType(System.Boolean)))
    _PropertyDescriptors.Add("Export", New TransactionSplitBOFieldPropertyDescriptor(TransactionSplitBOFieldNames.Export, GetType(System.Boolean)))
    ' 14 of the 41 fields are Double. They run from SplitTotalAmt through NetAmt, except the
    ' String TaxCode, plus Qty and UnitPrice.
    _PropertyDescriptors.Add("SplitTotalAmt", New TransactionSplitBOFieldPropertyDescriptor(TransactionSplitBOFieldNames.SplitTotalAmt, GetType(System.Double)))
    _PropertyDescriptors.Add("GrossAmt", New TransactionSplitBOFieldPropertyDescriptor(TransactionSplitBOFieldNames.GrossAmt, GetType(System.Double)))
    _PropertyDescriptors.Add("GrossAmtBusiness", New TransactionSplitBOFieldPropertyDescriptor(TransactionSplitBOFieldNames.GrossAmtBusiness, GetType(System.Double)))
    _PropertyDescriptors.Add("GrossAmtPrivate", New TransactionSplitBOFieldPropertyDescriptor(TransactionSplitBOFieldNames.GrossAmtPrivate, GetType(System.Double)))
    _PropertyDescriptors.Add("BusinessPercent", New TransactionSplitBOFieldPropertyDescriptor(TransactionSplitBOFieldNames.BusinessPercent, GetType(System.Double)))
    _PropertyDescriptors.Add("TaxCode", New TransactionSplitBOFieldPropertyDescriptor(TransactionSplitBOFieldNames.TaxCode, GetType(System.String)))
    _PropertyDescriptors.Add("TaxPercent", New TransactionSplitBOFieldPropertyDescriptor(TransactionSplitBOFieldNames.TaxPercent, GetType(System.Double)))
    _PropertyDescriptors.Add("TaxAmt", New TransactionSplitBOFieldPropertyDescriptor(TransactionSplitBOFieldNames.TaxAmt, GetType(System.Double)))
    _PropertyDescriptors.Add("TaxAmtPrivate", New TransactionSplitBOFieldPropertyDescriptor(TransactionSplitBOFieldNames.TaxAmtPrivate, GetType(System.Double)))
    _PropertyDescriptors.Add("TaxAmtBusiness", New TransactionSplitBOFieldPropertyDescriptor(TransactionSplitBOFieldNames.TaxAmtBusiness, GetType(System.Double)))
    _PropertyDescriptors.Add("NetAmtPrivate", New TransactionSplitBOFieldPropertyDescriptor(TransactionSplitBOFieldNames.NetAmtPrivate, GetType(System.Double)))
    _PropertyDescriptors.Add("NetAmtBusiness", New TransactionSplitBOFieldPropertyDescriptor(TransactionSplitBOFieldNames.NetAmtBusiness, GetType(System.Double)))
    _PropertyDescriptors.Add("NetAmt", New TransactionSplitBOFieldPropertyDescriptor(TransactionSplitBOFieldNames.NetAmt, GetType(System.Double)))
    _PropertyDescriptors.Add("Notes", New TransactionSplitBOFieldPropertyDescriptor(TransactionSplitBOFieldNames.Notes, GetType(System.String)))
    _PropertyDescriptors.Add("ItemCode", New TransactionSplitBOFieldPropertyDescriptor(TransactionSplitBOFieldNames.ItemCode, GetType(System.String)))
    _PropertyDescriptors.Add("Qty", New TransactionSplitBOFieldPropertyDescriptor(TransactionSplitBOFieldNames.Qty, GetType(System.Double)))
    _PropertyDescriptors.Add("UnitPrice", New TransactionSplitBOFieldPropertyDescriptor(TransactionSplitBOFieldNames.UnitPrice, GetType(System.Double)))
    _PropertyDescriptors.Add("InsUser", New TransactionSplitBOFieldPropertyDescriptor(TransactionSplitBOFieldNames.InsUser, GetType(System.String)))
    _PropertyDescriptors.Add("InsDate", New TransactionSplitBOFieldPropertyDescriptor(TransactionSplitBOFieldNames.InsDate, GetType(System.DateTime)))
    _PropertyDescriptors.Add("UpdUser", New TransactionSplitBOFieldPropertyDescriptor(TransactionSplitBOFieldNames.UpdUser, GetType(System.String)))
    _PropertyDescriptors.Add("UpdDate", New TransactionSplitBOFieldPropertyDescriptor(TransactionSplitBOFieldNames.UpdDate, GetType(System.DateTime)))

    ' The order matches the field enum and CreateTableSchema.
    _AllFieldsList.Add("TransactionID")
    ' This list holds bare column names with no Transaction. prefix, unlike the AllFieldNames
    ' string. The two must still name the same 41 columns.
    _AllFieldsList.Add("ParentId")
    _AllFieldsList.Add("RecordType")
    _AllFieldsList.Add("TransactionDate")
    _AllFieldsList.Add("AccountGroup")
    _AllFieldsList.Add("AccountCode")
    _AllFieldsList.Add("TransactionDesc")
    _AllFieldsList.Add("Ref")
    _AllFieldsList.Add("InvoiceNumber")
    _AllFieldsList.Add("InvoiceDate")
    _AllFieldsList.Add("CustomerID")
    _AllFieldsList.Add("CustomerName")
    _AllFieldsList.Add("ContactName")
    _AllFieldsList.Add("ContactTitle")
    _AllFieldsList.Add("Address")
    _AllFieldsList.Add("City")
    _AllFieldsList.Add("State")
    _AllFieldsList.Add("PostCode")
    _AllFieldsList.Add("Capital")
    _AllFieldsList.Add("Export")
    ' Position in this list equals the enum value. SplitTotalAmt is the 21st entry, so
    ' _AllFieldsList(20) is "SplitTotalAmt", and TransactionSplitBOFieldNames.SplitTotalAmt is 20.
    _AllFieldsList.Add("SplitTotalAmt")
    _AllFieldsList.Add("GrossAmt")
    _AllFieldsList.Add("GrossAmtBusiness")
    _AllFieldsList.Add("GrossAmtPrivate")
    _AllFieldsList.Add("BusinessPercent")
    _AllFieldsList.Add("TaxCode")
    _AllFieldsList.Add("TaxPercent")
    _AllFieldsList.Add("TaxAmt")
    _AllFieldsList.Add("TaxAmtPrivate")
    _AllFieldsList.Add("TaxAmtBusiness")
    _AllFieldsList.Add("NetAmtPrivate")
    _AllFieldsList.Add("NetAmtBusiness")
    _AllFieldsList.Add("NetAmt")
    _AllFieldsList.Add("Notes")
    _AllFieldsList.Add("ItemCode")
    _AllFieldsList.Add("Qty")
    _AllFieldsList.Add("UnitPrice")
    _AllFieldsList.Add("InsUser")
    _AllFieldsList.Add("InsDate")
    _AllFieldsList.Add("UpdUser")
    ' UpdDate is the last entry, which leaves Count at 41 with indexes 0 to 40. CUSTOM_FIELD is
    ' not added, so this list never names it.
    _AllFieldsList.Add("UpdDate")

    ' These must agree with the column types in CreateTableSchema: Int32, String, DateTime,
    ' Boolean and Double each map to the DbType of the same name.
    _FieldDbTypes.Add("TransactionID", System.Data.DbType.Int32)
    ' ParentId gets DbType.Int32, the same as TransactionID, matching the Int32 column that
    ' CreateTableSchema declares for it.
    _FieldDbTypes.Add("ParentId", System.Data.DbType.Int32)
    _FieldDbTypes.Add("RecordType", System.Data.DbType.String)
    _FieldDbTypes.Add("TransactionDate", System.Data.DbType.DateTime)
    _FieldDbTypes.Add("AccountGroup", System.Data.DbType.String)
    _FieldDbTypes.Add("AccountCode", System.Data.DbType.String)
    _FieldDbTypes.Add("TransactionDesc", System.Data.DbType.String)
    _FieldDbTypes.Add("Ref", System.Data.DbType.String)
    _FieldDbTypes.Add("InvoiceNumber", System.Data.DbType.String)
    _FieldDbTypes.Add("InvoiceDate", System.Data.DbType.DateTime)
    ' CustomerID is the third and last Int32 field, after TransactionID and ParentId.
    _FieldDbTypes.Add("CustomerID", System.Data.DbType.Int32)
    _FieldDbTypes.Add("CustomerName", System.Data.DbType.String)
    _FieldDbTypes.Add("ContactName", System.Data.DbType.String)
    _FieldDbTypes.Add("ContactTitle", System.Data.DbType.String)
    _FieldDbTypes.Add("Address", System.Data.DbType.String)
    _FieldDbTypes.Add("City", System.Data.DbType.String)
    _FieldDbTypes.Add("State", System.Data.DbType.String)
    _FieldDbTypes.Add("PostCode", System.Data.DbType.String)
    ' Capital and Export are the only two entries that map to DbType.Boolean.
    _FieldDbTypes.Add("Capital", System.Data.DbType.Boolean)
    _FieldDbTypes.Add("Export", System.Data.DbType.Boolean)
    ' DbType.Double describes an 8-byte binary floating-point value. Amounts are therefore
    ' described with the same binary rounding as their Double columns, not as decimal values.
    _FieldDbTypes.Add("SplitTotalAmt", System.Data.DbType.Double)
    _FieldDbTypes.Add("GrossAmt", System.Data.DbType.Double)
    _FieldDbTypes.Add("GrossAmtBusiness", System.Data.DbType.Double)
    _FieldDbTypes.Add("GrossAmtPrivate", System.Data.DbType.Double)
    _FieldDbTypes.Add("BusinessPercent", System.Data.DbType.Double)
    _FieldDbTypes.Add("TaxCode", System.Data.DbType.String)
    _FieldDbTypes.Add("TaxPercent", System.Data.DbType.Double)
    _FieldDbTypes.Add("TaxAmt", System.Data.DbType.Double)
    _FieldDbTypes.Add("TaxAmtPrivate", System.Data.DbType.Double)
    _FieldDbTypes.Add("TaxAmtBusiness", System.Data.DbType.Double)
    _FieldDbTypes.Add("NetAmtPrivate", System.Data.DbType.Double)
    _FieldDbTypes.Add("NetAmtBusiness", System.Data.DbType.Double)
    _FieldDbTypes.Add("NetAmt", System.Data.DbType.Double)
    _FieldDbTypes.Add("Notes", System.Data.DbType.String)
    _FieldDbTypes.Add("ItemCode", System.Data.DbType.String)
    _FieldDbTypes.Add("Qty", System.Data.DbType.Double)
    _FieldDbTypes.Add("UnitPrice", System.Data.DbType.Double)
    _FieldDbTypes.Add("InsUser", System.Data.DbType.String)
    _FieldDbTypes.Add("InsDate", System.Data.DbType.DateTime)
    _FieldDbTypes.Add("UpdUser", System.Data.DbType.String)
    _FieldDbTypes.Add("UpdDate", System.Data.DbType.DateTime)

    ' Each entry pairs a bare column name with its enum member. For example, the entry for
    ' "GrossAmt" holds TransactionSplitBOFieldNames.GrossAmt, value 21.
    _FieldEnums.Add("TransactionID", TransactionSplitBOFieldNames.TransactionID)
    _FieldEnums.Add("ParentId", TransactionSplitBOFieldNames.ParentId)
    _FieldEnums.Add("RecordType", TransactionSplitBOFieldNames.RecordType)
    _FieldEnums.Add("TransactionDate", TransactionSplitBOFieldNames.TransactionDate)
    _FieldEnums.Add("AccountGroup", TransactionSplitBOFieldNames.AccountGroup)
    _FieldEnums.Add("AccountCode", TransactionSplitBOFieldNames.AccountCode)
    _FieldEnums.Add("TransactionDesc", TransactionSplitBOFieldNames.TransactionDesc)
    _FieldEnums.Add("Ref", TransactionSplitBOFieldNames.Ref)
    _FieldEnums.Add("InvoiceNumber", TransactionSplitBOFieldNames.InvoiceNumber)
    _FieldEnums.Add("InvoiceDate", TransactionSplitBOFieldNames.InvoiceDate)
    _FieldEnums.Add("CustomerID", TransactionSplitBOFieldNames.CustomerID)
    _FieldEnums.Add("CustomerName", TransactionSplitBOFieldNames.CustomerName)
    _FieldEnums.Add("ContactName", TransactionSplitBOFieldNames.ContactName)
    _FieldEnums.Add("ContactTitle", TransactionSplitBOFieldNames.ContactTitle)
    _FieldEnums.Add("Address", TransactionSplitBOFieldNames.Address)
    _FieldEnums.Add("City", TransactionSplitBOFieldNames.City)
    _FieldEnums.Add("State", TransactionSplitBOFieldNames.State)
    _FieldEnums.Add("PostCode", TransactionSplitBOFieldNames.PostCode)
    _FieldEnums.Add("Capital", TransactionSplitBOFieldNames.Capital)
    _FieldEnums.Add("Export", TransactionSplitBOFieldNames.Export)
    _FieldEnums.Add("SplitTotalAmt", TransactionSplitBOFieldNames.SplitTotalAmt)
    _FieldEnums.Add("GrossAmt", TransactionSplitBOFieldNames.GrossAmt)
    _FieldEnums.Add("GrossAmtBusiness", TransactionSplitBOFieldNames.GrossAmtBusiness)
    _FieldEnums.Add("GrossAmtPrivate", TransactionSplitBOFieldNames.GrossAmtPrivate)
    _FieldEnums.Add("BusinessPercent", TransactionSplitBOFieldNames.BusinessPercent)
    _FieldEnums.Add("TaxCode", TransactionSplitBOFieldNames.TaxCode)
    _FieldEnums.Add("TaxPercent", TransactionSplitBOFieldNames.TaxPercent)
    _FieldEnums.Add("TaxAmt", TransactionSplitBOFieldNames.TaxAmt)
    _FieldEnums.Add("TaxAmtPrivate", TransactionSplitBOFieldNames.TaxAmtPrivate)
    _FieldEnums.Add("TaxAmtBusiness", TransactionSplitBOFieldNames.TaxAmtBusiness)
    _FieldEnums.Add("NetAmtPrivate", TransactionSplitBOFieldNames.NetAmtPrivate)
    _FieldEnums.Add("NetAmtBusiness", TransactionSplitBOFieldNames.NetAmtBusiness)
    _FieldEnums.Add("NetAmt", TransactionSplitBOFieldNames.NetAmt)
    _FieldEnums.Add("Notes", TransactionSplitBOFieldNames.Notes)
    _FieldEnums.Add("ItemCode", TransactionSplitBOFieldNames.ItemCode)
    _FieldEnums.Add("Qty", TransactionSplitBOFieldNames.Qty)
    _FieldEnums.Add("UnitPrice", TransactionSplitBOFieldNames.UnitPrice)
    _FieldEnums.Add("InsUser", TransactionSplitBOFieldNames.InsUser)
    _FieldEnums.Add("InsDate", TransactionSplitBOFieldNames.InsDate)
    _FieldEnums.Add("UpdUser", TransactionSplitBOFieldNames.UpdUser)
    _FieldEnums.Add("UpdDate", TransactionSplitBOFieldNames.UpdDate)
    ' This is the only entry with no column, which is why this table holds 42 entries and the
    ' others hold 41.
    _FieldEnums.Add("CUSTOM_FIELD", TransactionSplitBOFieldNames.CUSTOM_FIELD)

    ' These are maximum lengths for String columns, with 0 for numbers, dates and Booleans. For
    ' example, InvoiceNumber holds at most 6 characters and TaxCode at most 3.
    _FieldLengths.Add("TransactionID", 0)
    _FieldLengths.Add("ParentId", 0)
    ' RecordType holds at most one character, as does AccountGroup two lines down. These two are
    ' the shortest String columns.
    _FieldLengths.Add("RecordType", 1)
    _FieldLengths.Add("TransactionDate", 0)
    _FieldLengths.Add("AccountGroup", 1)
    _FieldLengths.Add("AccountCode", 15)
    _FieldLengths.Add("TransactionDesc", 50)
    _FieldLengths.Add("Ref", 50)
    _FieldLengths.Add("InvoiceNumber", 6)
    _FieldLengths.Add("InvoiceDate", 0)
    _FieldLengths.Add("CustomerID", 0)
    _FieldLengths.Add("CustomerName", 40)
    _FieldLengths.Add("ContactName", 30)
    _FieldLengths.Add("ContactTitle", 50)
    ' Address allows 60 characters, the longest String column after Notes.
    _FieldLengths.Add("Address", 60)
    _FieldLengths.Add("City", 20)
    _FieldLengths.Add("State", 15)
    _FieldLengths.Add("PostCode", 10)
    _FieldLengths.Add("Capital", 0)
    _FieldLengths.Add("Export", 0)
    _FieldLengths.Add("SplitTotalAmt", 0)
    _FieldLengths.Add("GrossAmt", 0)
    _FieldLengths.Add("GrossAmtBusiness", 0)
    _FieldLengths.Add("GrossAmtPrivate", 0)
    _FieldLengths.Add("BusinessPercent", 0)
    _FieldLengths.Add("TaxCode", 3)
    _FieldLengths.Add("TaxPercent", 0)
    _FieldLengths.Add("TaxAmt", 0)
    _FieldLengths.Add("TaxAmtPrivate", 0)
    _FieldLengths.Add("TaxAmtBusiness", 0)
    _FieldLengths.Add("NetAmtPrivate", 0)
    _FieldLengths.Add("NetAmtBusiness", 0)
    _FieldLengths.Add("NetAmt", 0)
    ' Notes allows 255 characters, the longest of the 18 String columns.
    _FieldLengths.Add("Notes", 255)
    _FieldLengths.Add("ItemCode", 15)
    _FieldLengths.Add("Qty", 0)
    _FieldLengths.Add("UnitPrice", 0)
    _FieldLengths.Add("InsUser", 20)
    _FieldLengths.Add("InsDate", 0)
    _FieldLengths.Add("UpdUser", 20)
    _FieldLengths.Add("UpdDate", 0)

    ' These are provider type codes, one per column. Every column of the same .NET type carries
    ' the same code here: 3 for each Int32, 203 for each String, 7 for each DateTime, 11 for each
    ' Boolean and 5 for each Double. Give a new column the code already used for its type.
    _FieldNativeDbTypes.Add("TransactionID", 3)
    _FieldNativeDbTypes.Add("ParentId", 3)
    _FieldNativeDbTypes.Add("RecordType", 203)
    ' TransactionDate gets 7. That code is shared by all four DateTime columns: TransactionDate,
    ' InvoiceDate, InsDate and UpdDate.
    _FieldNativeDbTypes.Add("TransactionDate", 7)
    _FieldNativeDbTypes.Add("AccountGroup", 203)
    _FieldNativeDbTypes.Add("AccountCode", 203)
    _FieldNativeDbTypes.Add("TransactionDesc", 203)
    _FieldNativeDbTypes.Add("Ref", 203)
    _FieldNativeDbTypes.Add("InvoiceNumber", 203)
    _FieldNativeDbTypes.Add("InvoiceDate", 7)
    _FieldNativeDbTypes.Add("CustomerID", 3)
    _FieldNativeDbTypes.Add("CustomerName", 203)
    _FieldNativeDbTypes.Add("ContactName", 203)
    _FieldNativeDbTypes.Add("ContactTitle", 203)
    _FieldNativeDbTypes.Add("Address", 203)
    _FieldNativeDbTypes.Add("City", 203)
    _FieldNativeDbTypes.Add("State", 203)
    _FieldNativeDbTypes.Add("PostCode", 203)
    _FieldNativeDbTypes.Add("Capital", 11)
    _FieldNativeDbTypes.Add("Export", 11)
    _FieldNativeDbTypes.Add("SplitTotalAmt", 5)
    _FieldNativeDbTypes.Add("GrossAmt", 5)
    _FieldNativeDbTypes.Add("GrossAmtBusiness", 5)
    _FieldNativeDbTypes.Add("GrossAmtPrivate", 5)
    _FieldNativeDbTypes.Add("BusinessPercent", 5)
    _FieldNativeDbTypes.Add("TaxCode", 203)
    _FieldNativeDbTypes.Add("TaxPercent", 5)
    _FieldNativeDbTypes.Add("TaxAmt", 5)
    _FieldNativeDbTypes.Add("TaxAmtPrivate", 5)
    _FieldNativeDbTypes.Add("TaxAmtBusiness", 5)
    _FieldNativeDbTypes.Add("NetAmtPrivate", 5)
    _FieldNativeDbTypes.Add("NetAmtBusiness", 5)
    _FieldNativeDbTypes.Add("NetAmt", 5)
    _FieldNativeDbTypes.Add("Notes", 203)
    _FieldNativeDbTypes.Add("ItemCode", 203)
    _FieldNativeDbTypes.Add("Qty", 5)
    _FieldNativeDbTypes.Add("UnitPrice", 5)
    _FieldNativeDbTypes.Add("InsUser", 203)
    _FieldNativeDbTypes.Add("InsDate", 7)
    _FieldNativeDbTypes.Add("UpdUser", 203)
    _FieldNativeDbTypes.Add("UpdDate", 7)
  End Sub

  ''' <summary>
  ''' This returns the shared list itself, so a change made through it affects every instance. The
  ''' same holds for the dictionaries returned below.
  ''' </summary>
  Public Overrides ReadOnly Property AllFieldsList() As System.Collections.Generic.List(Of System.String)
    Get
      Return _AllFieldsList
    End Get
  End Property

  Public Overrides ReadOnly Property FieldDbTypes() As Dictionary(Of System.String, System.Data.DbType)
    Get
      ' Keys are the bare column names. FieldDbTypes("GrossAmt") returns DbType.Double, but the
      ' prefixed "Transaction.GrossAmt" from AllFieldNames is not a key, so looking it up with the
      ' indexer throws KeyNotFoundException.
      Return _FieldDbTypes
    End Get
  End Property

  Public Overrides ReadOnly Property FieldEnums() As BusinessLayerFieldEnumDictionary
    Get
      ' A name that is found here but not in AllFieldsList can only be "CUSTOM_FIELD", which maps
      ' to value 41 although no property or descriptor exists for it.
      Return _FieldEnums
    End Get
  End Property

  Public Overrides ReadOnly Property FieldLengths() As System.Collections.Generic.Dictionary(Of System.String, System.Int32)
    Get
      ' Code that checks input length can read this table. "Address" gives 60, "City" gives 20,
      ' and any number, date or Boolean field gives 0. The typed setters in this class never
      ' consult it.
      Return _FieldLengths
    End Get
  End Property

  Public Overrides ReadOnly Property FieldNativeDbTypes() As System.Collections.Generic.Dictionary(Of System.String, System.Int32)
    Get
      ' A lookup by bare name gives the provider code, for example 5 for "NetAmt". The code always
      ' follows the field's .NET type as listed in the shared constructor.
      Return _FieldNativeDbTypes
    End Get
  End Property

  Public Overrides ReadOnly Property FieldPermissionKeys() As System.Collections.Generic.Dictionary(Of System.String, System.String)
    Get
      ' The dictionary starts empty. TryGetValue therefore returns False for every field and the
      ' indexer throws KeyNotFoundException, until a caller adds entries through this reference.
      ' Any entries added then apply to every instance.
      Return _FieldPermissionKeys
    End Get
  End Property

  'Define properties for each field
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
  <Description("TransactionID"), BusinessFieldDisplayInEditor()> _
  Public Property TransactionID() As Int32
    Get
      ' CType throws InvalidCastException when the column holds DBNull, so a null value can't be
      ' read through this property; check the row for DBNull first. The same holds for every
      ' getter below, the String ones included.
      Return CType(MyBase.CurrentRow("TransactionID"), Int32)
    End Get
    Set(ByVal Value As Int32)
      ' The old value is compared before the write so that FieldPropertyChanged fires only on a
      ' real change; the write itself always happens. A DBNull column never equals the new value,
      ' so the first assignment after a null always raises the event. The event is raised after
      ' the write, so handlers that read the property see the new value. Every setter below
      ' follows this pattern.
      Dim raiseEvent_ As Boolean = False
      ' With evaluates Me.CurrentRow once, so the comparison and the write below act on the same
      ' DataRow object.
      With Me.CurrentRow
        ' Object.Equals compares the boxed stored value with Value boxed as Int32. A stored 5 and
        ' a new 5 are equal, so assigning 5 again writes 5 and raises nothing.
        If (Not .Item("TransactionID").Equals(Value)) Then
          raiseEvent_ = True
        End If
        ' Value goes into the Int32 column with no conversion. TransactionID is the only column in
        ' PrimaryKeyFields, so this is the setter that changes the row's key.
        .Item("TransactionID") = Value
      End With
      ' The arguments carry enum value 0, which handlers read back as
      ' TransactionSplitBOFieldNames.TransactionID through FieldChanged.
      If raiseEvent_ Then RaiseEvent FieldPropertyChanged(Me, New TransactionSplitBOFieldChangedEventArgs(TransactionSplitBOFieldNames.TransactionID))
    End Set
  End Property

  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
  <Description("ParentId"), BusinessFieldDisplayInEditor()> _
  Public Property ParentId() As Int32
    Get
      ' ParentId holds the parent's TransactionID under the relationship built in
      ' InitializeComponent. Like every getter here, it throws while the column is DBNull, so a
      ' split whose ParentId has never been written can't be read through this property.
      Return CType(MyBase.CurrentRow("ParentId"), Int32)
    End Get
    Set(ByVal Value As Int32)
      Dim raiseEvent_ As Boolean = False
      With Me.CurrentRow
        If (Not .Item("ParentId").Equals(Value)) Then
          raiseEvent_ = True
        End If
        .Item("ParentId") = Value
      End With
      ' A new ParentId links the row to a different parent key, and the event reports ParentId,
      ' value 1. Nothing in this class checks that a parent with that TransactionID exists.
      If raiseEvent_ Then RaiseEvent FieldPropertyChanged(Me, New TransactionSplitBOFieldChangedEventArgs(TransactionSplitBOFieldNames.ParentId))
    End Set
  End Property

  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
  <Description("RecordType"), BusinessFieldDisplayInEditor()> _
  Public Property RecordType() As String
    Get
      Return CType(MyBase.CurrentRow("RecordType"), String)
    End Get
    Set(ByVal Value As String)
      Dim raiseEvent_ As Boolean = False
      With Me.CurrentRow
        ' For String fields, Equals is String.Equals, which is ordinal and case-sensitive.
        ' Changing RecordType from "a" to "A" counts as a change and raises the event.
        If (Not .Item("RecordType").Equals(Value)) Then
          raiseEvent_ = True
        End If
        .Item("RecordType") = Value
      End With
      If raiseEvent_ Then RaiseEvent FieldPropertyChanged(Me, New TransactionSplitBOFieldChangedEventArgs(TransactionSplitBOFieldNames.RecordType))
    End Set
  End Property

  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
  <Description("TransactionDate"), BusinessFieldDisplayInEditor()> _
  Public Property TransactionDate() As Date
    Get
      Return CType(MyBase.CurrentRow("TransactionDate"), Date)
    End Get
    Set(ByVal Value As Date)
      Dim raiseEvent_ As Boolean = False
      With Me.CurrentRow
        ' DateTime.Equals compares ticks only. A value that differs by a single tick, or only in
        ' time of day, is a change. Two values with equal ticks but different DateTimeKind count
        ' as equal and raise nothing.
        If (Not .Item("TransactionDate").Equals(Value)) Then
          raiseEvent_ = True
        End If
        .Item("TransactionDate") = Value
      End With
      If raiseEvent_ Then RaiseEvent FieldPropertyChanged(Me, New TransactionSplitBOFieldChangedEventArgs(TransactionSplitBOFieldNames.TransactionDate))
    End Set
  End Property

  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
  <Description("AccountGroup"), BusinessFieldDisplayInEditor()> _
  Public Property AccountGroup() As String
    Get
      Return CType(MyBase.CurrentRow("AccountGroup"), String)
    End Get
    Set(ByVal Value As String)
      Dim raiseEvent_ As Boolean = False
      With Me.CurrentRow
        If (Not .Item("AccountGroup").Equals(Value)) Then
          raiseEvent_ = True
        End If
        ' At this comparison, assigning Nothing always counts as a change. Neither a stored String
        ' nor DBNull equals Nothing.
        .Item("AccountGroup") = Value
      End With
      If raiseEvent_ Then RaiseEvent FieldPropertyChanged(Me, New TransactionSplitBOFieldChangedEventArgs(TransactionSplitBOFieldNames.AccountGroup))
    End Set
  End Property

  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
  <Description("AccountCode"), BusinessFieldDisplayInEditor()> _
  Public Property AccountCode() As String
    Get
      Return CType(MyBase.CurrentRow("AccountCode"), String)
    End Get
    Set(ByVal Value As String)
      Dim raiseEvent_ As Boolean = False
      With Me.CurrentRow
        ' Ordinal comparison also counts trailing spaces. Changing AccountCode from "ABC" to "ABC
        ' " is treated as a change and raises the event.
        If (Not .Item("AccountCode").Equals(Value)) Then
          raiseEvent_ = True
        End If
        .Item("AccountCode") = Value
      End With
      If raiseEvent_ Then RaiseEvent FieldPropertyChanged(Me, New TransactionSplitBOFieldChangedEventArgs(TransactionSplitBOFieldNames.AccountCode))
    End Set
  End Property

  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
  <Description("TransactionDesc"), BusinessFieldDisplayInEditor()> _
  Public Property TransactionDesc() As String
    Get
      Return CType(MyBase.CurrentRow("TransactionDesc"), String)
    End Get
    Set(ByVal Value As String)
      Dim raiseEvent_ As Boolean = False
      With Me.CurrentRow
        If (Not .Item("TransactionDesc").Equals(Value)) Then
          raiseEvent_ = True
        End If
        ' This setter does not compare Value with the 50-character length recorded for
        ' TransactionDesc in _FieldLengths. The row takes the text as given.
        .Item("TransactionDesc") = Value
      End With
      If raiseEvent_ Then RaiseEvent FieldPropertyChanged(Me, New TransactionSplitBOFieldChangedEventArgs(TransactionSplitBOFieldNames.TransactionDesc))
    End Set
  End Property

  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
  <Description("Ref"), BusinessFieldDisplayInEditor()> _
  Public Property Ref() As String
    Get
      Return CType(MyBase.CurrentRow("Ref"), String)
    End Get
    Set(ByVal Value As String)
      Dim raiseEvent_ As Boolean = False
      With Me.CurrentRow
        If (Not .Item("Ref").Equals(Value)) Then
          raiseEvent_ = True
        End If
        ' An empty string is not DBNull. Assigning an empty string to a DBNull Ref raises the
        ' event and stores the empty string, which the Ref getter then reads back without
        ' throwing.
        .Item("Ref") = Value
      End With
      If raiseEvent_ Then RaiseEvent FieldPropertyChanged(Me, New TransactionSplitBOFieldChangedEventArgs(TransactionSplitBOFieldNames.Ref))
    End Set
  End Property

  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
  <Description("InvoiceNumber"), BusinessFieldDisplayInEditor()> _
  Public Property InvoiceNumber() As String
    Get
      ' InvoiceNumber is text, not a number, so "000123" and "123" are different values and
      ' leading zeros are kept.
      Return CType(MyBase.CurrentRow("InvoiceNumber"), String)
    End Get
    Set(ByVal Value As String)
      Dim raiseEvent_ As Boolean = False
      With Me.CurrentRow
        If (Not .Item("InvoiceNumber").Equals(Value)) Then
          raiseEvent_ = True
        End If
        .Item("InvoiceNumber") = Value
      End With
      If raiseEvent_ Then RaiseEvent FieldPropertyChanged(Me, New TransactionSplitBOFieldChangedEventArgs(TransactionSplitBOFieldNames.InvoiceNumber))
    End Set
  End Property

  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
  <Description("InvoiceDate"), BusinessFieldDisplayInEditor()> _
  Public Property InvoiceDate() As Date
    Get
      Return CType(MyBase.CurrentRow("InvoiceDate"), Date)
    End Get
    Set(ByVal Value As Date)
      Dim raiseEvent_ As Boolean = False
      With Me.CurrentRow
        ' As with TransactionDate, only ticks are compared. Re-entering the same InvoiceDate with
        ' a different DateTimeKind raises nothing.
        If (Not .Item("InvoiceDate").Equals(Value)) Then
          raiseEvent_ = True
        End If
        .Item("InvoiceDate") = Value
      End With
      If raiseEvent_ Then RaiseEvent FieldPropertyChanged(Me, New TransactionSplitBOFieldChangedEventArgs(TransactionSplitBOFieldNames.InvoiceDate))
    End Set
  End Property

  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
  <Description("CustomerID"), BusinessFieldDisplayInEditor()> _
  Public Property CustomerID() As Int32
    Get
      ' CustomerID is not part of the parent relationship or the primary key. In this class it is
      ' a plain Int32 column under the same DBNull rule as the other getters.
      Return CType(MyBase.CurrentRow("CustomerID"), Int32)
    End Get
    Set(ByVal Value As Int32)
      Dim raiseEvent_ As Boolean = False
      With Me.CurrentRow
        If (Not .Item("CustomerID").Equals(Value)) Then
          raiseEvent_ = True
        End If
        .Item("CustomerID") = Value
      End With
      If raiseEvent_ Then RaiseEvent FieldPropertyChanged(Me, New TransactionSplitBOFieldChangedEventArgs(TransactionSplitBOFieldNames.CustomerID))
    End Set
  End Property

  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
  <Description("CustomerName"), BusinessFieldDisplayInEditor()> _
  Public Property CustomerName() As String
    Get
      ' CustomerName sits in the row beside CustomerID, and no code in this class keeps the two in
      ' step. Setting one leaves the other as it was.
      Return CType(MyBase.CurrentRow("CustomerName"), String)
    End Get
    Set(ByVal Value As String)
      Dim raiseEvent_ As Boolean = False
      With Me.CurrentRow
        If (Not .Item("CustomerName").Equals(Value)) Then
          raiseEvent_ = True
        End If
        .Item("CustomerName") = Value
      End With
      If raiseEvent_ Then RaiseEvent FieldPropertyChanged(Me, New TransactionSplitBOFieldChangedEventArgs(TransactionSplitBOFieldNames.CustomerName))
    End Set
  End Property

  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
  <Description("ContactName"), BusinessFieldDisplayInEditor()> _
  Public Property ContactName() As String
    Get
      Return CType(MyBase.CurrentRow("ContactName"), String)
    End Get
    Set(ByVal Value As String)
      Dim raiseEvent_ As Boolean = False
      With Me.CurrentRow
        If (Not .Item("ContactName").Equals(Value)) Then
          raiseEvent_ = True
        End If
        .Item("ContactName") = Value
      End With
      If raiseEvent_ Then RaiseEvent FieldPropertyChanged(Me, New TransactionSplitBOFieldChangedEventArgs(TransactionSplitBOFieldNames.ContactName))
    End Set
  End Property

  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
  <Description("ContactTitle"), BusinessFieldDisplayInEditor()> _
  Public Property ContactTitle() As String
    Get
      Return CType(MyBase.CurrentRow("ContactTitle"), String)
    End Get
    Set(ByVal Value As String)
      Dim raiseEvent_ As Boolean = False
      With Me.CurrentRow
        If (Not .Item("ContactTitle").Equals(Value)) Then
          raiseEvent_ = True
        End If
        .Item("ContactTitle") = Value
      End With
      If raiseEvent_ Then RaiseEvent FieldPropertyChanged(Me, New TransactionSplitBOFieldChangedEventArgs(TransactionSplitBOFieldNames.ContactTitle))
    End Set
  End Property

  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
  <Description("Address"), BusinessFieldDisplayInEditor()> _
  Public Property Address() As String
    Get
      Return CType(MyBase.CurrentRow("Address"), String)
    End Get
    Set(ByVal Value As String)
      Dim raiseEvent_ As Boolean = False
      With Me.CurrentRow
        If (Not .Item("Address").Equals(Value)) Then
          raiseEvent_ = True
        End If
        .Item("Address") = Value
      End With
      If raiseEvent_ Then RaiseEvent FieldPropertyChanged(Me, New TransactionSplitBOFieldChangedEventArgs(TransactionSplitBOFieldNames.Address))
    End Set
  End Property

  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
  <Description("City"), BusinessFieldDisplayInEditor()> _
  Public Property City() As String
    Get
      Return CType(MyBase.CurrentRow("City"), String)
    End Get
    Set(ByVal Value As String)
      Dim raiseEvent_ As Boolean = False
      With Me.CurrentRow
        If (Not .Item("City").Equals(Value)) Then
          raiseEvent_ = True
        End If
        .Item("City") = Value
      End With
      If raiseEvent_ Then RaiseEvent FieldPropertyChanged(Me, New TransactionSplitBOFieldChangedEventArgs(TransactionSplitBOFieldNames.City))
    End Set
  End Property

  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
  <Description("State"), BusinessFieldDisplayInEditor()> _
  Public Property State() As String
    Get
      Return CType(MyBase.CurrentRow("State"), String)
    End Get
    Set(ByVal Value As String)
      Dim raiseEvent_ As Boolean = False
      With Me.CurrentRow
        If (Not .Item("State").Equals(Value)) Then
          raiseEvent_ = True
        End If
        .Item("State") = Value
      End With
      If raiseEvent_ Then RaiseEvent FieldPropertyChanged(Me, New TransactionSplitBOFieldChangedEventArgs(TransactionSplitBOFieldNames.State))
    End Set
  End Property

  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
  <Description("PostCode"), BusinessFieldDisplayInEditor()> _
  Public Property PostCode() As String
    Get
      ' PostCode is a String of up to 10 characters, so a code with leading zeros keeps them
      ' exactly as entered.
      Return CType(MyBase.CurrentRow("PostCode"), String)
    End Get
    Set(ByVal Value As String)
      Dim raiseEvent_ As Boolean = False
      With Me.CurrentRow
        If (Not .Item("PostCode").Equals(Value)) Then
          raiseEvent_ = True
        End If
        .Item("PostCode") = Value
      End With
      If raiseEvent_ Then RaiseEvent FieldPropertyChanged(Me, New TransactionSplitBOFieldChangedEventArgs(TransactionSplitBOFieldNames.PostCode))
    End Set
  End Property

  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
  <Description("Capital"), BusinessFieldDisplayInEditor()> _
  Public Property Capital() As Boolean
    Get
      ' A Boolean column can also hold DBNull, so Capital has three possible states in the row but
      ' only two through this getter. DBNull throws instead of reading as False.
      Return CType(MyBase.CurrentRow("Capital"), Boolean)
    End Get
    Set(ByVal Value As Boolean)
      Dim raiseEvent_ As Boolean = False
      With Me.CurrentRow
        ' Boxed Booleans compare by value. A stored False and a new False are equal, so assigning
        ' False again raises nothing.
        If (Not .Item("Capital").Equals(Value)) Then
          raiseEvent_ = True
        End If
        .Item("Capital") = Value
      End With
      If raiseEvent_ Then RaiseEvent FieldPropertyChanged(Me, New TransactionSplitBOFieldChangedEventArgs(TransactionSplitBOFieldNames.Capital))
    End Set
  End Property

  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
  <Description("Export"), BusinessFieldDisplayInEditor()> _
  Public Property [Export]() As Boolean
    Get
      Return CType(MyBase.CurrentRow("Export"), Boolean)
    End Get
    Set(ByVal Value As Boolean)
      Dim raiseEvent_ As Boolean = False
      With Me.CurrentRow
        If (Not .Item("Export").Equals(Value)) Then
          raiseEvent_ = True
        End If
        .Item("Export") = Value
      End With
      ' TransactionSplitBOFieldNames.[Export] is value 19, and handlers see it as Export through
      ' FieldChanged.
      If raiseEvent_ Then RaiseEvent FieldPropertyChanged(Me, New TransactionSplitBOFieldChangedEventArgs(TransactionSplitBOFieldNames.[Export]))
    End Set
  End Property

  ''' <summary>
  ''' Amounts are Double, and the change check in the setter is exact. 0.1 + 0.2 gives
  ''' 0.30000000000000004, not 0.3, so a recomputed amount that differs only in its last bit still
  ''' counts as a change and raises the event.
  ''' </summary>
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
  <Description("SplitTotalAmt"), BusinessFieldDisplayInEditor()> _
  Public Property SplitTotalAmt() As Double
    Get
      Return CType(MyBase.CurrentRow("SplitTotalAmt"), Double)
    End Get
    Set(ByVal Value As Double)
      Dim raiseEvent_ As Boolean = False
      With Me.CurrentRow
        ' For boxed Doubles, Equals treats NaN as equal to NaN and 0.0 as equal to -0.0. A second
        ' NaN assignment raises nothing, and replacing 0.0 with -0.0 raises nothing even though
        ' the new value is written.
        If (Not .Item("SplitTotalAmt").Equals(Value)) Then
          raiseEvent_ = True
        End If
        .Item("SplitTotalAmt") = Value
      End With
      If raiseEvent_ Then RaiseEvent FieldPropertyChanged(Me, New TransactionSplitBOFieldChangedEventArgs(TransactionSplitBOFieldNames.SplitTotalAmt))
    End Set
  End Property

  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
  <Description("GrossAmt"), BusinessFieldDisplayInEditor()> _
  Public Property GrossAmt() As Double
    Get
      Return CType(MyBase.CurrentRow("GrossAmt"), Double)
    End Get
    Set(ByVal Value As Double)
      Dim raiseEvent_ As Boolean = False
      With Me.CurrentRow
        If (Not .Item("GrossAmt").Equals(Value)) Then
          raiseEvent_ = True
        End If
        ' Setting GrossAmt recomputes nothing. GrossAmtBusiness, GrossAmtPrivate, the tax amounts
        ' and the net amounts keep their values until each one is assigned, so callers must set
        ' the dependent amounts themselves.
        .Item("GrossAmt") = Value
      End With
      If raiseEvent_ Then RaiseEvent FieldPropertyChanged(Me, New TransactionSplitBOFieldChangedEventArgs(TransactionSplitBOFieldNames.GrossAmt))
    End Set
  End Property

  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
  <Description("GrossAmtBusiness"), BusinessFieldDisplayInEditor()> _
  Public Property GrossAmtBusiness() As Double
    Get
      Return CType(MyBase.CurrentRow("GrossAmtBusiness"), Double)
    End Get
    Set(ByVal Value As Double)
      Dim raiseEvent_ As Boolean = False
      With Me.CurrentRow
        If (Not .Item("GrossAmtBusiness").Equals(Value)) Then
          raiseEvent_ = True
        End If
        .Item("GrossAmtBusiness") = Value
      End With
      If raiseEvent_ Then RaiseEvent FieldPropertyChanged(Me, New TransactionSplitBOFieldChangedEventArgs(TransactionSplitBOFieldNames.GrossAmtBusiness))
    End Set
  End Property

  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
  <Description("GrossAmtPrivate"), BusinessFieldDisplayInEditor()> _
  Public Property GrossAmtPrivate() As Double
    Get
      Return CType(MyBase.CurrentRow("GrossAmtPrivate"), Double)
    End Get
    Set(ByVal Value As Double)
      Dim raiseEvent_ As Boolean = False
      With Me.CurrentRow
        If (Not .Item("GrossAmtPrivate").Equals(Value)) Then
          raiseEvent_ = True
        End If
        .Item("GrossAmtPrivate") = Value
      End With
      If raiseEvent_ Then RaiseEvent FieldPropertyChanged(Me, New TransactionSplitBOFieldChangedEventArgs(TransactionSplitBOFieldNames.GrossAmtPrivate))
    End Set
  End Property

  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
  <Description("BusinessPercent"), BusinessFieldDisplayInEditor()> _
  Public Property BusinessPercent() As Double
    Get
      ' No range check is made here: any Double, negative or above 100, is stored as given.
      ' Nothing in this class derives GrossAmtBusiness or GrossAmtPrivate from this value.
      Return CType(MyBase.CurrentRow("BusinessPercent"), Double)
    End Get
    Set(ByVal Value As Double)
      Dim raiseEvent_ As Boolean = False
      With Me.CurrentRow
        If (Not .Item("BusinessPercent").Equals(Value)) Then
          raiseEvent_ = True
        End If
        .Item("BusinessPercent") = Value
      End With
      If raiseEvent_ Then RaiseEvent FieldPropertyChanged(Me, New TransactionSplitBOFieldChangedEventArgs(TransactionSplitBOFieldNames.BusinessPercent))
    End Set
  End Property

  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
  <Description("TaxCode"), BusinessFieldDisplayInEditor()> _
  Public Property TaxCode() As String
    Get
      Return CType(MyBase.CurrentRow("TaxCode"), String)
    End Get
    Set(ByVal Value As String)
      Dim raiseEvent_ As Boolean = False
      With Me.CurrentRow
        If (Not .Item("TaxCode").Equals(Value)) Then
          raiseEvent_ = True
        End If
        .Item("TaxCode") = Value
      End With
      If raiseEvent_ Then RaiseEvent FieldPropertyChanged(Me, New TransactionSplitBOFieldChangedEventArgs(TransactionSplitBOFieldNames.TaxCode))
    End Set
  End Property

  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
  <Description("TaxPercent"), BusinessFieldDisplayInEditor()> _
  Public Property TaxPercent() As Double
    Get
      Return CType(MyBase.CurrentRow("TaxPercent"), Double)
    End Get
    Set(ByVal Value As Double)
      Dim raiseEvent_ As Boolean = False
      With Me.CurrentRow
        If (Not .Item("TaxPercent").Equals(Value)) Then
          ' TaxPercent is stored independently of TaxCode. Setting one neither looks up nor
          ' changes the other.
          raiseEvent_ = True
        End If
        .Item("TaxPercent") = Value
      End With
      If raiseEvent_ Then RaiseEvent FieldPropertyChanged(Me, New TransactionSplitBOFieldChangedEventArgs(TransactionSplitBOFieldNames.TaxPercent))
    End Set
  End Property

  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
  <Description("TaxAmt"), BusinessFieldDisplayInEditor()> _
  Public Property TaxAmt() As Double
    Get
      Return CType(MyBase.CurrentRow("TaxAmt"), Double)
    End Get
    Set(ByVal Value As Double)
      Dim raiseEvent_ As Boolean = False
      With Me.CurrentRow
        If (Not .Item("TaxAmt").Equals(Value)) Then
          raiseEvent_ = True
        End If
        ' TaxAmt is written alone. TaxAmtPrivate and TaxAmtBusiness are separate columns and are
        ' not split from it here.
        .Item("TaxAmt") = Value
      End With
      If raiseEvent_ Then RaiseEvent FieldPropertyChanged(Me, New TransactionSplitBOFieldChangedEventArgs(TransactionSplitBOFieldNames.TaxAmt))
    End Set
  End Property

  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
  <Description("TaxAmtPrivate"), BusinessFieldDisplayInEditor()> _
  Public Property TaxAmtPrivate() As Double
    Get
      Return CType(MyBase.CurrentRow("TaxAmtPrivate"), Double)
    End Get
    Set(ByVal Value As Double)
      Dim raiseEvent_ As Boolean = False
      With Me.CurrentRow
        If (Not .Item("TaxAmtPrivate").Equals(Value)) Then
          raiseEvent_ = True
        End If
        .Item("TaxAmtPrivate") = Value
      End With
      If raiseEvent_ Then RaiseEvent FieldPropertyChanged(Me, New TransactionSplitBOFieldChangedEventArgs(TransactionSplitBOFieldNames.TaxAmtPrivate))
    End Set
  End Property

  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
  <Description("TaxAmtBusiness"), BusinessFieldDisplayInEditor()> _
  Public Property TaxAmtBusiness() As Double
    Get
      Return CType(MyBase.CurrentRow("TaxAmtBusiness"), Double)
    End Get
    Set(ByVal Value As Double)
      Dim raiseEvent_ As Boolean = False
      With Me.CurrentRow
        If (Not .Item("TaxAmtBusiness").Equals(Value)) Then
          raiseEvent_ = True
        End If
        .Item("TaxAmtBusiness") = Value
      End With
      If raiseEvent_ Then RaiseEvent FieldPropertyChanged(Me, New TransactionSplitBOFieldChangedEventArgs(TransactionSplitBOFieldNames.TaxAmtBusiness))
    End Set
  End Property

  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
  <Description("NetAmtPrivate"), BusinessFieldDisplayInEditor()> _
  Public Property NetAmtPrivate() As Double
    Get
      Return CType(MyBase.CurrentRow("NetAmtPrivate"), Double)
    End Get
    Set(ByVal Value As Double)
      Dim raiseEvent_ As Boolean = False
      With Me.CurrentRow
        If (Not .Item("NetAmtPrivate").Equals(Value)) Then
          raiseEvent_ = True
        End If
        .Item("NetAmtPrivate") = Value
      End With
      If raiseEvent_ Then RaiseEvent FieldPropertyChanged(Me, New TransactionSplitBOFieldChangedEventArgs(TransactionSplitBOFieldNames.NetAmtPrivate))
    End Set
  End Property

  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
  <Description("NetAmtBusiness"), BusinessFieldDisplayInEditor()> _
  Public Property NetAmtBusiness() As Double
    Get
      Return CType(MyBase.CurrentRow("NetAmtBusiness"), Double)
    End Get
    Set(ByVal Value As Double)
      Dim raiseEvent_ As Boolean = False
      With Me.CurrentRow
        If (Not .Item("NetAmtBusiness").Equals(Value)) Then
          raiseEvent_ = True
        End If
        .Item("NetAmtBusiness") = Value
      End With
      If raiseEvent_ Then RaiseEvent FieldPropertyChanged(Me, New TransactionSplitBOFieldChangedEventArgs(TransactionSplitBOFieldNames.NetAmtBusiness))
    End Set
  End Property

  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
  <Description("NetAmt"), BusinessFieldDisplayInEditor()> _
  Public Property NetAmt() As Double
    Get
      Return CType(MyBase.CurrentRow("NetAmt"), Double)
    End Get
    Set(ByVal Value As Double)
      Dim raiseEvent_ As Boolean = False
      With Me.CurrentRow
        If (Not .Item("NetAmt").Equals(Value)) Then
          raiseEvent_ = True
        End If
        ' NetAmt is not derived from GrossAmt or TaxAmt in this class. It holds whatever was last
        ' assigned to it.
        .Item("NetAmt") = Value
      End With
      If raiseEvent_ Then RaiseEvent FieldPropertyChanged(Me, New TransactionSplitBOFieldChangedEventArgs(TransactionSplitBOFieldNames.NetAmt))
    End Set
  End Property

  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
  <Description("Notes"), BusinessFieldDisplayInEditor()> _
  Public Property Notes() As String
    Get
      Return CType(MyBase.CurrentRow("Notes"), String)
    End Get
    Set(ByVal Value As String)
      Dim raiseEvent_ As Boolean = False
      With Me.CurrentRow
        If (Not .Item("Notes").Equals(Value)) Then
          raiseEvent_ = True
        End If
        ' Notes may hold up to 255 characters according to _FieldLengths. As elsewhere, the setter
        ' does not enforce that length.
        .Item("Notes") = Value
      End With
      If raiseEvent_ Then RaiseEvent FieldPropertyChanged(Me, New TransactionSplitBOFieldChangedEventArgs(TransactionSplitBOFieldNames.Notes))
    End Set
  End Property

  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
  <Description("ItemCode"), BusinessFieldDisplayInEditor()> _
  Public Property ItemCode() As String
    Get
      ' ItemCode is a column of its own, separate from AccountCode, although both allow 15
      ' characters.
      Return CType(MyBase.CurrentRow("ItemCode"), String)
    End Get
    Set(ByVal Value As String)
      Dim raiseEvent_ As Boolean = False
      With Me.CurrentRow
        If (Not .Item("ItemCode").Equals(Value)) Then
          raiseEvent_ = True
        End If
        .Item("ItemCode") = Value
      End With
      If raiseEvent_ Then RaiseEvent FieldPropertyChanged(Me, New TransactionSplitBOFieldChangedEventArgs(TransactionSplitBOFieldNames.ItemCode))
    End Set
  End Property

  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
  <Description("Qty"), BusinessFieldDisplayInEditor()> _
  Public Property Qty() As Double
    Get
      ' Qty is a Double, so a fractional quantity such as 1.5 is stored exactly as given.
      Return CType(MyBase.CurrentRow("Qty"), Double)
    End Get
    Set(ByVal Value As Double)
      Dim raiseEvent_ As Boolean = False
      With Me.CurrentRow
        If (Not .Item("Qty").Equals(Value)) Then
          raiseEvent_ = True
        End If
        ' Qty and UnitPrice are stored independently. Neither setter multiplies them or updates an
        ' amount column, so changing Qty from 2 to 3 leaves every amount as it was.
        .Item("Qty") = Value
      End With
      If raiseEvent_ Then RaiseEvent FieldPropertyChanged(Me, New TransactionSplitBOFieldChangedEventArgs(TransactionSplitBOFieldNames.Qty))
    End Set
  End Property

  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
  <Description("UnitPrice"), BusinessFieldDisplayInEditor()> _
  Public Property UnitPrice() As Double
    Get
      Return CType(MyBase.CurrentRow("UnitPrice"), Double)
    End Get
    Set(ByVal Value As Double)
      Dim raiseEvent_ As Boolean = False
      With Me.CurrentRow
        If (Not .Item("UnitPrice").Equals(Value)) Then
          raiseEvent_ = True
        End If
        .Item("UnitPrice") = Value
      End With
      If raiseEvent_ Then RaiseEvent FieldPropertyChanged(Me, New TransactionSplitBOFieldChangedEventArgs(TransactionSplitBOFieldNames.UnitPrice))
    End Set
  End Property

  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
  <Description("InsUser"), BusinessFieldDisplayInEditor()> _
  Public Property InsUser() As String
    Get
      Return CType(MyBase.CurrentRow("InsUser"), String)
    End Get
    Set(ByVal Value As String)
      Dim raiseEvent_ As Boolean = False
      With Me.CurrentRow
        If (Not .Item("InsUser").Equals(Value)) Then
          raiseEvent_ = True
        End If
        ' No code in this class assigns InsUser, so it holds only what a caller or the base
        ' writes. Like every String getter, it throws while the column is DBNull.
        .Item("InsUser") = Value
      End With
      If raiseEvent_ Then RaiseEvent FieldPropertyChanged(Me, New TransactionSplitBOFieldChangedEventArgs(TransactionSplitBOFieldNames.InsUser))
    End Set
  End Property

  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
  <Description("InsDate"), BusinessFieldDisplayInEditor()> _
  Public Property InsDate() As Date
    Get
      Return CType(MyBase.CurrentRow("InsDate"), Date)
    End Get
    Set(ByVal Value As Date)
      Dim raiseEvent_ As Boolean = False
      With Me.CurrentRow
        If (Not .Item("InsDate").Equals(Value)) Then
          raiseEvent_ = True
        End If
        ' InsDate and UpdDate are ordinary DateTime columns here. This class never calls their
        ' setters on its own when a row is inserted or updated.
        .Item("InsDate") = Value
      End With
      If raiseEvent_ Then RaiseEvent FieldPropertyChanged(Me, New TransactionSplitBOFieldChangedEventArgs(TransactionSplitBOFieldNames.InsDate))
    End Set
  End Property

  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
  <Description("UpdUser"), BusinessFieldDisplayInEditor()> _
  Public Property UpdUser() As String
    Get
      Return CType(MyBase.CurrentRow("UpdUser"), String)
    End Get
    Set(ByVal Value As String)
      Dim raiseEvent_ As Boolean = False
      With Me.CurrentRow
        If (Not .Item("UpdUser").Equals(Value)) Then
          raiseEvent_ = True
        End If
        .Item("UpdUser") = Value
      End With
      If raiseEvent_ Then RaiseEvent FieldPropertyChanged(Me, New TransactionSplitBOFieldChangedEventArgs(TransactionSplitBOFieldNames.UpdUser))
    End Set
  End Property

  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
  <Description("UpdDate"), BusinessFieldDisplayInEditor()> _
  Public Property UpdDate() As Date
    Get
      Return CType(MyBase.CurrentRow("UpdDate"), Date)
    End Get
    Set(ByVal Value As Date)
      Dim raiseEvent_ As Boolean = False
      With Me.CurrentRow
        If (Not .Item("UpdDate").Equals(Value)) Then
          raiseEvent_ = True
        End If
        ' UpdDate is the last field, value 40, so its event carries the highest enum value that
        ' any setter raises.
        .Item("UpdDate") = Value
      End With
      If raiseEvent_ Then RaiseEvent FieldPropertyChanged(Me, New TransactionSplitBOFieldChangedEventArgs(TransactionSplitBOFieldNames.UpdDate))
    End Set
  End Property

    'Broadcast property change events
    Public Delegate Sub TransactionSplitBOFieldPropertyChangedEventHandler(ByVal sender As Object, ByVal e As TransactionSplitBOFieldChangedEventArgs)

    ''' <summary>
    ''' Handlers are kept in the base class's handler list under the key "FieldPropertyChanged", not
    ''' in a field of this class. The key must be identical in all three accessors, or handlers
    ''' added here will never be found when the event is raised.
    ''' </summary>
    Public Custom Event FieldPropertyChanged As TransactionSplitBOFieldPropertyChangedEventHandler
        AddHandler(ByVal value As TransactionSplitBOFieldPropertyChangedEventHandler)
            ' This accessor runs for each AddHandler on FieldPropertyChanged, and for a Handles
            ' clause on a WithEvents variable of this type. The delegate goes to the base, not to
            ' a field of this class.
            MyBase.AddEventHandler("FieldPropertyChanged", value)
        End AddHandler
        RemoveHandler(ByVal value As TransactionSplitBOFieldPropertyChangedEventHandler)
            MyBase.RemoveEventHandler("FieldPropertyChanged", value)
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As TransactionSplitBOFieldChangedEventArgs)
            ' The stored delegate combines all subscribers and is cast back to this handler type.
            ' It is Nothing when nobody has subscribed.
            Dim handler As TransactionSplitBOFieldPropertyChangedEventHandler = CType(MyBase.GetEventHandler("FieldPropertyChanged"), TransactionSplitBOFieldPropertyChangedEventHandler)
            ' The call is skipped when there are no subscribers, so raising the event never fails
            ' for lack of handlers.
            If handler IsNot Nothing Then
                ' The combined delegate calls subscribers one after another on the setter's
                ' thread. If one throws, the later ones don't run, and the exception leaves the
                ' property setter after the row has already been written.
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' The member names match the column names one to one, except CUSTOM_FIELD.
    ''' </summary>
    Public Overrides Function GetFieldEnumType() As System.Type
        ' The returned Type lets callers list all 42 member names, CUSTOM_FIELD included, or turn
        ' a bare column name into its member with [Enum].Parse.
        Return GetType(TransactionSplitBOFieldNames)
    End Function

  ''' <summary>
  ''' The base class stores the field as System.Enum, and FieldChanged casts it back to this class's
  ''' enum.
  ''' </summary>
  Public Class TransactionSplitBOFieldChangedEventArgs
    Inherits MicroFour.StrataFrame.Business.FieldPropertyChangedEventArgs
    Public Sub New(ByVal FieldProperty As TransactionSplitBOFieldNames)
      ' CType to System.Enum boxes the value, so GrossAmt is held as a boxed
      ' TransactionSplitBOFieldNames of 21 rather than as a plain Integer.
      MyBase.new(CType(FieldProperty, System.Enum))
    End Sub
    Public ReadOnly Property FieldChanged() As TransactionSplitBOFieldNames
      Get
        ' Field holds the boxed enum from the constructor, so this cast back succeeds for any args
        ' built by this class. Handlers get a typed value they can use directly in a Select Case.
        Return CType(Field, TransactionSplitBOFieldNames)
      End Get
    End Property
  End Class

  ''' <summary>
  ''' Values 0 to 40 follow the column order in CreateTableSchema, AllFieldNames and the shared
  ''' constructor. CUSTOM_FIELD (41) has no column, property or descriptor case, so GetValue or
  ''' SetValue on it throws "Unknown Field". A new column needs a member here, plus an entry in the
  ''' schema, in AllFieldNames, in every shared table and in both descriptor Select blocks.
  ''' </summary>
  Public Enum TransactionSplitBOFieldNames As Integer
    ''' <summary>
    ''' 0 is also the default of an unassigned TransactionSplitBOFieldNames variable, so an enum
    ''' field that was never set reads as TransactionID rather than failing.
    ''' </summary>
    TransactionID = 0
    ''' <summary>
    ''' ParentId, value 1, is the foreign-key field named in the parent relationship.
    ''' </summary>
    ParentId = 1
    RecordType = 2
    TransactionDate = 3
    AccountGroup = 4
    AccountCode = 5
    TransactionDesc = 6
    Ref = 7
    InvoiceNumber = 8
    InvoiceDate = 9
    CustomerID = 10
    CustomerName = 11
    ContactName = 12
    ContactTitle = 13
    Address = 14
    City = 15
    State = 16
    PostCode = 17
    Capital = 18
    ''' <summary>
    ''' The brackets only escape the name; SetValue and GetValue refer to it without them.
    ''' </summary>
    [Export] = 19
    ''' <summary>
    ''' Values 20 to 32, apart from the String TaxCode at 25, are the Double amount and percent
    ''' fields.
    ''' </summary>
    SplitTotalAmt = 20
    GrossAmt = 21
    GrossAmtBusiness = 22
    GrossAmtPrivate = 23
    BusinessPercent = 24
    ''' <summary>
    ''' TaxCode sits among the Double fields but is a String of up to 3 characters.
    ''' </summary>
    TaxCode = 25
    TaxPercent = 26
    TaxAmt = 27
    TaxAmtPrivate = 28
    TaxAmtBusiness = 29
    NetAmtPrivate = 30
    NetAmtBusiness = 31
    NetAmt = 32
    Notes = 33
    ItemCode = 34
    Qty = 35
    UnitPrice = 36
    InsUser = 37
    InsDate = 38
    UpdUser = 39
    ''' <summary>
    ''' 40 is the last column value, so the 41 values from 0 to 40 line up one to one with the 41
    ''' columns.
    ''' </summary>
    UpdDate = 40
    CUSTOM_FIELD = 41
  End Enum

#End Region

#Region " CheckFieldSecurity Support "

    ''' <summary>
    ''' Handlers receive arguments typed by TransactionSplitBOFieldNames, built by
    ''' CreateNewFieldSecurityEventArgs below.
    ''' </summary>
    Public Delegate Sub CheckFieldSecurityEventHandler(ByVal sender As Object, ByVal e As CheckFieldSecurityEventArgs(Of TransactionSplitBOFieldNames))

    ''' <summary>
    ''' Raising this event with no subscribers does nothing.
    ''' </summary>
    Public Event CheckFieldSecurity As CheckFieldSecurityEventHandler

  ''' <summary>
  ''' The arguments are typed by this class's field enum, so CheckFieldSecurity handlers receive a
  ''' TransactionSplitBOFieldNames value instead of a bare System.Enum.
  ''' </summary>
  Protected Overrides Function CreateNewFieldSecurityEventArgs(ByVal Field As System.Enum, ByVal CustomField As String, ByVal PermissionKey As String, Perm As MicroFour.StrataFrame.Security.PermissionInfo) As CheckFieldSecurityEventArgsBase
    ' All four arguments pass through unchanged. Only the generic type argument makes the result
    ' specific to this class's fields.
    Return New CheckFieldSecurityEventArgs(Of TransactionSplitBOFieldNames)(Field, CustomField, PermissionKey, Perm)
  End Function
  ''' <summary>
  ''' The cast only succeeds for arguments built by CreateNewFieldSecurityEventArgs above. Any other
  ''' CheckFieldSecurityEventArgsBase type throws InvalidCastException.
  ''' </summary>
  Protected Overrides Sub OnCheckFieldSecurity(ByVal e As CheckFieldSecurityEventArgsBase)
    ' Handlers get the same arguments object the base passed in, not a copy, so anything they set
    ' on it is visible to the base once this call returns.
    RaiseEvent CheckFieldSecurity(Me, CType(e, CheckFieldSecurityEventArgs(Of TransactionSplitBOFieldNames)))
  End Sub
#End Region

#Region " Class Property Descriptor "

  ''' <summary>
  ''' Reading this property changes state. It returns the shared flag's previous value and then sets
  ''' the flag to True. So the first read in the process returns False, and every later read, from
  ''' any instance, returns True. Don't read it from debugging or logging code, or the first read
  ''' the base class makes will already return True.
  ''' </summary>
  Protected Overrides ReadOnly Property AreCustomDescriptorsEvaluated() As Boolean
    Get
      ' The old value must be read before the write on the next line. Swapping the two lines would
      ' make even the first read return True, and the base would never see False.
      Dim evaluated As Boolean = _CustomDescriptorsEvaluated
      _CustomDescriptorsEvaluated = True
      Return evaluated
    End Get
  End Property

  ''' <summary>
  ''' The descriptors are built once by the shared constructor and shared by every instance.
  ''' </summary>
  Protected Overrides ReadOnly Property PropertyDescriptors() As PropertyDescriptorDictionary
    Get
      ' Every instance exposes the same descriptor objects, so a change made through this
      ' dictionary affects all TransactionSplitBO instances.
      Return _PropertyDescriptors
    End Get
  End Property

  ''' <summary>
  ''' There is one instance per field, created in the shared constructor. Field selects which typed
  ''' property GetValue and SetValue use.
  ''' </summary>
  Private NotInheritable Class TransactionSplitBOFieldPropertyDescriptor
    Inherits FieldPropertyDescriptor(Of TransactionSplitBOFieldNames)

    ''' <summary>
    ''' GetType is evaluated once, when this nested class's shared fields are set up, and every
    ''' descriptor returns this same Type.
    ''' </summary>
    Private Shared _componentType As Type = GetType(TransactionSplitBO)

    Public Sub New(fieldEnum As TransactionSplitBOFieldNames, fieldType As Type)
      ' fieldEnum becomes the Field that GetValue and SetValue switch on. fieldType is the .NET
      ' type given for that field in the shared constructor.
      MyBase.New(fieldEnum, fieldType)
    End Sub

    ' This refers to the type of the BO class.
    Public Overrides ReadOnly Property ComponentType As Type
      Get
        ' This is always TransactionSplitBO, because the type is cached once in a shared field.
        Return TransactionSplitBOFieldPropertyDescriptor._componentType
      End Get
    End Property

    ''' <summary>
    ''' Writes go through the typed properties rather than straight to the row, so grid and binding
    ''' edits raise FieldPropertyChanged just as code edits do. The component must be a
    ''' TransactionSplitBO, or the cast throws InvalidCastException.
    ''' </summary>
    Public Overrides Sub SetValue(component As Object, value As Object)
      ' Each case casts component to TransactionSplitBO and assigns through the typed property.
      ' The setter's change test and its FieldPropertyChanged event therefore apply to every value
      ' set here.
      Select Case Field
        Case TransactionSplitBOFieldNames.TransactionID
          ' VB converts Nothing to the type's default. A Nothing from a binding therefore stores 0
          ' in the Int32 and Double fields, False in the Boolean fields and Date.MinValue in the
          ' dates, while a DBNull value throws InvalidCastException.
          CType(component, TransactionSplitBO).TransactionID = CType(value, Int32)
        ' A binding that edits ParentId relinks the split through the ParentId setter and raises
        ' FieldPropertyChanged for value 1, just as code does.
        Case TransactionSplitBOFieldNames.ParentId
          CType(component, TransactionSplitBO).ParentId = CType(value, Int32)
        Case TransactionSplitBOFieldNames.RecordType
          ' CType to String converts other types as well. A boxed Int32 5 becomes "5", so a
          ' numeric value bound to RecordType is stored as its text.
          CType(component, TransactionSplitBO).RecordType = CType(value, String)
        Case TransactionSplitBOFieldNames.TransactionDate
          ' A String value goes through VB's date conversion, which throws InvalidCastException
          ' when the text is not a recognizable date.
          CType(component, TransactionSplitBO).TransactionDate = CType(value, Date)
        Case TransactionSplitBOFieldNames.AccountGroup
          CType(component, TransactionSplitBO).AccountGroup = CType(value, String)
        Case TransactionSplitBOFieldNames.AccountCode
          CType(component, TransactionSplitBO).AccountCode = CType(value, String)
        Case TransactionSplitBOFieldNames.TransactionDesc
          CType(component, TransactionSplitBO).TransactionDesc = CType(value, String)
        Case TransactionSplitBOFieldNames.Ref
          CType(component, TransactionSplitBO).Ref = CType(value, String)
        Case TransactionSplitBOFieldNames.InvoiceNumber
          CType(component, TransactionSplitBO).InvoiceNumber = CType(value, String)
        Case TransactionSplitBOFieldNames.InvoiceDate
          CType(component, TransactionSplitBO).InvoiceDate = CType(value, Date)
        Case TransactionSplitBOFieldNames.CustomerID
          ' CType to Int32 rounds halfway values to even: 2.5 becomes 2 and 3.5 becomes 4. A Long
          ' of 3000000000 throws OverflowException.
          CType(component, TransactionSplitBO).CustomerID = CType(value, Int32)
        Case TransactionSplitBOFieldNames.CustomerName
          CType(component, TransactionSplitBO).CustomerName = CType(value, String)
        Case TransactionSplitBOFieldNames.ContactName
          CType(component, TransactionSplitBO).ContactName = CType(value, String)
        Case TransactionSplitBOFieldNames.ContactTitle
          CType(component, TransactionSplitBO).ContactTitle = CType(value, String)
        Case TransactionSplitBOFieldNames.Address
          CType(component, TransactionSplitBO).Address = CType(value, String)
        Case TransactionSplitBOFieldNames.City
          CType(component, TransactionSplitBO).City = CType(value, String)
        Case TransactionSplitBOFieldNames.State
          CType(component, TransactionSplitBO).State = CType(value, String)
        Case TransactionSplitBOFieldNames.PostCode
          CType(component, TransactionSplitBO).PostCode = CType(value, String)
        Case TransactionSplitBOFieldNames.Capital
          ' CType to Boolean turns a numeric 0 into False and any other number into True. It also
          ' accepts the strings "True" and "False".
          CType(component, TransactionSplitBO).Capital = CType(value, Boolean)
        Case TransactionSplitBOFieldNames.Export
          CType(component, TransactionSplitBO).Export = CType(value, Boolean)
        Case TransactionSplitBOFieldNames.SplitTotalAmt
          ' A String value is parsed as a Double, and text that is not a number throws
          ' InvalidCastException.
          CType(component, TransactionSplitBO).SplitTotalAmt = CType(value, Double)
        Case TransactionSplitBOFieldNames.GrossAmt
          CType(component, TransactionSplitBO).GrossAmt = CType(value, Double)
        Case TransactionSplitBOFieldNames.GrossAmtBusiness
          CType(component, TransactionSplitBO).GrossAmtBusiness = CType(value, Double)
        Case TransactionSplitBOFieldNames.GrossAmtPrivate
          CType(component, TransactionSplitBO).GrossAmtPrivate = CType(value, Double)
        Case TransactionSplitBOFieldNames.BusinessPercent
          CType(component, TransactionSplitBO).BusinessPercent = CType(value, Double)
        Case TransactionSplitBOFieldNames.TaxCode
          CType(component, TransactionSplitBO).TaxCode = CType(value, String)
        Case TransactionSplitBOFieldNames.TaxPercent
          CType(component, TransactionSplitBO).TaxPercent = CType(value, Double)
        Case TransactionSplitBOFieldNames.TaxAmt
          CType(component, TransactionSplitBO).TaxAmt = CType(value, Double)
        Case TransactionSplitBOFieldNames.TaxAmtPrivate
          CType(component, TransactionSplitBO).TaxAmtPrivate = CType(value, Double)
        Case TransactionSplitBOFieldNames.TaxAmtBusiness
          CType(component, TransactionSplitBO).TaxAmtBusiness = CType(value, Double)
        Case TransactionSplitBOFieldNames.NetAmtPrivate
          CType(component, TransactionSplitBO).NetAmtPrivate = CType(value, Double)
        Case TransactionSplitBOFieldNames.NetAmtBusiness
          CType(component, TransactionSplitBO).NetAmtBusiness = CType(value, Double)
        Case TransactionSplitBOFieldNames.NetAmt
          CType(component, TransactionSplitBO).NetAmt = CType(value, Double)
        Case TransactionSplitBOFieldNames.Notes
          ' A string longer than 255 characters still passes through, because neither this cast
          ' nor the Notes setter checks its length.
          CType(component, TransactionSplitBO).Notes = CType(value, String)
        Case TransactionSplitBOFieldNames.ItemCode
          CType(component, TransactionSplitBO).ItemCode = CType(value, String)
        Case TransactionSplitBOFieldNames.Qty
          CType(component, TransactionSplitBO).Qty = CType(value, Double)
        Case TransactionSplitBOFieldNames.UnitPrice
          CType(component, TransactionSplitBO).UnitPrice = CType(value, Double)
        Case TransactionSplitBOFieldNames.InsUser
          CType(component, TransactionSplitBO).InsUser = CType(value, String)
        Case TransactionSplitBOFieldNames.InsDate
          CType(component, TransactionSplitBO).InsDate = CType(value, Date)
        Case TransactionSplitBOFieldNames.UpdUser
          CType(component, TransactionSplitBO).UpdUser = CType(value, String)
        Case TransactionSplitBOFieldNames.UpdDate
          CType(component, TransactionSplitBO).UpdDate = CType(value, Date)

        ' This is reached for CUSTOM_FIELD and for any integer cast to the enum outside 0 to 40.
        Case Else
          Throw New BusinessLayerException("Unknown Field")
      End Select
    End Sub

    ''' <summary>
    ''' Value-type fields come back boxed. As with the getters, a DBNull column throws
    ''' InvalidCastException rather than returning Nothing.
    ''' </summary>
    Public Overrides Function GetValue(component As Object) As Object
      ' Reads also go through the typed properties, so GetValue and each property always agree on
      ' conversion and on the DBNull rule.
      Select Case Field
        Case TransactionSplitBOFieldNames.TransactionID
          Return CType(component, TransactionSplitBO).TransactionID
        Case TransactionSplitBOFieldNames.ParentId
          ' ParentId comes back as a boxed Int32. Code comparing it with a parent's key must
          ' compare values, not object references.
          Return CType(component, TransactionSplitBO).ParentId
        Case TransactionSplitBOFieldNames.RecordType
          Return CType(component, TransactionSplitBO).RecordType
        Case TransactionSplitBOFieldNames.TransactionDate
          Return CType(component, TransactionSplitBO).TransactionDate
        Case TransactionSplitBOFieldNames.AccountGroup
          Return CType(component, TransactionSplitBO).AccountGroup
        Case TransactionSplitBOFieldNames.AccountCode
          Return CType(component, TransactionSplitBO).AccountCode
        Case TransactionSplitBOFieldNames.TransactionDesc
          Return CType(component, TransactionSplitBO).TransactionDesc
        Case TransactionSplitBOFieldNames.Ref
          Return CType(component, TransactionSplitBO).Ref
        Case TransactionSplitBOFieldNames.InvoiceNumber
          Return CType(component, TransactionSplitBO).InvoiceNumber
        Case TransactionSplitBOFieldNames.InvoiceDate
          Return CType(component, TransactionSplitBO).InvoiceDate
        Case TransactionSplitBOFieldNames.CustomerID
          Return CType(component, TransactionSplitBO).CustomerID
        Case TransactionSplitBOFieldNames.CustomerName
          Return CType(component, TransactionSplitBO).CustomerName
        Case TransactionSplitBOFieldNames.ContactName
          Return CType(component, TransactionSplitBO).ContactName
        Case TransactionSplitBOFieldNames.ContactTitle
          Return CType(component, TransactionSplitBO).ContactTitle
        Case TransactionSplitBOFieldNames.Address
          Return CType(component, TransactionSplitBO).Address
        Case TransactionSplitBOFieldNames.City
          Return CType(component, TransactionSplitBO).City
        Case TransactionSplitBOFieldNames.State
          Return CType(component, TransactionSplitBO).State
        Case TransactionSplitBOFieldNames.PostCode
          Return CType(component, TransactionSplitBO).PostCode
        Case TransactionSplitBOFieldNames.Capital
          Return CType(component, TransactionSplitBO).Capital
        Case TransactionSplitBOFieldNames.Export
          Return CType(component, TransactionSplitBO).Export
        Case TransactionSplitBOFieldNames.SplitTotalAmt
          ' Double fields come back boxed as Double. A NaN stored in the row is returned as NaN
          ' rather than as an error.
          Return CType(component, TransactionSplitBO).SplitTotalAmt
        Case TransactionSplitBOFieldNames.GrossAmt
          Return CType(component, TransactionSplitBO).GrossAmt
        Case TransactionSplitBOFieldNames.GrossAmtBusiness
          Return CType(component, TransactionSplitBO).GrossAmtBusiness
        Case TransactionSplitBOFieldNames.GrossAmtPrivate
          Return CType(component, TransactionSplitBO).GrossAmtPrivate
        Case TransactionSplitBOFieldNames.BusinessPercent
          Return CType(component, TransactionSplitBO).BusinessPercent
        Case TransactionSplitBOFieldNames.TaxCode
          Return CType(component, TransactionSplitBO).TaxCode
        Case TransactionSplitBOFieldNames.TaxPercent
          Return CType(component, TransactionSplitBO).TaxPercent
        Case TransactionSplitBOFieldNames.TaxAmt
          Return CType(component, TransactionSplitBO).TaxAmt
        Case TransactionSplitBOFieldNames.TaxAmtPrivate
          Return CType(component, TransactionSplitBO).TaxAmtPrivate
        Case TransactionSplitBOFieldNames.TaxAmtBusiness
          Return CType(component, TransactionSplitBO).TaxAmtBusiness
        Case TransactionSplitBOFieldNames.NetAmtPrivate
          Return CType(component, TransactionSplitBO).NetAmtPrivate
        Case TransactionSplitBOFieldNames.NetAmtBusiness
          Return CType(component, TransactionSplitBO).NetAmtBusiness
        Case TransactionSplitBOFieldNames.NetAmt
          Return CType(component, TransactionSplitBO).NetAmt
        Case TransactionSplitBOFieldNames.Notes
          Return CType(component, TransactionSplitBO).Notes
        Case TransactionSplitBOFieldNames.ItemCode
          Return CType(component, TransactionSplitBO).ItemCode
        Case TransactionSplitBOFieldNames.Qty
          Return CType(component, TransactionSplitBO).Qty
        Case TransactionSplitBOFieldNames.UnitPrice
          Return CType(component, TransactionSplitBO).UnitPrice
        Case TransactionSplitBOFieldNames.InsUser
          Return CType(component, TransactionSplitBO).InsUser
        Case TransactionSplitBOFieldNames.InsDate
          Return CType(component, TransactionSplitBO).InsDate
        Case TransactionSplitBOFieldNames.UpdUser
          Return CType(component, TransactionSplitBO).UpdUser
        Case TransactionSplitBOFieldNames.UpdDate
          Return CType(component, TransactionSplitBO).UpdDate

        ' As in SetValue, CUSTOM_FIELD and out-of-range values end up here.
        Case Else
          Throw New BusinessLayerException("Unknown Field")
      End Select
    End Function

  End Class

#End Region

#Region " BO Event Handlers "

  Private Sub BO_CheckRulesOnCurrentRow(ByVal e As MicroFour.StrataFrame.Business.CheckRulesEventArgs)

  End Sub

  Private Sub BO_SetDefaultValues()

  End Sub

  ''' <summary>
  ''' This is called once from each of the three constructors, after InitializeComponent. Calling it
  ''' again would attach a second copy of each handler, and both copies would then run on every rule
  ''' check and every default-value pass.
  ''' </summary>
  Private Sub InitializeCustom()
    ' The base raises CheckRulesOnCurrentRow and decides when BO_CheckRulesOnCurrentRow runs. This
    ' class never calls the handler directly.
    AddHandler MyBase.CheckRulesOnCurrentRow, AddressOf BO_CheckRulesOnCurrentRow
    ' In the same way, BO_SetDefaultValues runs only when the base raises SetDefaultValues.
    AddHandler MyBase.SetDefaultValues, AddressOf BO_SetDefaultValues
  End Sub

#End Region

End Class
