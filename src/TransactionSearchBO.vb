' Exposes each row of the dbo.TransactionSearch source as a StrataFrame business object whose
' typed properties read and write the base class's CurrentRow by column name. The shared
' constructor runs once per type and builds the per-field metadata: property descriptors, the
' ordered field list, DbTypes, enum lookups, lengths, native type codes and permission keys. The
' overridden framework properties then hand those same shared objects to every instance. Each
' column appears in the same order in CreateTableSchema, TransactionSearchBOFieldNames, the typed
' properties, every metadata table and both descriptor switches, so adding or renaming a column
' means touching all of them together. Data binding reaches the typed properties through the
' nested field descriptor, which picks the property from its enum value, and field-security checks
' carry the same enum through a typed event.
Imports System
Imports System.Data
Imports System.Collections.Generic
Imports System.Diagnostics
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System.ComponentModel.Design

Imports MicroFour.StrataFrame
Imports MicroFour.StrataFrame.Business
Imports MicroFour.StrataFrame.Security
Imports MicroFour.StrataFrame.UI.Windows.Forms

''' <summary>
''' Marked Serializable so formatters can persist the object. The protected SerializationInfo
''' constructor is the path they use to recreate it, and it repeats the component and event setup of
''' the public constructors.
''' </summary>
<Serializable()> _
Public Class TransactionSearchBO
    Inherits BusinessLayer

#Region " BO Members "

    ''' <summary>
    ''' Single-element key array returned by PrimaryKeyFields. The same array instance is handed out
    ''' on every call. TransactionID is also the first column in CreateTableSchema and ordinal 0 of
    ''' the field enum.
    ''' </summary>
    Private Shared ReadOnly _primaryKeyFields As String() = _
        New String() {"TransactionID"}

    ''' <summary>
    ''' Designer component container. Dispose releases it only when it is not Nothing, so an
    ''' instance that never receives one disposes cleanly.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Parameterless constructor. The base is set up first, then InitializeComponent, then
    ''' InitEvents, so the rule and default-value handlers are attached before the caller gets the
    ''' object. The shared constructor has already filled the metadata tables by the time any
    ''' instance constructor runs.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        InitializeComponent()

        'hook up events
        Call InitEvents()
    End Sub

    ''' <summary>
    ''' Constructor for designer hosting. It registers the object with the passed container before
    ''' the usual setup, so the container tracks it as one of its components. Passing Nothing makes
    ''' Container.Add throw a NullReferenceException before InitializeComponent or InitEvents runs.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyBase.New()

        'Required for Windows.Forms Class Composition Designer support
        Container.Add(Me)

        InitializeComponent()

        'hook up events
        Call InitEvents()
    End Sub

    ''' <summary>
    ''' Deserialization path. The base rebuilds its state from info and context, then the same
    ''' InitializeComponent and InitEvents steps as the public constructors run. A deserialized
    ''' object therefore ends up with its CheckRulesOnCurrentRow and SetDefaultValues handlers
    ''' attached, just like a freshly constructed one.
    ''' </summary>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)

        InitializeComponent()
        'hook up events
        Call InitEvents()
    End Sub

    ''' <summary>
    ''' Standard dispose pattern. The component container is released only when disposing is True,
    ''' which is an explicit Dispose call rather than finalization. The base call runs in both cases
    ''' so the base class can release its own resources.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region " Designer Components and Code "

#Region " Designer Generated Code - DO NOT modify code or values in this region! "
    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer
    'Do not modify it using the code editor.
    <DebuggerNonUserCode()> _
    Private Sub InitializeComponent()
    End Sub
#End Region

#End Region

#End Region

#Region " BusinessLayer Overrides "

    ''' <summary>
    ''' Overridden only to attach the hidden and non-browsable attributes. These keep the collection
    ''' out of the property grid and out of designer-serialized code. Get and set forward to the
    ''' base unchanged.
    ''' </summary>
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <Browsable(False)> _
    Public Overrides Property RequiredFields() As RequiredFieldsCollection
        Get
            Return MyBase.RequiredFields
        End Get
        Set(ByVal Value As RequiredFieldsCollection)
            MyBase.RequiredFields = Value
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as RequiredFields: forwards to the base and exists only to hide the parent
    ''' relationship from the designer and the property grid.
    ''' </summary>
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <Browsable(False)> _
    Public Overrides Property ParentRelationship() As IBusinessParentRelationship
        Get
            Return MyBase.ParentRelationship
        End Get
        Set(ByVal Value As IBusinessParentRelationship)
            MyBase.ParentRelationship = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns a fixed constant rather than a list built from the columns. The per-field names this
    ''' class supplies come from AllFieldsList instead.
    ''' </summary>
    Protected Overrides ReadOnly Property AllFieldNames() As String
        Get
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Fixed database name reported to the base class. It pairs with TableSchema and TableName to
    ''' describe where this object's data lives.
    ''' </summary>
    Public Overrides ReadOnly Property Database() As String
        Get
            Return "FenlaBex"
        End Get
    End Property

    ''' <summary>
    ''' Hands out the shared key array. With one key column, any key-based lookup the base performs
    ''' works on TransactionID alone.
    ''' </summary>
    Public Overrides ReadOnly Property PrimaryKeyFields() As String()
        Get
            Return _primaryKeyFields
        End Get
    End Property

    ''' <summary>
    ''' The name is returned bare. The schema part is supplied separately by TableSchema, so the two
    ''' overrides must be changed together when the source moves.
    ''' </summary>
    Public Overrides ReadOnly Property TableName() As String
        Get
            ' The view over the transactions, their accounts and groups (Schema.sql).
            Return "TransactionSearch"
        End Get
    End Property

    ''' <summary>
    ''' Schema half of the source name, kept apart from TableName.
    ''' </summary>
    Public Overrides ReadOnly Property TableSchema() As String
        Get
            Return "dbo"
        End Get
    End Property

    ''' <summary>
    ''' Builds this object's table layout: 44 columns whose names and CLR types line up one to one
    ''' with enum ordinals 0 to 43 and with s_FieldDbTypes. Integer pairs with Int32, and String,
    ''' DateTime, Boolean and Double pair with their DbType namesakes. Renaming or reordering a
    ''' column here without the matching change elsewhere breaks the name lookups the typed
    ''' properties do on CurrentRow.
    ''' </summary>
    Protected Overrides Function CreateTableSchema() As System.Data.DataColumn()
        ' No column here carries a read-only flag or a DefaultValue. GrossAndSplitAmt is read-only
        ' only in the sense that its typed property has no setter.
        Return New System.Data.DataColumn() {New System.Data.DataColumn("TransactionID", GetType(Integer)), New System.Data.DataColumn("ParentId", GetType(Integer)), _
                                               New System.Data.DataColumn("RecordType", GetType(String)), New System.Data.DataColumn("TransactionDate", GetType(System.DateTime)), _
                                               New System.Data.DataColumn("AccountGroup", GetType(String)), New System.Data.DataColumn("AccountCode", GetType(String)), _
                                               New System.Data.DataColumn("TransactionDesc", GetType(String)), New System.Data.DataColumn("Ref", GetType(String)), _
                                               New System.Data.DataColumn("InvoiceNumber", GetType(String)), New System.Data.DataColumn("InvoiceDate", GetType(System.DateTime)), _
                                               New System.Data.DataColumn("CustomerID", GetType(Integer)), New System.Data.DataColumn("CustomerName", GetType(String)), _
                                               New System.Data.DataColumn("ContactName", GetType(String)), New System.Data.DataColumn("ContactTitle", GetType(String)), _
                                               New System.Data.DataColumn("Address", GetType(String)), New System.Data.DataColumn("City", GetType(String)), _
                                               New System.Data.DataColumn("State", GetType(String)), New System.Data.DataColumn("PostCode", GetType(String)), _
                                               New System.Data.DataColumn("Capital", GetType(Boolean)), New System.Data.DataColumn("Export", GetType(Boolean)), _
                                               New System.Data.DataColumn("SplitTotalAmt", GetType(Double)), New System.Data.DataColumn("GrossAmt", GetType(Double)), _
                                               New System.Data.DataColumn("GrossAmtBusiness", GetType(Double)), New System.Data.DataColumn("GrossAmtPrivate", GetType(Double)), _
                                               New System.Data.DataColumn("BusinessPercent", GetType(Double)), New System.Data.DataColumn("TaxCode", GetType(String)), _
                                               New System.Data.DataColumn("TaxPercent", GetType(Double)), New System.Data.DataColumn("TaxAmt", GetType(Double)), _
                                               New System.Data.DataColumn("TaxAmtPrivate", GetType(Double)), New System.Data.DataColumn("TaxAmtBusiness", GetType(Double)), _
                                               New System.Data.DataColumn("NetAmtPrivate", GetType(Double)), New System.Data.DataColumn("NetAmtBusiness", GetType(Double)), _
                                               New System.Data.DataColumn("NetAmt", GetType(Double)), New System.Data.DataColumn("Notes", GetType(String)), _
                                               New System.Data.DataColumn("ItemCode", GetType(String)), New System.Data.DataColumn("Qty", GetType(Double)), _
                                               New System.Data.DataColumn("UnitPrice", GetType(Double)), New System.Data.DataColumn("InsUser", GetType(String)), _
                                               New System.Data.DataColumn("InsDate", GetType(System.DateTime)), New System.Data.DataColumn("UpdUser", GetType(String)), _
                                               New System.Data.DataColumn("UpdDate", GetType(System.DateTime)), New System.Data.DataColumn("AccountDesc", GetType(String)), _
                                               New System.Data.DataColumn("AccountGroupDesc", GetType(String)), New System.Data.DataColumn("GrossAndSplitAmt", GetType(Double))}
    End Function


#End Region

#Region " Security Implementation "

    ''' <summary>
    ''' Typed overload that lets rule code name a field by TransactionSearchBOFieldNames. A
    ''' misspelled field then fails at compile time rather than at run time. The enum value is
    ''' passed straight to the base.
    ''' </summary>
    Protected Overloads Sub AddBrokenRule(ByVal Field As TransactionSearchBOFieldNames, ByVal ErrorMessage As String)
        MyBase.AddBrokenRule(Field, ErrorMessage)
    End Sub

    ''' <summary>
    ''' String overload for fields without an enum member, such as custom fields. It forwards
    ''' unchanged.
    ''' </summary>
    Protected Overloads Sub AddBrokenRule(ByVal FieldName As String, ByVal ErrorMessage As String)
        MyBase.AddBrokenRule(FieldName, ErrorMessage)
    End Sub

    ''' <summary>
    ''' Like AddBrokenRule, but passes a message key to the base instead of literal message text,
    ''' using the typed enum to name the field.
    ''' </summary>
    Protected Overloads Sub AddBrokenRuleByKey(ByVal Field As TransactionSearchBOFieldNames, ByVal ErrorMessageKey As String)
        MyBase.AddBrokenRuleByKey(Field, ErrorMessageKey)
    End Sub

    ''' <summary>
    ''' String-named counterpart of the key overload, forwarding both arguments unchanged.
    ''' </summary>
    Protected Overloads Sub AddBrokenRuleByKey(ByVal FieldName As String, ByVal ErrorMessageKey As String)
        MyBase.AddBrokenRuleByKey(FieldName, ErrorMessageKey)
    End Sub


#End Region

#Region "BO Debug Support and Declarations"

    ''' <summary>
    ''' Ordinals 0 to 43 follow the column order of CreateTableSchema exactly. For example, TaxCode
    ''' is 25 and is the 26th column there. These values are the entries of _fieldenums and the
    ''' Select Case labels in the nested descriptor, so inserting a member in the middle shifts
    ''' every later ordinal.
    ''' </summary>
    Public Enum TransactionSearchBOFieldNames As Integer
        TransactionID
        ParentId
        RecordType
        TransactionDate
        AccountGroup
        AccountCode
        TransactionDesc
        Ref
        InvoiceNumber
        InvoiceDate
        CustomerID
        CustomerName
        ContactName
        ContactTitle
        ''' <summary>
        ''' The brackets are VB escape syntax only. The member name is still Address, which matches
        ''' the string key used in every shared table; the same holds for Export below.
        ''' </summary>
        [Address]
        City
        State
        PostCode
        Capital
        [Export]
        SplitTotalAmt
        GrossAmt
        GrossAmtBusiness
        GrossAmtPrivate
        BusinessPercent
        TaxCode
        TaxPercent
        TaxAmt
        TaxAmtPrivate
        TaxAmtBusiness
        NetAmtPrivate
        NetAmtBusiness
        NetAmt
        Notes
        ItemCode
        Qty
        UnitPrice
        InsUser
        InsDate
        UpdUser
        UpdDate
        AccountDesc
        AccountGroupDesc
        GrossAndSplitAmt

        ''' <summary>
        ''' Extra member with ordinal 44, one past the last real column. It is registered in
        ''' _fieldenums under its own name for custom-field support. It has no column, no typed
        ''' property and no descriptor case, so a descriptor asked for it falls into Case Else and
        ''' throws.
        ''' </summary>
        CUSTOM_FIELD
    End Enum

    ''' <summary>
    ''' Reports TransactionSearchBOFieldNames as the enum type that names this object's fields. It
    ''' is the same type used by the typed AddBrokenRule overloads and the security event arguments.
    ''' </summary>
    Public Overrides Function GetFieldEnumType() As Type
        Return GetType(TransactionSearchBOFieldNames)
    End Function

#Region " BusinessLayer Overrides "

    ''' <summary>
    ''' Factory for security-check arguments. It returns the generic argument class closed over this
    ''' class's enum, which is the exact type OnCheckFieldSecurity later casts to.
    ''' </summary>
    Protected Overloads Overrides Function CreateNewFieldSecurityEventArgs(ByVal Field As System.Enum, ByVal CustomField As String, ByVal PermissionKey As String, ByVal Perm As MicroFour.StrataFrame.Security.PermissionInfo) As MicroFour.StrataFrame.Business.CheckFieldSecurityEventArgsBase
        Return New CheckFieldSecurityEventArgs(Of TransactionSearchBOFieldNames)(Field, CustomField, PermissionKey, Perm)
    End Function


    ''' <summary>
    ''' Shadows hides the base event of the same name. Handlers attached through a
    ''' TransactionSearchBO reference therefore receive the enum-typed argument class, so they can
    ''' switch on TransactionSearchBOFieldNames directly.
    ''' </summary>
    Public Shadows Event CheckFieldSecurity(ByVal sender As Object, ByVal e As CheckFieldSecurityEventArgs(Of TransactionSearchBOFieldNames))

    ''' <summary>
    ''' Raises the shadowed event. The CType succeeds for arguments built by
    ''' CreateNewFieldSecurityEventArgs; an argument object of any other type would throw
    ''' InvalidCastException here instead of reaching the handlers.
    ''' </summary>
    Protected Overrides Sub OnCheckFieldSecurity(ByVal e As CheckFieldSecurityEventArgsBase)
        RaiseEvent CheckFieldSecurity(Me, CType(e, CheckFieldSecurityEventArgs(Of TransactionSearchBOFieldNames)))
    End Sub


#End Region

#End Region

#Region " Public Properites "
    ''' <summary>
    ''' Returns whether or not the custom property descriptors have been evaluated and then sets the flag.
    ''' </summary>
    ''' <remarks>
    ''' The first time it will return false, and this allows the client
    ''' to determine whether or not custom property descriptors were used (ie., custom fields).
    ''' </remarks>
    Protected Overrides ReadOnly Property AreCustomDescriptorsEvaluated() As Boolean
        Get
            ' Reading this property has a side effect on shared state. The flag is Shared, so the
            ' first read anywhere in the AppDomain returns False and every later read returns
            ' True, whichever instance asks. For example, instance A reads and gets False, then
            ' instance B reads and gets True. Reading it just to inspect it changes the answer the
            ' next caller sees.
            Dim evaluated As Boolean
            evaluated = m_CustomDescriptorsEvaluated
            m_CustomDescriptorsEvaluated = True
            Return evaluated
        End Get
    End Property

    ''' <summary>
    ''' Returns the list built once in the shared constructor. Every instance gets the same List
    ''' object, so a change made through one instance is seen by all of them.
    ''' </summary>
    Public Overrides ReadOnly Property AllFieldsList() As System.Collections.Generic.List(Of String)
        Get
            Return s_AllFieldsList
        End Get
    End Property

    ''' <summary>
    ''' Shared map from field name to DbType, built once. It holds 44 entries, one per column, with
    ''' no CUSTOM_FIELD entry.
    ''' </summary>
    Public Overrides ReadOnly Property FieldDbTypes() As System.Collections.Generic.Dictionary(Of String, System.Data.DbType)
        Get
            Return s_FieldDbTypes
        End Get
    End Property

    ''' <summary>
    ''' Shared map from field name to enum member: the 44 columns plus CUSTOM_FIELD, 45 entries in
    ''' all.
    ''' </summary>
    Public Overrides ReadOnly Property FieldEnums() As BusinessLayerFieldEnumDictionary
        Get
            Return _fieldenums
        End Get
    End Property

    ''' <summary>
    ''' Shared map of field lengths. Every non-string field has 0 and every string field has a
    ''' positive length, such as 40 for CustomerName.
    ''' </summary>
    Public Overrides ReadOnly Property FieldLengths() As System.Collections.Generic.Dictionary(Of String, Integer)
        Get
            Return _fieldlengths
        End Get
    End Property

    ''' <summary>
    ''' Shared map of per-field native type codes, built once in the shared constructor.
    ''' </summary>
    Public Overrides ReadOnly Property FieldNativeDbTypes() As System.Collections.Generic.Dictionary(Of String, Integer)
        Get
            Return s_FieldNativeDbTypes
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared permission-key dictionary. The shared constructor creates it with no
    ''' entries, so no field has a permission key unless something adds one later.
    ''' </summary>
    Public Overrides ReadOnly Property FieldPermissionKeys() As System.Collections.Generic.Dictionary(Of String, String)
        Get
            Return s_FieldPermissionKeys
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared descriptor dictionary. The class-qualified name makes plain that there is
    ''' one dictionary for the whole type, not one per instance.
    ''' </summary>
    Protected Overrides ReadOnly Property PropertyDescriptors() As PropertyDescriptorDictionary
        Get
            Return TransactionSearchBO.s_PropertyDescriptors
        End Get
    End Property
#End Region

#Region " Public Properties "

    ''' <summary>
    ''' Key column, ordinal 0. The getter casts with CType and has no DBNull check, so a row holding
    ''' DBNull here throws InvalidCastException on read. The setter writes straight into CurrentRow
    ''' with no validation.
    ''' </summary>
    <Description("TransactionID"), Browsable(False), BusinessFieldDisplayInEditor()> _
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property TransactionID() As Integer
        Get
            Return CType(CurrentRow("TransactionID"), Integer)
        End Get
        Set(ByVal Value As Integer)
            CurrentRow("TransactionID") = Value
        End Set
    End Property

    ''' <summary>
    ''' Integer column, ordinal 1, read with the same unguarded cast as TransactionID. A row whose
    ''' ParentId is DBNull throws InvalidCastException when read.
    ''' </summary>
    <Description("ParentId"), Browsable(False), BusinessFieldDisplayInEditor()> _
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property ParentId() As Integer
        Get
            Return CType(CurrentRow("ParentId"), Integer)
        End Get
        Set(ByVal Value As Integer)
            CurrentRow("ParentId") = Value
        End Set
    End Property

    ''' <summary>
    ''' String column with length 1 in _fieldlengths. It is the one string property without the
    ''' DBNull mapping the other strings use: a DBNull value makes CType throw InvalidCastException,
    ''' and an empty string is stored as given rather than as DBNull.
    ''' </summary>
    <Description("RecordType"), Browsable(False), BusinessFieldDisplayInEditor()> _
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property RecordType() As String
        Get
            Return CType(CurrentRow("RecordType"), String)
        End Get
        Set(ByVal Value As String)
            CurrentRow("RecordType") = Value
        End Set
    End Property

    ''' <summary>
    ''' DateTime column with no DBNull guard, so an empty value throws on read. Check
    ''' CurrentRow("TransactionDate") for DBNull first when a row may have no date.
    ''' </summary>
    <Description("TransactionDate"), Browsable(False), BusinessFieldDisplayInEditor()> _
   <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property TransactionDate() As System.DateTime
        Get
            Return CType(CurrentRow("TransactionDate"), System.DateTime)
        End Get
        Set(ByVal Value As System.DateTime)
            CurrentRow("TransactionDate") = Value
        End Set
    End Property


    ''' <summary>
    ''' String column, length 1. It is the first of the string properties that translate between
    ''' DBNull in the row and String.Empty in code, in both directions.
    ''' </summary>
    <Description("AccountGroup"), Browsable(False), BusinessFieldDisplayInEditor()> _
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property AccountGroup() As String
        Get
            ' The value is read as Object first so it can be tested for DBNull before the string
            ' cast, which would throw on DBNull.
            Dim Value As Object = CurrentRow("AccountGroup")
            If Value Is DBNull.Value Then
                Return String.Empty
            Else
                Return CType(Value, String)
            End If
        End Get
        Set(ByVal Value As String)
            ' IsNot compares references, so the DBNull branch runs when Value is the String.Empty
            ' instance itself. Any other string, and Nothing, is written as given. As an example,
            ' a row with DBNull reads back as String.Empty, and writing that String.Empty back
            ' stores DBNull again, leaving the row as it was.
            If Value IsNot String.Empty Then
                CurrentRow("AccountGroup") = Value
            Else
                CurrentRow("AccountGroup") = DBNull.Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' String column, length 15 in _fieldlengths. It uses the same DBNull and String.Empty
    ''' translation as AccountGroup.
    ''' </summary>
    <Description("AccountCode"), Browsable(False), BusinessFieldDisplayInEditor()> _
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property AccountCode() As String
        Get
            Dim Value As Object = CurrentRow("AccountCode")
            If Value Is DBNull.Value Then
                Return String.Empty
            Else
                Return CType(Value, String)
            End If
        End Get
        Set(ByVal Value As String)
            If Value IsNot String.Empty Then
                CurrentRow("AccountCode") = Value
            Else
                CurrentRow("AccountCode") = DBNull.Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' String column, length 50, with the DBNull and String.Empty translation.
    ''' </summary>
    <Description("TransactionDesc"), Browsable(False), BusinessFieldDisplayInEditor()> _
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property TransactionDesc() As String
        Get
            Dim Value As Object = CurrentRow("TransactionDesc")
            If Value Is DBNull.Value Then
                Return String.Empty
            Else
                Return CType(Value, String)
            End If
        End Get
        Set(ByVal Value As String)
            If Value IsNot String.Empty Then
                CurrentRow("TransactionDesc") = Value
            Else
                CurrentRow("TransactionDesc") = DBNull.Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' String column, length 50, with the DBNull and String.Empty translation.
    ''' </summary>
    <Description("Ref"), Browsable(False), BusinessFieldDisplayInEditor()> _
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property Ref() As String
        Get
            Dim Value As Object = CurrentRow("Ref")
            If Value Is DBNull.Value Then
                Return String.Empty
            Else
                Return CType(Value, String)
            End If
        End Get
        Set(ByVal Value As String)
            If Value IsNot String.Empty Then
                CurrentRow("Ref") = Value
            Else
                CurrentRow("Ref") = DBNull.Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' String column, length 6, with the DBNull and String.Empty translation. It is held as text
    ''' even though the other identifiers in this class are Integer.
    ''' </summary>
    <Description("InvoiceNumber"), Browsable(False), BusinessFieldDisplayInEditor()> _
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property InvoiceNumber() As String
        Get
            Dim Value As Object = CurrentRow("InvoiceNumber")
            If Value Is DBNull.Value Then
                Return String.Empty
            Else
                Return CType(Value, String)
            End If
        End Get
        Set(ByVal Value As String)
            If Value IsNot String.Empty Then
                CurrentRow("InvoiceNumber") = Value
            Else
                CurrentRow("InvoiceNumber") = DBNull.Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' DateTime column with no DBNull guard. Reading a row whose InvoiceDate is DBNull throws
    ''' InvalidCastException, so test the column first when the value may be missing.
    ''' </summary>
    <Description("InvoiceDate"), Browsable(False), BusinessFieldDisplayInEditor()> _
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property InvoiceDate() As System.DateTime
        Get
            Return CType(CurrentRow("InvoiceDate"), System.DateTime)
        End Get
        Set(ByVal Value As System.DateTime)
            CurrentRow("InvoiceDate") = Value
        End Set
    End Property

    ''' <summary>
    ''' Integer column, ordinal 10, with the unguarded cast. DBNull throws on read.
    ''' </summary>
    <Description("CustomerID"), Browsable(False), BusinessFieldDisplayInEditor()> _
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property CustomerID() As Integer
        Get
            Return CType(CurrentRow("CustomerID"), Integer)
        End Get
        Set(ByVal Value As Integer)
            CurrentRow("CustomerID") = Value
        End Set
    End Property

    ''' <summary>
    ''' String column, length 40, with the DBNull and String.Empty translation.
    ''' </summary>
    <Description("CustomerName"), Browsable(False), BusinessFieldDisplayInEditor()> _
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property CustomerName() As String
        Get
            Dim Value As Object = CurrentRow("CustomerName")
            If Value Is DBNull.Value Then
                Return String.Empty
            Else
                Return CType(Value, String)
            End If
        End Get
        Set(ByVal Value As String)
            If Value IsNot String.Empty Then
                CurrentRow("CustomerName") = Value
            Else
                CurrentRow("CustomerName") = DBNull.Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' String column, length 30, with the DBNull and String.Empty translation.
    ''' </summary>
    <Description("ContactName"), Browsable(False), BusinessFieldDisplayInEditor()> _
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property ContactName() As String
        Get
            Dim Value As Object = CurrentRow("ContactName")
            If Value Is DBNull.Value Then
                Return String.Empty
            Else
                Return CType(Value, String)
            End If
        End Get
        Set(ByVal Value As String)
            If Value IsNot String.Empty Then
                CurrentRow("ContactName") = Value
            Else
                CurrentRow("ContactName") = DBNull.Value
            End If
        End Set
    End Property


    ''' <summary>
    ''' String column, length 50, with the DBNull and String.Empty translation.
    ''' </summary>
    <Description("ContactTitle"), Browsable(False), BusinessFieldDisplayInEditor()> _
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property ContactTitle() As String
        Get
            Dim Value As Object = CurrentRow("ContactTitle")
            If Value Is DBNull.Value Then
                Return String.Empty
            Else
                Return CType(Value, String)
            End If
        End Get
        Set(ByVal Value As String)
            If Value IsNot String.Empty Then
                CurrentRow("ContactTitle") = Value
            Else
                CurrentRow("ContactTitle") = DBNull.Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' String column, length 60 (the second longest after Notes), with the DBNull and String.Empty
    ''' translation.
    ''' </summary>
    <Description("Address"), Browsable(False), BusinessFieldDisplayInEditor()> _
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property Address() As String
        Get
            Dim Value As Object = CurrentRow("Address")
            If Value Is DBNull.Value Then
                Return String.Empty
            Else
                Return CType(Value, String)
            End If
        End Get
        Set(ByVal Value As String)
            If Value IsNot String.Empty Then
                CurrentRow("Address") = Value
            Else
                CurrentRow("Address") = DBNull.Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' String column, length 20, with the DBNull and String.Empty translation.
    ''' </summary>
    <Description("City"), Browsable(False), BusinessFieldDisplayInEditor()> _
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property City() As String
        Get
            Dim Value As Object = CurrentRow("City")
            If Value Is DBNull.Value Then
                Return String.Empty
            Else
                Return CType(Value, String)
            End If
        End Get
        Set(ByVal Value As String)
            If Value IsNot String.Empty Then
                CurrentRow("City") = Value
            Else
                CurrentRow("City") = DBNull.Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' String column, length 15, with the DBNull and String.Empty translation.
    ''' </summary>
    <Description("State"), Browsable(False), BusinessFieldDisplayInEditor()> _
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property State() As String
        Get
            Dim Value As Object = CurrentRow("State")
            If Value Is DBNull.Value Then
                Return String.Empty
            Else
                Return CType(Value, String)
            End If
        End Get
        Set(ByVal Value As String)
            If Value IsNot String.Empty Then
                CurrentRow("State") = Value
            Else
                CurrentRow("State") = DBNull.Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' String column, length 10, with the DBNull and String.Empty translation.
    ''' </summary>
    <Description("PostCode"), Browsable(False), BusinessFieldDisplayInEditor()> _
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property PostCode() As String
        Get
            Dim Value As Object = CurrentRow("PostCode")
            If Value Is DBNull.Value Then
                Return String.Empty
            Else
                Return CType(Value, String)
            End If
        End Get
        Set(ByVal Value As String)
            If Value IsNot String.Empty Then
                CurrentRow("PostCode") = Value
            Else
                CurrentRow("PostCode") = DBNull.Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean column with no DBNull guard. A DBNull value throws InvalidCastException on read
    ''' rather than reading as False.
    ''' </summary>
    <Description("Capital"), Browsable(False), BusinessFieldDisplayInEditor()> _
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property Capital() As Boolean
        Get
            Return CType(CurrentRow("Capital"), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            CurrentRow("Capital") = Value
        End Set
    End Property

    ''' <summary>
    ''' Boolean column, handled exactly like Capital, so DBNull throws on read.
    ''' </summary>
    <Description("Export"), Browsable(False), BusinessFieldDisplayInEditor()> _
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property Export() As Boolean
        Get
            Return CType(CurrentRow("Export"), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            CurrentRow("Export") = Value
        End Set
    End Property

    ''' <summary>
    ''' Double column with no DBNull guard. Values are binary floating point, so for example 0.1 +
    ''' 0.2 gives 0.30000000000000004. Compare sums of these amounts with a tolerance rather than
    ''' with =.
    ''' </summary>
    <Description("SplitTotalAmt"), Browsable(False), BusinessFieldDisplayInEditor()> _
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property SplitTotalAmt() As Double
        Get
            Return CType(CurrentRow("SplitTotalAmt"), Double)
        End Get
        Set(ByVal Value As Double)
            CurrentRow("SplitTotalAmt") = Value
        End Set
    End Property

    ''' <summary>
    ''' Double column, unguarded. This class derives none of the amount columns from one another, so
    ''' setting GrossAmt leaves TaxAmt, NetAmt and the business and private splits unchanged until
    ''' they are set too.
    ''' </summary>
    <Description("GrossAmt"), Browsable(False), BusinessFieldDisplayInEditor()> _
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property GrossAmt() As Double
        Get
            Return CType(CurrentRow("GrossAmt"), Double)
        End Get
        Set(ByVal Value As Double)
            CurrentRow("GrossAmt") = Value
        End Set
    End Property

    ''' <summary>
    ''' Double column, unguarded; DBNull throws on read.
    ''' </summary>
    <Description("GrossAmtBusiness"), Browsable(False), BusinessFieldDisplayInEditor()> _
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property GrossAmtBusiness() As Double
        Get
            Return CType(CurrentRow("GrossAmtBusiness"), Double)
        End Get
        Set(ByVal Value As Double)
            CurrentRow("GrossAmtBusiness") = Value
        End Set
    End Property

    ''' <summary>
    ''' Double column, unguarded; DBNull throws on read.
    ''' </summary>
    <Description("GrossAmtPrivate"), Browsable(False), BusinessFieldDisplayInEditor()> _
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property GrossAmtPrivate() As Double
        Get
            Return CType(CurrentRow("GrossAmtPrivate"), Double)
        End Get
        Set(ByVal Value As Double)
            CurrentRow("GrossAmtPrivate") = Value
        End Set
    End Property

    ''' <summary>
    ''' Double column, unguarded. Nothing in this class limits its range or relates it to the
    ''' business and private amounts.
    ''' </summary>
    <Description("BusinessPercent"), Browsable(False), BusinessFieldDisplayInEditor()> _
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property BusinessPercent() As Double
        Get
            Return CType(CurrentRow("BusinessPercent"), Double)
        End Get
        Set(ByVal Value As Double)
            CurrentRow("BusinessPercent") = Value
        End Set
    End Property


    ''' <summary>
    ''' String column, length 3, with the DBNull and String.Empty translation.
    ''' </summary>
    <Description("TaxCode"), Browsable(False), BusinessFieldDisplayInEditor()> _
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property TaxCode() As String
        Get
            Dim Value As Object = CurrentRow("TaxCode")
            If Value Is DBNull.Value Then
                Return String.Empty
            Else
                Return CType(Value, String)
            End If
        End Get
        Set(ByVal Value As String)
            If Value IsNot String.Empty Then
                CurrentRow("TaxCode") = Value
            Else
                CurrentRow("TaxCode") = DBNull.Value
            End If
        End Set
    End Property


    ''' <summary>
    ''' Double column, unguarded. Like BusinessPercent, its range is not checked here.
    ''' </summary>
    <Description("TaxPercent"), Browsable(False), BusinessFieldDisplayInEditor()> _
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property TaxPercent() As Double
        Get
            Return CType(CurrentRow("TaxPercent"), Double)
        End Get
        Set(ByVal Value As Double)
            CurrentRow("TaxPercent") = Value
        End Set
    End Property

    ''' <summary>
    ''' Double column, unguarded; DBNull throws on read.
    ''' </summary>
    <Description("TaxAmt"), Browsable(False), BusinessFieldDisplayInEditor()> _
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property TaxAmt() As Double
        Get
            Return CType(CurrentRow("TaxAmt"), Double)
        End Get
        Set(ByVal Value As Double)
            CurrentRow("TaxAmt") = Value
        End Set
    End Property

    ''' <summary>
    ''' Double column, unguarded; DBNull throws on read.
    ''' </summary>
    <Description("TaxAmtPrivate"), Browsable(False), BusinessFieldDisplayInEditor()> _
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property TaxAmtPrivate() As Double
        Get
            Return CType(CurrentRow("TaxAmtPrivate"), Double)
        End Get
        Set(ByVal Value As Double)
            CurrentRow("TaxAmtPrivate") = Value
        End Set
    End Property

    ''' <summary>
    ''' Double column, unguarded; DBNull throws on read.
    ''' </summary>
    <Description("TaxAmtBusiness"), Browsable(False), BusinessFieldDisplayInEditor()> _
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property TaxAmtBusiness() As Double
        Get
            Return CType(CurrentRow("TaxAmtBusiness"), Double)
        End Get
        Set(ByVal Value As Double)
            CurrentRow("TaxAmtBusiness") = Value
        End Set
    End Property

    ''' <summary>
    ''' Double column, unguarded; DBNull throws on read.
    ''' </summary>
    <Description("NetAmtPrivate"), Browsable(False), BusinessFieldDisplayInEditor()> _
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property NetAmtPrivate() As Double
        Get
            Return CType(CurrentRow("NetAmtPrivate"), Double)
        End Get
        Set(ByVal Value As Double)
            CurrentRow("NetAmtPrivate") = Value
        End Set
    End Property

    ''' <summary>
    ''' Double column, unguarded; DBNull throws on read.
    ''' </summary>
    <Description("NetAmtBusiness"), Browsable(False), BusinessFieldDisplayInEditor()> _
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property NetAmtBusiness() As Double
        Get
            Return CType(CurrentRow("NetAmtBusiness"), Double)
        End Get
        Set(ByVal Value As Double)
            CurrentRow("NetAmtBusiness") = Value
        End Set
    End Property

    ''' <summary>
    ''' Double column, unguarded. Its value is whatever the row holds; nothing here computes it from
    ''' gross and tax.
    ''' </summary>
    <Description("NetAmt"), Browsable(False), BusinessFieldDisplayInEditor()> _
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property NetAmt() As Double
        Get
            Return CType(CurrentRow("NetAmt"), Double)
        End Get
        Set(ByVal Value As Double)
            CurrentRow("NetAmt") = Value
        End Set
    End Property

    ''' <summary>
    ''' String column, length 255, the longest in _fieldlengths, with the DBNull and String.Empty
    ''' translation.
    ''' </summary>
    <Description("Notes"), Browsable(False), BusinessFieldDisplayInEditor()> _
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property Notes() As String
        Get
            Dim Value As Object = CurrentRow("Notes")
            If Value Is DBNull.Value Then
                Return String.Empty
            Else
                Return CType(Value, String)
            End If
        End Get
        Set(ByVal Value As String)
            If Value IsNot String.Empty Then
                CurrentRow("Notes") = Value
            Else
                CurrentRow("Notes") = DBNull.Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' String column, length 15, with the DBNull and String.Empty translation.
    ''' </summary>
    <Description("ItemCode"), Browsable(False), BusinessFieldDisplayInEditor()> _
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property ItemCode() As String
        Get
            Dim Value As Object = CurrentRow("ItemCode")
            If Value Is DBNull.Value Then
                Return String.Empty
            Else
                Return CType(Value, String)
            End If
        End Get
        Set(ByVal Value As String)
            If Value IsNot String.Empty Then
                CurrentRow("ItemCode") = Value
            Else
                CurrentRow("ItemCode") = DBNull.Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column, unguarded, so fractional quantities such as 2.5 are held as they are.
    ''' </summary>
    <Description("Qty"), Browsable(False), BusinessFieldDisplayInEditor()> _
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property Qty() As Double
        Get
            Return CType(CurrentRow("Qty"), Double)
        End Get
        Set(ByVal Value As Double)
            CurrentRow("Qty") = Value
        End Set
    End Property

    ''' <summary>
    ''' Double column, unguarded; DBNull throws on read.
    ''' </summary>
    <Description("UnitPrice"), Browsable(False), BusinessFieldDisplayInEditor()> _
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property UnitPrice() As Double
        Get
            Return CType(CurrentRow("UnitPrice"), Double)
        End Get
        Set(ByVal Value As Double)
            CurrentRow("UnitPrice") = Value
        End Set
    End Property

    ''' <summary>
    ''' String column, length 20, with the DBNull and String.Empty translation.
    ''' </summary>
    <Description("InsUser"), Browsable(False), BusinessFieldDisplayInEditor()> _
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property InsUser() As String
        Get
            Dim Value As Object = CurrentRow("InsUser")
            If Value Is DBNull.Value Then
                Return String.Empty
            Else
                Return CType(Value, String)
            End If
        End Get
        Set(ByVal Value As String)
            If Value IsNot String.Empty Then
                CurrentRow("InsUser") = Value
            Else
                CurrentRow("InsUser") = DBNull.Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' DateTime column with no DBNull guard; DBNull throws on read.
    ''' </summary>
    <Description("InsDate"), Browsable(False), BusinessFieldDisplayInEditor()> _
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property InsDate() As System.DateTime
        Get
            Return CType(CurrentRow("InsDate"), System.DateTime)
        End Get
        Set(ByVal Value As System.DateTime)
            CurrentRow("InsDate") = Value
        End Set
    End Property

    ''' <summary>
    ''' String column, length 20, with the DBNull and String.Empty translation.
    ''' </summary>
    <Description("UpdUser"), Browsable(False), BusinessFieldDisplayInEditor()> _
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property UpdUser() As String
        Get
            Dim Value As Object = CurrentRow("UpdUser")
            If Value Is DBNull.Value Then
                Return String.Empty
            Else
                Return CType(Value, String)
            End If
        End Get
        Set(ByVal Value As String)
            If Value IsNot String.Empty Then
                CurrentRow("UpdUser") = Value
            Else
                CurrentRow("UpdUser") = DBNull.Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' DateTime column with no DBNull guard; DBNull throws on read.
    ''' </summary>
    <Description("UpdDate"), Browsable(False), BusinessFieldDisplayInEditor()> _
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property UpdDate() As System.DateTime
        Get
            Return CType(CurrentRow("UpdDate"), System.DateTime)
        End Get
        Set(ByVal Value As System.DateTime)
            CurrentRow("UpdDate") = Value
        End Set
    End Property

    ''' <summary>
    ''' String column, length 40, with the DBNull and String.Empty translation.
    ''' </summary>
    <Description("AccountDesc"), Browsable(False), BusinessFieldDisplayInEditor()> _
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property AccountDesc() As String
        Get
            Dim Value As Object = CurrentRow("AccountDesc")
            If Value Is DBNull.Value Then
                Return String.Empty
            Else
                Return CType(Value, String)
            End If
        End Get
        Set(ByVal Value As String)
            If Value IsNot String.Empty Then
                CurrentRow("AccountDesc") = Value
            Else
                CurrentRow("AccountDesc") = DBNull.Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' String column, length 50, with the DBNull and String.Empty translation.
    ''' </summary>
    <Description("AccountGroupDesc"), Browsable(False), BusinessFieldDisplayInEditor()> _
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property AccountGroupDesc() As String
        Get
            Dim Value As Object = CurrentRow("AccountGroupDesc")
            If Value Is DBNull.Value Then
                Return String.Empty
            Else
                Return CType(Value, String)
            End If
        End Get
        Set(ByVal Value As String)
            If Value IsNot String.Empty Then
                CurrentRow("AccountGroupDesc") = Value
            Else
                CurrentRow("AccountGroupDesc") = DBNull.Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The only read-only property and the only one typed Nullable(Of Double). DBNull becomes
    ''' Nothing rather than throwing or becoming 0. For example, DBNull reads as a value with
    ''' HasValue False, and 12.5 reads as 12.5.
    ''' </summary>
    <Description("GrossAndSplitAmt"), Browsable(False), BusinessFieldDisplayInEditor()> _
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GrossAndSplitAmt() As Nullable(Of Double)
        Get
            Dim Value As Object = CurrentRow("GrossAndSplitAmt")
            If Value Is DBNull.Value Then
                Return Nothing
            Else
                ' CType unboxes the stored Double before wrapping it. A non-DBNull value that
                ' cannot convert to Double would throw here.
                Return New Nullable(Of Double)(CType(Value, Double))
            End If
        End Get
    End Property

#End Region

#Region " Private Members "

    'does the property descriptors already have the type overrides included
    Private Shared m_CustomDescriptorsEvaluated As Boolean = False

#Region " Shared Members "

    'The shared Property Descriptor collection instance used by all objects of this class.
    Private Shared s_PropertyDescriptors As PropertyDescriptorDictionary

    ''' <summary>
    ''' Ordered list of the 44 column names, in enum ordinal order.
    ''' </summary>
    Private Shared s_AllFieldsList As List(Of String)

    ''' <summary>
    ''' Field name to DbType, one entry per column.
    ''' </summary>
    Private Shared s_FieldDbTypes As Dictionary(Of String, DbType)

    ''' <summary>
    ''' Field name to enum member, including the CUSTOM_FIELD entry.
    ''' </summary>
    Private Shared _fieldenums As BusinessLayerFieldEnumDictionary

    ''' <summary>
    ''' Field name to length. Non-string fields are 0.
    ''' </summary>
    Private Shared _fieldlengths As Dictionary(Of String, Integer)

    ''' <summary>
    ''' Field name to native type code.
    ''' </summary>
    Private Shared s_FieldNativeDbTypes As Dictionary(Of String, Integer)

    ''' <summary>
    ''' Field name to permission key. It is left empty by the shared constructor.
    ''' </summary>
    Private Shared s_FieldPermissionKeys As Dictionary(Of String, String)

    ''' <summary>
    ''' The static constructor provides a chance to initialize the static members and
    ''' should only be called once.
    ''' </summary>
    ''' <remarks>
    ''' The Static constructor will be called prior to any instance constructor so it 
    ''' allows an opportunity for the object to initialize the static members prior to an
    ''' instance being created and only this one time.
    ''' </remarks>
    Shared Sub New()
        'Create the property descriptors and populate the special 
        'FieldPropertyDescriptor collection object with a collection
        'of property descriptors representing the fields of this table/view.
        'be sure to name them the same as the field name when creating them, using the ordinal
        'position of the field for Value.
        '
        'NOTE: This is an ideal type of work that is well suited for a code generator such as
        '      CodeSmith, for example.
        s_PropertyDescriptors = New PropertyDescriptorDictionary(49)

        ' Each descriptor receives its enum member and the CLR type that CreateTableSchema gives
        ' the same column. Both must stay in step with the typed property the descriptor
        ' dispatches to.
        s_PropertyDescriptors.Add("TransactionID", New TransactionSearchBOFieldDescriptor(TransactionSearchBOFieldNames.TransactionID, GetType(Integer)))
        s_PropertyDescriptors.Add("ParentId", New TransactionSearchBOFieldDescriptor(TransactionSearchBOFieldNames.ParentId, GetType(Integer)))
        s_PropertyDescriptors.Add("RecordType", New TransactionSearchBOFieldDescriptor(TransactionSearchBOFieldNames.RecordType, GetType(String)))
        s_PropertyDescriptors.Add("TransactionDate", New TransactionSearchBOFieldDescriptor(TransactionSearchBOFieldNames.TransactionDate, GetType(System.DateTime)))
        s_PropertyDescriptors.Add("AccountGroup", New TransactionSearchBOFieldDescriptor(TransactionSearchBOFieldNames.AccountGroup, GetType(String)))
        s_PropertyDescriptors.Add("AccountCode", New TransactionSearchBOFieldDescriptor(TransactionSearchBOFieldNames.AccountCode, GetType(String)))
        s_PropertyDescriptors.Add("TransactionDesc", New TransactionSearchBOFieldDescriptor(TransactionSearchBOFieldNames.TransactionDesc, GetType(String)))
        s_PropertyDescriptors.Add("Ref", New TransactionSearchBOFieldDescriptor(TransactionSearchBOFieldNames.Ref, GetType(String)))
        s_PropertyDescriptors.Add("InvoiceNumber", New TransactionSearchBOFieldDescriptor(TransactionSearchBOFieldNames.InvoiceNumber, GetType(String)))
        s_PropertyDescriptors.Add("InvoiceDate", New TransactionSearchBOFieldDescriptor(TransactionSearchBOFieldNames.InvoiceDate, GetType(System.DateTime)))
        s_PropertyDescriptors.Add("CustomerID", New TransactionSearchBOFieldDescriptor(TransactionSearchBOFieldNames.CustomerID, GetType(Integer)))
        s_PropertyDescriptors.Add("CustomerName", New TransactionSearchBOFieldDescriptor(TransactionSearchBOFieldNames.CustomerName, GetType(String)))
        s_PropertyDescriptors.Add("ContactName", New TransactionSearchBOFieldDescriptor(TransactionSearchBOFieldNames.ContactName, GetType(String)))
        s_PropertyDescriptors.Add("ContactTitle", New TransactionSearchBOFieldDescriptor(TransactionSearchBOFieldNames.ContactTitle, GetType(String)))
        s_PropertyDescriptors.Add("Address", New TransactionSearchBOFieldDescriptor(TransactionSearchBOFieldNames.Address, GetType(String)))
        s_PropertyDescriptors.Add("City", New TransactionSearchBOFieldDescriptor(TransactionSearchBOFieldNames.City, GetType(String)))
        s_PropertyDescriptors.Add("State", New TransactionSearchBOFieldDescriptor(TransactionSearchBOFieldNames.State, GetType(String)))
        s_PropertyDescriptors.Add("PostCode", New TransactionSearchBOFieldDescriptor(TransactionSearchBOFieldNames.PostCode, GetType(String)))
        s_PropertyDescriptors.Add("Capital", New TransactionSearchBOFieldDescriptor(TransactionSearchBOFieldNames.Capital, GetType(Boolean)))
        s_PropertyDescriptors.Add("Export", New TransactionSearchBOFieldDescriptor(TransactionSearchBOFieldNames.Export, GetType(Boolean)))
        s_PropertyDescriptors.Add("SplitTotalAmt", New TransactionSearchBOFieldDescriptor(TransactionSearchBOFieldNames.SplitTotalAmt, GetType(Double)))
        s_PropertyDescriptors.Add("GrossAmt", New TransactionSearchBOFieldDescriptor(TransactionSearchBOFieldNames.GrossAmt, GetType(Double)))
        s_PropertyDescriptors.Add("GrossAmtBusiness", New TransactionSearchBOFieldDescriptor(TransactionSearchBOFieldNames.GrossAmtBusiness, GetType(Double)))
        s_PropertyDescriptors.Add("GrossAmtPrivate", New TransactionSearchBOFieldDescriptor(TransactionSearchBOFieldNames.GrossAmtPrivate, GetType(Double)))
        s_PropertyDescriptors.Add("BusinessPercent", New TransactionSearchBOFieldDescriptor(TransactionSearchBOFieldNames.BusinessPercent, GetType(Double)))
        s_PropertyDescriptors.Add("TaxCode", New TransactionSearchBOFieldDescriptor(TransactionSearchBOFieldNames.TaxCode, GetType(String)))
        s_PropertyDescriptors.Add("TaxPercent", New TransactionSearchBOFieldDescriptor(TransactionSearchBOFieldNames.TaxPercent, GetType(Double)))
        s_PropertyDescriptors.Add("TaxAmt", New TransactionSearchBOFieldDescriptor(TransactionSearchBOFieldNames.TaxAmt, GetType(Double)))
        s_PropertyDescriptors.Add("TaxAmtPrivate", New TransactionSearchBOFieldDescriptor(TransactionSearchBOFieldNames.TaxAmtPrivate, GetType(Double)))
        s_PropertyDescriptors.Add("TaxAmtBusiness", New TransactionSearchBOFieldDescriptor(TransactionSearchBOFieldNames.TaxAmtBusiness, GetType(Double)))
        s_PropertyDescriptors.Add("NetAmtPrivate", New TransactionSearchBOFieldDescriptor(TransactionSearchBOFieldNames.NetAmtPrivate, GetType(Double)))
        s_PropertyDescriptors.Add("NetAmtBusiness", New TransactionSearchBOFieldDescriptor(TransactionSearchBOFieldNames.NetAmtBusiness, GetType(Double)))
        s_PropertyDescriptors.Add("NetAmt", New TransactionSearchBOFieldDescriptor(TransactionSearchBOFieldNames.NetAmt, GetType(Double)))
        s_PropertyDescriptors.Add("Notes", New TransactionSearchBOFieldDescriptor(TransactionSearchBOFieldNames.Notes, GetType(String)))
        s_PropertyDescriptors.Add("ItemCode", New TransactionSearchBOFieldDescriptor(TransactionSearchBOFieldNames.ItemCode, GetType(String)))
        s_PropertyDescriptors.Add("Qty", New TransactionSearchBOFieldDescriptor(TransactionSearchBOFieldNames.Qty, GetType(Double)))
        s_PropertyDescriptors.Add("UnitPrice", New TransactionSearchBOFieldDescriptor(TransactionSearchBOFieldNames.UnitPrice, GetType(Double)))
        s_PropertyDescriptors.Add("InsUser", New TransactionSearchBOFieldDescriptor(TransactionSearchBOFieldNames.InsUser, GetType(String)))
        s_PropertyDescriptors.Add("InsDate", New TransactionSearchBOFieldDescriptor(TransactionSearchBOFieldNames.InsDate, GetType(System.DateTime)))
        s_PropertyDescriptors.Add("UpdUser", New TransactionSearchBOFieldDescriptor(TransactionSearchBOFieldNames.UpdUser, GetType(String)))
        s_PropertyDescriptors.Add("UpdDate", New TransactionSearchBOFieldDescriptor(TransactionSearchBOFieldNames.UpdDate, GetType(System.DateTime)))
        s_PropertyDescriptors.Add("AccountDesc", New TransactionSearchBOFieldDescriptor(TransactionSearchBOFieldNames.AccountDesc, GetType(String)))
        s_PropertyDescriptors.Add("AccountGroupDesc", New TransactionSearchBOFieldDescriptor(TransactionSearchBOFieldNames.AccountGroupDesc, GetType(String)))
        ' Registered like the other fields. Writes through this descriptor are dropped by
        ' SetValue, since the typed property has no setter.
        s_PropertyDescriptors.Add("GrossAndSplitAmt", New TransactionSearchBOFieldDescriptor(TransactionSearchBOFieldNames.GrossAndSplitAmt, GetType(Double)))

        'create a list of all fields - this allows us to operate on the fields
        'collectively and choose to just get those fields with (or without) 
        'a certain attribute
        s_AllFieldsList = New List(Of String)(44)

        'Add all the fields to the fields collection
        s_AllFieldsList.Add("TransactionID")
        ' List indexes follow enum ordinals: TransactionID is at 0, ParentId at 1, TaxCode at 25
        ' and GrossAndSplitAmt at 43. That gives 44 entries, matching the capacity passed to the
        ' constructor.
        s_AllFieldsList.Add("ParentId")
        s_AllFieldsList.Add("RecordType")
        s_AllFieldsList.Add("TransactionDate")
        s_AllFieldsList.Add("AccountGroup")
        s_AllFieldsList.Add("AccountCode")
        s_AllFieldsList.Add("TransactionDesc")
        s_AllFieldsList.Add("Ref")
        s_AllFieldsList.Add("InvoiceNumber")
        s_AllFieldsList.Add("InvoiceDate")
        s_AllFieldsList.Add("CustomerID")
        s_AllFieldsList.Add("CustomerName")
        s_AllFieldsList.Add("ContactName")
        s_AllFieldsList.Add("ContactTitle")
        s_AllFieldsList.Add("Address")
        s_AllFieldsList.Add("City")
        s_AllFieldsList.Add("State")
        s_AllFieldsList.Add("PostCode")
        s_AllFieldsList.Add("Capital")
        s_AllFieldsList.Add("Export")
        s_AllFieldsList.Add("SplitTotalAmt")
        s_AllFieldsList.Add("GrossAmt")
        s_AllFieldsList.Add("GrossAmtBusiness")
        s_AllFieldsList.Add("GrossAmtPrivate")
        s_AllFieldsList.Add("BusinessPercent")
        s_AllFieldsList.Add("TaxCode")
        s_AllFieldsList.Add("TaxPercent")
        s_AllFieldsList.Add("TaxAmt")
        s_AllFieldsList.Add("TaxAmtPrivate")
        s_AllFieldsList.Add("TaxAmtBusiness")
        s_AllFieldsList.Add("NetAmtPrivate")
        s_AllFieldsList.Add("NetAmtBusiness")
        s_AllFieldsList.Add("NetAmt")
        s_AllFieldsList.Add("Notes")
        s_AllFieldsList.Add("ItemCode")
        s_AllFieldsList.Add("Qty")
        s_AllFieldsList.Add("UnitPrice")
        s_AllFieldsList.Add("InsUser")
        s_AllFieldsList.Add("InsDate")
        s_AllFieldsList.Add("UpdUser")
        s_AllFieldsList.Add("UpdDate")
        s_AllFieldsList.Add("AccountDesc")
        s_AllFieldsList.Add("AccountGroupDesc")
        s_AllFieldsList.Add("GrossAndSplitAmt")

        ' Capacity matches the 44 entries exactly. Dictionary.Add throws ArgumentException on a
        ' repeated key, and an exception in a shared constructor leaves the type unusable, with a
        ' TypeInitializationException on every later use. A field listed twice here therefore
        ' breaks every TransactionSearchBO.
        s_FieldDbTypes = New Dictionary(Of String, DbType)(44)
        ' DbTypes mirror the CLR types in CreateTableSchema: Integer to Int32, String to String,
        ' DateTime to DateTime, Boolean to Boolean, and Double to Double.
        s_FieldDbTypes.Add("TransactionID", System.Data.DbType.Int32)
        s_FieldDbTypes.Add("ParentId", System.Data.DbType.Int32)
        s_FieldDbTypes.Add("RecordType", System.Data.DbType.String)
        s_FieldDbTypes.Add("TransactionDate", System.Data.DbType.DateTime)
        s_FieldDbTypes.Add("AccountGroup", System.Data.DbType.String)
        s_FieldDbTypes.Add("AccountCode", System.Data.DbType.String)
        s_FieldDbTypes.Add("TransactionDesc", System.Data.DbType.String)
        s_FieldDbTypes.Add("Ref", System.Data.DbType.String)
        s_FieldDbTypes.Add("InvoiceNumber", System.Data.DbType.String)
        s_FieldDbTypes.Add("InvoiceDate", System.Data.DbType.DateTime)
        s_FieldDbTypes.Add("CustomerID", System.Data.DbType.Int32)
        s_FieldDbTypes.Add("CustomerName", System.Data.DbType.String)
        s_FieldDbTypes.Add("ContactName", System.Data.DbType.String)
        s_FieldDbTypes.Add("ContactTitle", System.Data.DbType.String)
        s_FieldDbTypes.Add("Address", System.Data.DbType.String)
        s_FieldDbTypes.Add("City", System.Data.DbType.String)
        s_FieldDbTypes.Add("State", System.Data.DbType.String)
        s_FieldDbTypes.Add("PostCode", System.Data.DbType.String)
        s_FieldDbTypes.Add("Capital", System.Data.DbType.Boolean)
        s_FieldDbTypes.Add("Export", System.Data.DbType.Boolean)
        s_FieldDbTypes.Add("SplitTotalAmt", System.Data.DbType.Double)
        s_FieldDbTypes.Add("GrossAmt", System.Data.DbType.Double)
        s_FieldDbTypes.Add("GrossAmtBusiness", System.Data.DbType.Double)
        s_FieldDbTypes.Add("GrossAmtPrivate", System.Data.DbType.Double)
        s_FieldDbTypes.Add("BusinessPercent", System.Data.DbType.Double)
        s_FieldDbTypes.Add("TaxCode", System.Data.DbType.String)
        s_FieldDbTypes.Add("TaxPercent", System.Data.DbType.Double)
        s_FieldDbTypes.Add("TaxAmt", System.Data.DbType.Double)
        s_FieldDbTypes.Add("TaxAmtPrivate", System.Data.DbType.Double)
        s_FieldDbTypes.Add("TaxAmtBusiness", System.Data.DbType.Double)
        s_FieldDbTypes.Add("NetAmtPrivate", System.Data.DbType.Double)
        s_FieldDbTypes.Add("NetAmtBusiness", System.Data.DbType.Double)
        s_FieldDbTypes.Add("NetAmt", System.Data.DbType.Double)
        s_FieldDbTypes.Add("Notes", System.Data.DbType.String)
        s_FieldDbTypes.Add("ItemCode", System.Data.DbType.String)
        s_FieldDbTypes.Add("Qty", System.Data.DbType.Double)
        s_FieldDbTypes.Add("UnitPrice", System.Data.DbType.Double)
        s_FieldDbTypes.Add("InsUser", System.Data.DbType.String)
        s_FieldDbTypes.Add("InsDate", System.Data.DbType.DateTime)
        s_FieldDbTypes.Add("UpdUser", System.Data.DbType.String)
        s_FieldDbTypes.Add("UpdDate", System.Data.DbType.DateTime)
        s_FieldDbTypes.Add("AccountDesc", System.Data.DbType.String)
        s_FieldDbTypes.Add("AccountGroupDesc", System.Data.DbType.String)
        s_FieldDbTypes.Add("GrossAndSplitAmt", System.Data.DbType.Double)

        ' Capacity 45 is the 44 columns plus the CUSTOM_FIELD entry added at the end.
        _fieldenums = New BusinessLayerFieldEnumDictionary(45)
        _fieldenums.Add("TransactionID", TransactionSearchBOFieldNames.TransactionID)
        _fieldenums.Add("ParentId", TransactionSearchBOFieldNames.ParentId)
        _fieldenums.Add("RecordType", TransactionSearchBOFieldNames.RecordType)
        _fieldenums.Add("TransactionDate", TransactionSearchBOFieldNames.TransactionDate)
        _fieldenums.Add("AccountGroup", TransactionSearchBOFieldNames.AccountGroup)
        _fieldenums.Add("AccountCode", TransactionSearchBOFieldNames.AccountCode)
        _fieldenums.Add("TransactionDesc", TransactionSearchBOFieldNames.TransactionDesc)
        _fieldenums.Add("Ref", TransactionSearchBOFieldNames.Ref)
        _fieldenums.Add("InvoiceNumber", TransactionSearchBOFieldNames.InvoiceNumber)
        _fieldenums.Add("InvoiceDate", TransactionSearchBOFieldNames.InvoiceDate)
        _fieldenums.Add("CustomerID", TransactionSearchBOFieldNames.CustomerID)
        _fieldenums.Add("CustomerName", TransactionSearchBOFieldNames.CustomerName)
        _fieldenums.Add("ContactName", TransactionSearchBOFieldNames.ContactName)
        _fieldenums.Add("ContactTitle", TransactionSearchBOFieldNames.ContactTitle)
        _fieldenums.Add("Address", TransactionSearchBOFieldNames.Address)
        _fieldenums.Add("City", TransactionSearchBOFieldNames.City)
        _fieldenums.Add("State", TransactionSearchBOFieldNames.State)
        _fieldenums.Add("PostCode", TransactionSearchBOFieldNames.PostCode)
        _fieldenums.Add("Capital", TransactionSearchBOFieldNames.Capital)
        _fieldenums.Add("Export", TransactionSearchBOFieldNames.Export)
        _fieldenums.Add("SplitTotalAmt", TransactionSearchBOFieldNames.SplitTotalAmt)
        _fieldenums.Add("GrossAmt", TransactionSearchBOFieldNames.GrossAmt)
        _fieldenums.Add("GrossAmtBusiness", TransactionSearchBOFieldNames.GrossAmtBusiness)
        _fieldenums.Add("GrossAmtPrivate", TransactionSearchBOFieldNames.GrossAmtPrivate)
        _fieldenums.Add("BusinessPercent", TransactionSearchBOFieldNames.BusinessPercent)
        _fieldenums.Add("TaxCode", TransactionSearchBOFieldNames.TaxCode)
        _fieldenums.Add("TaxPercent", TransactionSearchBOFieldNames.TaxPercent)
        _fieldenums.Add("TaxAmt", TransactionSearchBOFieldNames.TaxAmt)
        _fieldenums.Add("TaxAmtPrivate", TransactionSearchBOFieldNames.TaxAmtPrivate)
        _fieldenums.Add("TaxAmtBusiness", TransactionSearchBOFieldNames.TaxAmtBusiness)
        _fieldenums.Add("NetAmtPrivate", TransactionSearchBOFieldNames.NetAmtPrivate)
        _fieldenums.Add("NetAmtBusiness", TransactionSearchBOFieldNames.NetAmtBusiness)
        _fieldenums.Add("NetAmt", TransactionSearchBOFieldNames.NetAmt)
        _fieldenums.Add("Notes", TransactionSearchBOFieldNames.Notes)
        _fieldenums.Add("ItemCode", TransactionSearchBOFieldNames.ItemCode)
        _fieldenums.Add("Qty", TransactionSearchBOFieldNames.Qty)
        _fieldenums.Add("UnitPrice", TransactionSearchBOFieldNames.UnitPrice)
        _fieldenums.Add("InsUser", TransactionSearchBOFieldNames.InsUser)
        _fieldenums.Add("InsDate", TransactionSearchBOFieldNames.InsDate)
        _fieldenums.Add("UpdUser", TransactionSearchBOFieldNames.UpdUser)
        _fieldenums.Add("UpdDate", TransactionSearchBOFieldNames.UpdDate)
        _fieldenums.Add("AccountDesc", TransactionSearchBOFieldNames.AccountDesc)
        _fieldenums.Add("AccountGroupDesc", TransactionSearchBOFieldNames.AccountGroupDesc)
        _fieldenums.Add("GrossAndSplitAmt", TransactionSearchBOFieldNames.GrossAndSplitAmt)

        'add the special custom field enum dictionary entry for supporting custom fields in the data dictionary
        _fieldenums.Add("CUSTOM_FIELD", TransactionSearchBOFieldNames.CUSTOM_FIELD)

        ' Every non-string field is given 0, and every string field its maximum length.
        _fieldlengths = New Dictionary(Of String, Integer)(44)
        _fieldlengths.Add("TransactionID", 0)
        _fieldlengths.Add("ParentId", 0)
        ' RecordType and AccountGroup are the shortest strings, at length 1.
        _fieldlengths.Add("RecordType", 1)
        _fieldlengths.Add("TransactionDate", 0)
        _fieldlengths.Add("AccountGroup", 1)
        _fieldlengths.Add("AccountCode", 15)
        _fieldlengths.Add("TransactionDesc", 50)
        _fieldlengths.Add("Ref", 50)
        _fieldlengths.Add("InvoiceNumber", 6)
        _fieldlengths.Add("InvoiceDate", 0)
        _fieldlengths.Add("CustomerID", 0)
        _fieldlengths.Add("CustomerName", 40)
        _fieldlengths.Add("ContactName", 30)
        _fieldlengths.Add("ContactTitle", 50)
        _fieldlengths.Add("Address", 60)
        _fieldlengths.Add("City", 20)
        _fieldlengths.Add("State", 15)
        _fieldlengths.Add("PostCode", 10)
        _fieldlengths.Add("Capital", 0)
        _fieldlengths.Add("Export", 0)
        _fieldlengths.Add("SplitTotalAmt", 0)
        _fieldlengths.Add("GrossAmt", 0)
        _fieldlengths.Add("GrossAmtBusiness", 0)
        _fieldlengths.Add("GrossAmtPrivate", 0)
        _fieldlengths.Add("BusinessPercent", 0)
        _fieldlengths.Add("TaxCode", 3)
        _fieldlengths.Add("TaxPercent", 0)
        _fieldlengths.Add("TaxAmt", 0)
        _fieldlengths.Add("TaxAmtPrivate", 0)
        _fieldlengths.Add("TaxAmtBusiness", 0)
        _fieldlengths.Add("NetAmtPrivate", 0)
        _fieldlengths.Add("NetAmtBusiness", 0)
        _fieldlengths.Add("NetAmt", 0)
        ' Notes has the largest length in the table, 255.
        _fieldlengths.Add("Notes", 255)
        _fieldlengths.Add("ItemCode", 15)
        _fieldlengths.Add("Qty", 0)
        _fieldlengths.Add("UnitPrice", 0)
        _fieldlengths.Add("InsUser", 20)
        _fieldlengths.Add("InsDate", 0)
        _fieldlengths.Add("UpdUser", 20)
        _fieldlengths.Add("UpdDate", 0)
        _fieldlengths.Add("AccountDesc", 40)
        _fieldlengths.Add("AccountGroupDesc", 50)
        _fieldlengths.Add("GrossAndSplitAmt", 0)

        ' The codes follow the CLR type with no exception: every Integer column has 3, every
        ' String 203, every DateTime 7, every Boolean 11 and every Double 5. A new column should
        ' take the code already used by columns of its type.
        s_FieldNativeDbTypes = New Dictionary(Of String, Integer)(44)
        s_FieldNativeDbTypes.Add("TransactionID", 3)
        s_FieldNativeDbTypes.Add("ParentId", 3)
        s_FieldNativeDbTypes.Add("RecordType", 203)
        s_FieldNativeDbTypes.Add("TransactionDate", 7)
        s_FieldNativeDbTypes.Add("AccountGroup", 203)
        s_FieldNativeDbTypes.Add("AccountCode", 203)
        s_FieldNativeDbTypes.Add("TransactionDesc", 203)
        s_FieldNativeDbTypes.Add("Ref", 203)
        s_FieldNativeDbTypes.Add("InvoiceNumber", 203)
        s_FieldNativeDbTypes.Add("InvoiceDate", 7)
        s_FieldNativeDbTypes.Add("CustomerID", 3)
        s_FieldNativeDbTypes.Add("CustomerName", 203)
        s_FieldNativeDbTypes.Add("ContactName", 203)
        s_FieldNativeDbTypes.Add("ContactTitle", 203)
        s_FieldNativeDbTypes.Add("Address", 203)
        s_FieldNativeDbTypes.Add("City", 203)
        s_FieldNativeDbTypes.Add("State", 203)
        s_FieldNativeDbTypes.Add("PostCode", 203)
        s_FieldNativeDbTypes.Add("Capital", 11)
        s_FieldNativeDbTypes.Add("Export", 11)
        s_FieldNativeDbTypes.Add("SplitTotalAmt", 5)
        s_FieldNativeDbTypes.Add("GrossAmt", 5)
        s_FieldNativeDbTypes.Add("GrossAmtBusiness", 5)
        s_FieldNativeDbTypes.Add("GrossAmtPrivate", 5)
        s_FieldNativeDbTypes.Add("BusinessPercent", 5)
        s_FieldNativeDbTypes.Add("TaxCode", 203)
        s_FieldNativeDbTypes.Add("TaxPercent", 5)
        s_FieldNativeDbTypes.Add("TaxAmt", 5)
        s_FieldNativeDbTypes.Add("TaxAmtPrivate", 5)
        s_FieldNativeDbTypes.Add("TaxAmtBusiness", 5)
        s_FieldNativeDbTypes.Add("NetAmtPrivate", 5)
        s_FieldNativeDbTypes.Add("NetAmtBusiness", 5)
        s_FieldNativeDbTypes.Add("NetAmt", 5)
        s_FieldNativeDbTypes.Add("Notes", 203)
        s_FieldNativeDbTypes.Add("ItemCode", 203)
        s_FieldNativeDbTypes.Add("Qty", 5)
        s_FieldNativeDbTypes.Add("UnitPrice", 5)
        s_FieldNativeDbTypes.Add("InsUser", 203)
        s_FieldNativeDbTypes.Add("InsDate", 7)
        s_FieldNativeDbTypes.Add("UpdUser", 203)
        s_FieldNativeDbTypes.Add("UpdDate", 7)
        s_FieldNativeDbTypes.Add("AccountDesc", 203)
        s_FieldNativeDbTypes.Add("AccountGroupDesc", 203)
        s_FieldNativeDbTypes.Add("GrossAndSplitAmt", 5)

        ' Created with capacity 44 but no entries are added, so FieldPermissionKeys returns an
        ' empty dictionary.
        s_FieldPermissionKeys = New Dictionary(Of String, String)(44)

    End Sub

#End Region

#End Region

#Region " Other Methods "

    ''' <summary>
    ''' Called once from each constructor, so each instance gets one subscription per event. Calling
    ''' it a second time on the same instance would attach both handlers twice, and each event would
    ''' then run them twice.
    ''' </summary>
    Private Sub InitEvents()
        ' Routes the base's current-row rule check into this class's handler, which is where
        ' per-row validation goes.
        AddHandler MyBase.CheckRulesOnCurrentRow, AddressOf TransactionSearchBO_CheckRulesOnCurrentRow
        ' Routes the base's default-values event into this class's handler.
        AddHandler MyBase.SetDefaultValues, AddressOf TransactionSearchBO_SetDefaultValues
    End Sub

    ''' <summary>
    ''' Public load method. It passes a fixed argument to the base FillDataTable, takes no filter
    ''' parameters, and leaves which rows load entirely to the base.
    ''' </summary>
    Public Sub FillAll()
        Me.FillDataTable("")
    End Sub

    ''' <summary>
    ''' Handler for the current-row rule check. As written it adds no broken rules, so rows raise no
    ''' field errors from this class. New rules belong here, using the typed AddBrokenRule
    ''' overloads.
    ''' </summary>
    Private Sub TransactionSearchBO_CheckRulesOnCurrentRow(ByVal e As CheckRulesEventArgs)
    End Sub

    ''' <summary>
    ''' Handler for the default-values event. It assigns nothing, so columns keep the DataColumn
    ''' defaults from CreateTableSchema. Those columns set no DefaultValue, so they hold DBNull
    ''' until assigned, and the unguarded Integer, DateTime, Boolean and Double getters throw on
    ''' them.
    ''' </summary>
    Private Sub TransactionSearchBO_SetDefaultValues()
    End Sub

#End Region

#Region " Field Descriptor "

    ''' <summary>
    ''' One instance exists per field, built in the shared constructor. It maps binding reads and
    ''' writes onto the typed properties by its enum Field, so bound controls see the same DBNull
    ''' handling as code that uses the properties directly.
    ''' </summary>
    Private Class TransactionSearchBOFieldDescriptor
        Inherits FieldPropertyDescriptor(Of TransactionSearchBOFieldNames)

        ''' <summary>
        ''' Shared by all descriptors, since every one of them belongs to TransactionSearchBO.
        ''' </summary>
        Private Shared _componentType As System.Type = GetType(TransactionSearchBO)

        ''' <summary>
        ''' Stores the enum member and CLR type in the base descriptor. Field, read by GetValue and
        ''' SetValue, comes from here.
        ''' </summary>
        Public Sub New(ByVal field As TransactionSearchBOFieldNames, ByVal fieldType As System.Type)
            MyBase.New(field, fieldType)
        End Sub

        ''' <summary>
        ''' The component must be a TransactionSearchBO, or CType throws InvalidCastException. The
        ''' value comes from the typed property, not the raw row. For example, TaxCode on a row
        ''' holding DBNull returns String.Empty, while InvoiceDate on such a row throws.
        ''' </summary>
        Public Overrides Function GetValue(ByVal component As Object) As Object
            Select Case MyBase.Field
                Case TransactionSearchBOFieldNames.TransactionID
                    Return CType(component, TransactionSearchBO).TransactionID
                Case TransactionSearchBOFieldNames.ParentId
                    Return CType(component, TransactionSearchBO).ParentId
                Case TransactionSearchBOFieldNames.RecordType
                    Return CType(component, TransactionSearchBO).RecordType
                Case TransactionSearchBOFieldNames.TransactionDate
                    Return CType(component, TransactionSearchBO).TransactionDate
                Case TransactionSearchBOFieldNames.AccountGroup
                    Return CType(component, TransactionSearchBO).AccountGroup
                Case TransactionSearchBOFieldNames.AccountCode
                    Return CType(component, TransactionSearchBO).AccountCode
                Case TransactionSearchBOFieldNames.TransactionDesc
                    Return CType(component, TransactionSearchBO).TransactionDesc
                Case TransactionSearchBOFieldNames.Ref
                    Return CType(component, TransactionSearchBO).Ref
                Case TransactionSearchBOFieldNames.InvoiceNumber
                    Return CType(component, TransactionSearchBO).InvoiceNumber
                Case TransactionSearchBOFieldNames.InvoiceDate
                    Return CType(component, TransactionSearchBO).InvoiceDate
                Case TransactionSearchBOFieldNames.CustomerID
                    Return CType(component, TransactionSearchBO).CustomerID
                Case TransactionSearchBOFieldNames.CustomerName
                    Return CType(component, TransactionSearchBO).CustomerName
                Case TransactionSearchBOFieldNames.ContactName
                    Return CType(component, TransactionSearchBO).ContactName
                Case TransactionSearchBOFieldNames.ContactTitle
                    Return CType(component, TransactionSearchBO).ContactTitle
                Case TransactionSearchBOFieldNames.Address
                    Return CType(component, TransactionSearchBO).Address
                Case TransactionSearchBOFieldNames.City
                    Return CType(component, TransactionSearchBO).City
                Case TransactionSearchBOFieldNames.State
                    Return CType(component, TransactionSearchBO).State
                Case TransactionSearchBOFieldNames.PostCode
                    Return CType(component, TransactionSearchBO).PostCode
                Case TransactionSearchBOFieldNames.Capital
                    Return CType(component, TransactionSearchBO).Capital
                Case TransactionSearchBOFieldNames.Export
                    Return CType(component, TransactionSearchBO).Export
                Case TransactionSearchBOFieldNames.SplitTotalAmt
                    Return CType(component, TransactionSearchBO).SplitTotalAmt
                Case TransactionSearchBOFieldNames.GrossAmt
                    Return CType(component, TransactionSearchBO).GrossAmt
                Case TransactionSearchBOFieldNames.GrossAmtBusiness
                    Return CType(component, TransactionSearchBO).GrossAmtBusiness
                Case TransactionSearchBOFieldNames.GrossAmtPrivate
                    Return CType(component, TransactionSearchBO).GrossAmtPrivate
                Case TransactionSearchBOFieldNames.BusinessPercent
                    Return CType(component, TransactionSearchBO).BusinessPercent
                Case TransactionSearchBOFieldNames.TaxCode
                    Return CType(component, TransactionSearchBO).TaxCode
                Case TransactionSearchBOFieldNames.TaxPercent
                    Return CType(component, TransactionSearchBO).TaxPercent
                Case TransactionSearchBOFieldNames.TaxAmt
                    Return CType(component, TransactionSearchBO).TaxAmt
                Case TransactionSearchBOFieldNames.TaxAmtPrivate
                    Return CType(component, TransactionSearchBO).TaxAmtPrivate
                Case TransactionSearchBOFieldNames.TaxAmtBusiness
                    Return CType(component, TransactionSearchBO).TaxAmtBusiness
                Case TransactionSearchBOFieldNames.NetAmtPrivate
                    Return CType(component, TransactionSearchBO).NetAmtPrivate
                Case TransactionSearchBOFieldNames.NetAmtBusiness
                    Return CType(component, TransactionSearchBO).NetAmtBusiness
                Case TransactionSearchBOFieldNames.NetAmt
                    Return CType(component, TransactionSearchBO).NetAmt
                Case TransactionSearchBOFieldNames.Notes
                    Return CType(component, TransactionSearchBO).Notes
                Case TransactionSearchBOFieldNames.ItemCode
                    Return CType(component, TransactionSearchBO).ItemCode
                Case TransactionSearchBOFieldNames.Qty
                    Return CType(component, TransactionSearchBO).Qty
                Case TransactionSearchBOFieldNames.UnitPrice
                    Return CType(component, TransactionSearchBO).UnitPrice
                Case TransactionSearchBOFieldNames.InsUser
                    Return CType(component, TransactionSearchBO).InsUser
                Case TransactionSearchBOFieldNames.InsDate
                    Return CType(component, TransactionSearchBO).InsDate
                Case TransactionSearchBOFieldNames.UpdUser
                    Return CType(component, TransactionSearchBO).UpdUser
                Case TransactionSearchBOFieldNames.UpdDate
                    Return CType(component, TransactionSearchBO).UpdDate
                Case TransactionSearchBOFieldNames.AccountDesc
                    Return CType(component, TransactionSearchBO).AccountDesc
                Case TransactionSearchBOFieldNames.AccountGroupDesc
                    Return CType(component, TransactionSearchBO).AccountGroupDesc
                ' Boxing a Nullable(Of Double) with no value yields Nothing, so binding receives
                ' Nothing for DBNull and a boxed Double otherwise.
                Case TransactionSearchBOFieldNames.GrossAndSplitAmt
                    Return CType(component, TransactionSearchBO).GrossAndSplitAmt
                ' Reached by CUSTOM_FIELD or any value outside 0 to 43.
                Case Else
                    Throw New BusinessLayerException("")
            End Select
        End Function

        ''' <summary>
        ''' Converts the incoming object with VB conversion functions before assigning through the
        ''' typed setter. CInt rounds halves to even, so CInt(7.5) is 8 and CInt(6.5) is 6.
        ''' CInt("12") is 12, and text that is not a number throws InvalidCastException.
        ''' </summary>
        Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
            Select Case MyBase.Field
                Case TransactionSearchBOFieldNames.TransactionID
                    CType(component, TransactionSearchBO).TransactionID = CInt(value)
                Case TransactionSearchBOFieldNames.ParentId
                    CType(component, TransactionSearchBO).ParentId = CInt(value)
                Case TransactionSearchBOFieldNames.RecordType
                    CType(component, TransactionSearchBO).RecordType = CStr(value)
                Case TransactionSearchBOFieldNames.TransactionDate
                    ' CDate parses strings with the current culture, so the same text can give
                    ' different dates on machines with different regional settings.
                    CType(component, TransactionSearchBO).TransactionDate = CDate(value)
                Case TransactionSearchBOFieldNames.AccountGroup
                    CType(component, TransactionSearchBO).AccountGroup = CStr(value)
                Case TransactionSearchBOFieldNames.AccountCode
                    CType(component, TransactionSearchBO).AccountCode = CStr(value)
                Case TransactionSearchBOFieldNames.TransactionDesc
                    CType(component, TransactionSearchBO).TransactionDesc = CStr(value)
                Case TransactionSearchBOFieldNames.Ref
                    CType(component, TransactionSearchBO).Ref = CStr(value)
                Case TransactionSearchBOFieldNames.InvoiceNumber
                    CType(component, TransactionSearchBO).InvoiceNumber = CStr(value)
                Case TransactionSearchBOFieldNames.InvoiceDate
                    CType(component, TransactionSearchBO).InvoiceDate = CDate(value)
                Case TransactionSearchBOFieldNames.CustomerID
                    CType(component, TransactionSearchBO).CustomerID = CInt(value)
                Case TransactionSearchBOFieldNames.CustomerName
                    CType(component, TransactionSearchBO).CustomerName = CStr(value)
                Case TransactionSearchBOFieldNames.ContactName
                    CType(component, TransactionSearchBO).ContactName = CStr(value)
                Case TransactionSearchBOFieldNames.ContactTitle
                    CType(component, TransactionSearchBO).ContactTitle = CStr(value)
                Case TransactionSearchBOFieldNames.Address
                    CType(component, TransactionSearchBO).Address = CStr(value)
                Case TransactionSearchBOFieldNames.City
                    CType(component, TransactionSearchBO).City = CStr(value)
                Case TransactionSearchBOFieldNames.State
                    CType(component, TransactionSearchBO).State = CStr(value)
                Case TransactionSearchBOFieldNames.PostCode
                    CType(component, TransactionSearchBO).PostCode = CStr(value)
                Case TransactionSearchBOFieldNames.Capital
                    ' CBool maps numbers by zero test: 0 becomes False and any other number True.
                    ' The strings "True" and "False" convert by name.
                    CType(component, TransactionSearchBO).Capital = CBool(value)
                Case TransactionSearchBOFieldNames.Export
                    CType(component, TransactionSearchBO).Export = CBool(value)
                Case TransactionSearchBOFieldNames.SplitTotalAmt
                    ' CDbl parses strings with the current culture, so the decimal separator
                    ' expected depends on regional settings.
                    CType(component, TransactionSearchBO).SplitTotalAmt = CDbl(value)
                Case TransactionSearchBOFieldNames.GrossAmt
                    CType(component, TransactionSearchBO).GrossAmt = CDbl(value)
                Case TransactionSearchBOFieldNames.GrossAmtBusiness
                    CType(component, TransactionSearchBO).GrossAmtBusiness = CDbl(value)
                Case TransactionSearchBOFieldNames.GrossAmtPrivate
                    CType(component, TransactionSearchBO).GrossAmtPrivate = CDbl(value)
                Case TransactionSearchBOFieldNames.BusinessPercent
                    CType(component, TransactionSearchBO).BusinessPercent = CDbl(value)
                Case TransactionSearchBOFieldNames.TaxCode
                    CType(component, TransactionSearchBO).TaxCode = CStr(value)
                Case TransactionSearchBOFieldNames.TaxPercent
                    CType(component, TransactionSearchBO).TaxPercent = CDbl(value)
                Case TransactionSearchBOFieldNames.TaxAmt
                    CType(component, TransactionSearchBO).TaxAmt = CDbl(value)
                Case TransactionSearchBOFieldNames.TaxAmtPrivate
                    CType(component, TransactionSearchBO).TaxAmtPrivate = CDbl(value)
                Case TransactionSearchBOFieldNames.TaxAmtBusiness
                    CType(component, TransactionSearchBO).TaxAmtBusiness = CDbl(value)
                Case TransactionSearchBOFieldNames.NetAmtPrivate
                    CType(component, TransactionSearchBO).NetAmtPrivate = CDbl(value)
                Case TransactionSearchBOFieldNames.NetAmtBusiness
                    CType(component, TransactionSearchBO).NetAmtBusiness = CDbl(value)
                Case TransactionSearchBOFieldNames.NetAmt
                    CType(component, TransactionSearchBO).NetAmt = CDbl(value)
                Case TransactionSearchBOFieldNames.Notes
                    CType(component, TransactionSearchBO).Notes = CStr(value)
                Case TransactionSearchBOFieldNames.ItemCode
                    CType(component, TransactionSearchBO).ItemCode = CStr(value)
                Case TransactionSearchBOFieldNames.Qty
                    CType(component, TransactionSearchBO).Qty = CDbl(value)
                Case TransactionSearchBOFieldNames.UnitPrice
                    CType(component, TransactionSearchBO).UnitPrice = CDbl(value)
                Case TransactionSearchBOFieldNames.InsUser
                    CType(component, TransactionSearchBO).InsUser = CStr(value)
                Case TransactionSearchBOFieldNames.InsDate
                    CType(component, TransactionSearchBO).InsDate = CDate(value)
                Case TransactionSearchBOFieldNames.UpdUser
                    CType(component, TransactionSearchBO).UpdUser = CStr(value)
                Case TransactionSearchBOFieldNames.UpdDate
                    CType(component, TransactionSearchBO).UpdDate = CDate(value)
                Case TransactionSearchBOFieldNames.AccountDesc
                    CType(component, TransactionSearchBO).AccountDesc = CStr(value)
                Case TransactionSearchBOFieldNames.AccountGroupDesc
                    CType(component, TransactionSearchBO).AccountGroupDesc = CStr(value)
                ' Writes to this field are dropped without an exception, so a bound edit to it
                ' silently does nothing.
                Case TransactionSearchBOFieldNames.GrossAndSplitAmt
                    'read-only field
                Case Else
                    ' Same fall-through as in GetValue, reached by CUSTOM_FIELD or an out-of-range
                    ' value.
                    Throw New BusinessLayerException("")
            End Select
        End Sub

        ''' <summary>
        ''' Reports TransactionSearchBO as the owning type for every descriptor, from the shared
        ''' field.
        ''' </summary>
        Public Overrides ReadOnly Property ComponentType() As System.Type
            Get
                Return _componentType
            End Get
        End Property

    End Class

#End Region

End Class
