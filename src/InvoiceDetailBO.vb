' Maps the rows of the dbo.InvoiceBatchTransaction table, reached through the "Resource" database
' key, onto a StrataFrame business object with five typed fields. Each field property reads or
' writes the column of the same name on CurrentRow. The shared constructor fills the per-type
' metadata once: property descriptors, field list, DbTypes, enum lookup, lengths and native type
' codes. Every instance then hands out these same shared collections through the metadata
' overrides. Data binding reaches the field properties through the nested FieldDescriptor class,
' and field security flows through a factory/raise pair that must agree on the generic argument
' type.
Imports System
Imports System.ComponentModel
Imports System.Data
Imports GTS.Library
Imports MicroFour.StrataFrame.Data
Imports MicroFour.StrataFrame.Business
Imports MicroFour.StrataFrame.Security

''' <summary>
''' Serializable so the object and its row data can cross serialization boundaries, which is why the
''' protected serialization constructor below exists.
''' </summary>
<Serializable()> _
Public Class InvoiceDetailBO
    Inherits MicroFour.StrataFrame.Business.BusinessLayer

#Region " Component Designer generated code "

    ''' <summary>
    ''' Parameterless constructor used when the object is created in code; InitializeComponent is
    ''' empty, so construction depends on the base class alone.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Registers the object with the designer's container before initialization, so the container
    ''' takes part in disposing it; passing Nothing as Container fails on the Add call.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyBase.New()

        'Required for Windows.Forms Class Composition Designer support
        Container.Add(Me)

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Called by the serializer; the base restores state from info, so InitializeComponent must run
    ''' after it, as in the other constructors.
    ''' </summary>
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)

        'This call is required by the Component Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'Component overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only an explicit Dispose (disposing = True) releases the designer components; a
        ' finalizer pass skips them and goes straight to the base.
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If

        MyBase.Dispose(disposing)
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerNonUserCode()> Private Sub InitializeComponent()
    End Sub

#End Region

#Region " Field Specific Security Code for Custom Authorization Logic "

    ''' <summary>
    ''' Typed handler signature so subscribers receive args keyed by InvoiceDetailBOFieldNames
    ''' instead of the untyped base args.
    ''' </summary>
    Public Delegate Sub CheckFieldSecurityEventHandler(ByVal sender As Object, ByVal e As CheckFieldSecurityEventArgs(Of InvoiceDetailBOFieldNames))

    ''' <summary>
    ''' Values 0 to 4 follow the same column order used in CreateTableSchema, AllFieldNames and the
    ''' shared dictionaries; CUSTOM_FIELD stands for a field with no column and has no descriptor or
    ''' property.
    ''' </summary>
    Public Enum InvoiceDetailBOFieldNames As Integer
        [TransactionID] = 0
        [Quantity] = 1
        [UnitPrice] = 2
        [Description] = 3
        [ExtendedAmount] = 4
        CUSTOM_FIELD = 5
    End Enum

    ''' <summary>
    ''' Factory the base class uses to build security args; it must create the generic type so the
    ''' cast in OnCheckFieldSecurity succeeds.
    ''' </summary>
    Protected Overrides Function CreateNewFieldSecurityEventArgs(ByVal [Field] As System.Enum, ByVal [CustomField] As String, _
        ByVal [PermissionKey] As String, ByVal [Perm] As MicroFour.StrataFrame.Security.PermissionInfo) As CheckFieldSecurityEventArgsBase
        Return New CheckFieldSecurityEventArgs(Of InvoiceDetailBOFieldNames)([Field], [CustomField], [PermissionKey], [Perm])
    End Function

    Public Event CheckFieldSecurity As CheckFieldSecurityEventHandler
    Protected Overrides Sub OnCheckFieldSecurity(ByVal e As CheckFieldSecurityEventArgsBase)
        ' The cast holds only for args made by CreateNewFieldSecurityEventArgs; args of another
        ' derived type would raise InvalidCastException here.
        RaiseEvent CheckFieldSecurity(Me, CType(e, CheckFieldSecurityEventArgs(Of InvoiceDetailBOFieldNames)))
    End Sub

#End Region

    ''' <summary>
    ''' Typed overloads let rule code pass an enum member; it is widened to System.Enum so the base
    ''' resolves it against FieldEnums.
    ''' </summary>
    Protected Sub AddBrokenRule(ByVal Field As InvoiceDetailBOFieldNames, ByVal ErrorMessage As String)
        MyBase.AddBrokenRule(CType([Field], System.Enum), ErrorMessage)
    End Sub
    Protected Sub AddBrokenRule(ByVal FieldName As String, ByVal ErrorMessage As String)
        MyBase.AddBrokenRule(FieldName, ErrorMessage)
    End Sub
    ''' <summary>
    ''' Same as AddBrokenRule, but the text is a message key looked up by the base instead of
    ''' literal text.
    ''' </summary>
    Protected Sub AddBrokenRuleByKey(ByVal Field As InvoiceDetailBOFieldNames, ByVal ErrorMessageKey As String)
        MyBase.AddBrokenRuleByKey(CType([Field], System.Enum), ErrorMessageKey)
    End Sub
    Protected Sub AddBrokenRuleByKey(ByVal FieldName As String, ByVal ErrorMessageKey As String)
        MyBase.AddBrokenRuleByKey(FieldName, ErrorMessageKey)
    End Sub

#Region " Business Layer Framework Overrides "

#Region " Property Overrides "

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.Browsable(False)> _
    Public Overrides Property RequiredFields() As MicroFour.StrataFrame.Business.RequiredFieldsCollection
        Get
            Return MyBase.RequiredFields
        End Get
        Set(ByVal value As MicroFour.StrataFrame.Business.RequiredFieldsCollection)
            MyBase.RequiredFields = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overrides Property ParentRelationship() As MicroFour.StrataFrame.Business.IBusinessParentRelationship
        Get
            Return MyBase.ParentRelationship
        End Get
        Set(ByVal value As MicroFour.StrataFrame.Business.IBusinessParentRelationship)
            MyBase.ParentRelationship = value
        End Set
    End Property

#Region " Property Table Source "

    ' *** NOTE ***
    ' Be sure that the value returned by the overridden Database property and the value set in the SessionInfo
    ' class for the corresponding DatabaseKey are the same for the scheduled tasks.
    Public Overrides ReadOnly Property Database() As String
        Get
            Return "Resource"
        End Get

    End Property

    'PrimaryKeyField returns the primary key for the table
    Private Shared s_primaryKeyFields As String() = New String() {}
    Public Overrides ReadOnly Property [PrimaryKeyFields]() As String()
        Get
            Return s_primaryKeyFields
        End Get

    End Property

    'TableName returns the name of the base table that the business object represents
    Public Overrides ReadOnly Property [TableName]() As String
        Get
            ' Base table for queries and saves; columns must match the names used by the field
            ' properties and metadata below.
            Return "InvoiceBatchTransaction"
        End Get

    End Property

    ''' <summary>
    ''' Defines the in-memory DataTable columns; the .NET types here must match the CInt/CDbl/CStr
    ''' conversions used by the field properties.
    ''' </summary>
    Protected Overrides Function CreateTableSchema() As DataColumn()
        Return New DataColumn() {New DataColumn("TransactionID", GetType(Integer)), _
            New DataColumn("Quantity", GetType(Double)), _
            New DataColumn("UnitPrice", GetType(Double)), _
            New DataColumn("Description", GetType(String)), _
            New DataColumn("ExtendedAmount", GetType(Double))}
    End Function

    Public Overrides ReadOnly Property [TableSchema]() As String
        Get
            Return "dbo"
        End Get
    End Property

#End Region

#Region " Metadata "

    Protected Overrides ReadOnly Property [AllFieldNames]() As String
        'ASSUMPTION: All fields are the same name in the schema
        Get
            ' Pipe-delimited list in the same order as s_allFields; adding a column means updating
            ' this string, the schema, the enum, every shared dictionary and FieldDescriptor
            ' together.
            Return "TransactionID|Quantity|UnitPrice|Description|ExtendedAmount"
        End Get
    End Property

    ''' <summary>
    ''' Filled once in the shared constructor; all instances return this same list.
    ''' </summary>
    Private Shared s_allFields As List(Of String)
    Public Overrides ReadOnly Property [AllFieldsList]() As List(Of String)
        Get
            Return s_allFields
        End Get
    End Property

    Private Shared s_dbTypes As Dictionary(Of String, DbType)
    Public Overrides ReadOnly Property [FieldDbTypes]() As Dictionary(Of String, DbType)
        Get
            Return s_dbTypes
        End Get
    End Property

    Private Shared s_fieldEnums As BusinessLayerFieldEnumDictionary
    Public Overrides ReadOnly Property [FieldEnums]() As BusinessLayerFieldEnumDictionary
        Get
            Return s_fieldEnums
        End Get
    End Property

    ''' <summary>
    ''' Zero marks a numeric field with no length; only Description carries a length (100).
    ''' </summary>
    Private Shared s_fieldLengths As System.Collections.Generic.Dictionary(Of String, Integer)
    Public Overrides ReadOnly Property [FieldLengths]() As System.Collections.Generic.Dictionary(Of String, Integer)
        Get
            Return s_fieldLengths
        End Get
    End Property

    Private Shared s_fieldNativeDbTypes As Dictionary(Of String, Integer)
    Public Overrides ReadOnly Property [FieldNativeDbTypes]() As Dictionary(Of String, Integer)
        Get
            Return s_fieldNativeDbTypes
        End Get
    End Property

    Private Shared s_fieldPermissionKeys As Dictionary(Of String, String)
    Public Overrides ReadOnly Property [FieldPermissionKeys]() As Dictionary(Of String, String)
        Get
            Return s_fieldPermissionKeys
        End Get
    End Property

    ''' <summary>
    ''' Tells the base which enum type names the fields, so FieldEnums and the field security args
    ''' line up.
    ''' </summary>
    Public Overrides Function GetFieldEnumType() As System.Type
        Return GetType(InvoiceDetailBOFieldNames)
    End Function

#End Region

#End Region

#End Region

#Region " Field Properties "

    <MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor(), _
     System.ComponentModel.Browsable(False), _
     System.ComponentModel.Description("TransactionID"), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property [TransactionID]() As Integer
        Get
            ' CInt on a DBNull column throws InvalidCastException, so TransactionID must hold a
            ' value before it is read; the same holds for the three Double fields.
            Return CInt(Me.CurrentRow.Item("TransactionID"))
        End Get
        Set(ByVal value As Integer)
            Me.CurrentRow.Item("TransactionID") = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.Description("Quantity"), _
     MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    Public Property [Quantity]() As Double
        Get
            Return CDbl(Me.CurrentRow.Item("Quantity"))
        End Get
        Set(ByVal value As Double)
            Me.CurrentRow.Item("Quantity") = value
        End Set
    End Property

    <MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor(), _
     System.ComponentModel.Description("UnitPrice"), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.Browsable(False)> _
    Public Property [UnitPrice]() As Double
        Get
            Return CDbl(Me.CurrentRow.Item("UnitPrice"))
        End Get
        Set(ByVal value As Double)
            Me.CurrentRow.Item("UnitPrice") = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.Description("Description"), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    Public Property [Description]() As String
        Get
            Dim loValue As Object
            loValue = Me.CurrentRow.Item("Description")
            ' Nullable column: a DBNull is surfaced as an empty string, so callers never see
            ' DBNull from this property.
            If loValue Is DBNull.Value Then
                Return String.Empty
            Else
                Return CStr(loValue)
            End If
        End Get
        Set(ByVal value As String)
            ' VB string comparison treats Nothing as equal to String.Empty, so both "" and Nothing
            ' are stored as DBNull; for example, setting "" and reading back returns "", while the
            ' row holds DBNull.
            If value <> String.Empty Then
                Me.CurrentRow.Item("Description") = value
            Else
                Me.CurrentRow.Item("Description") = DBNull.Value
            End If
        End Set
    End Property

    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.Description("ExtendedAmount"), _
     MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    Public Property [ExtendedAmount]() As Double
        Get
            Return CDbl(Me.CurrentRow.Item("ExtendedAmount"))
        End Get
        Set(ByVal value As Double)
            Me.CurrentRow.Item("ExtendedAmount") = value
        End Set
    End Property

#End Region

    Private Shared s_custDescriptorsAppended As Boolean = False
    ''' <summary>
    ''' Capacity 10 is only an initial size; the shared constructor adds five descriptors, one for
    ''' each real column.
    ''' </summary>
    Private Shared s_propDescriptorCache As New PropertyDescriptorDictionary(10)
    Protected Overrides ReadOnly Property [PropertyDescriptors]() As PropertyDescriptorDictionary
        Get
            Return s_propDescriptorCache
        End Get
    End Property
    Protected Overrides ReadOnly Property [AreCustomDescriptorsEvaluated]() As Boolean
        Get
            ' Flip-once flag shared by all instances: the first read returns False and sets it,
            ' and every later read returns True, so the base evaluates custom descriptors only
            ' once per type.
            Dim appended As Boolean = s_custDescriptorsAppended
            s_custDescriptorsAppended = True
            Return appended
        End Get
    End Property

    ''' <summary>
    ''' Runs once per type before first use, so the shared metadata is ready before any instance
    ''' reads it; a duplicate key in any Add call would throw and make the type unusable.
    ''' </summary>
    Shared Sub New()
        ' Each descriptor is keyed by the property name and carries the enum member that
        ' FieldDescriptor switches on.
        s_propDescriptorCache.Add("TransactionID", New FieldDescriptor(InvoiceDetailBOFieldNames.TransactionID, GetType(Integer)))
        s_propDescriptorCache.Add("Quantity", New FieldDescriptor(InvoiceDetailBOFieldNames.Quantity, GetType(Double)))
        s_propDescriptorCache.Add("UnitPrice", New FieldDescriptor(InvoiceDetailBOFieldNames.UnitPrice, GetType(Double)))
        s_propDescriptorCache.Add("Description", New FieldDescriptor(InvoiceDetailBOFieldNames.Description, GetType(String)))
        s_propDescriptorCache.Add("ExtendedAmount", New FieldDescriptor(InvoiceDetailBOFieldNames.ExtendedAmount, GetType(Double)))

        s_allFields = New List(Of String)(5)
        s_allFields.Add("TransactionID")
        s_allFields.Add("Quantity")
        s_allFields.Add("UnitPrice")
        s_allFields.Add("Description")
        s_allFields.Add("ExtendedAmount")

        s_dbTypes = New Dictionary(Of String, DbType)(5)
        s_dbTypes.Add("TransactionID", DbType.Int32)
        s_dbTypes.Add("Quantity", DbType.Double)
        s_dbTypes.Add("UnitPrice", DbType.Double)
        s_dbTypes.Add("Description", DbType.String)
        s_dbTypes.Add("ExtendedAmount", DbType.Double)

        ' Unlike the other dictionaries, this one also maps CUSTOM_FIELD, giving six entries,
        ' which matches its capacity of 6.
        s_fieldEnums = New BusinessLayerFieldEnumDictionary(6)
        s_fieldEnums.Add("TransactionID", InvoiceDetailBOFieldNames.TransactionID)
        s_fieldEnums.Add("Quantity", InvoiceDetailBOFieldNames.Quantity)
        s_fieldEnums.Add("UnitPrice", InvoiceDetailBOFieldNames.UnitPrice)
        s_fieldEnums.Add("Description", InvoiceDetailBOFieldNames.Description)
        s_fieldEnums.Add("ExtendedAmount", InvoiceDetailBOFieldNames.ExtendedAmount)
        s_fieldEnums.Add("CUSTOM_FIELD", InvoiceDetailBOFieldNames.CUSTOM_FIELD)

        s_fieldLengths = New System.Collections.Generic.Dictionary(Of String, Integer)(5)
        s_fieldLengths.Add("TransactionID", 0)
        s_fieldLengths.Add("Quantity", 0)
        s_fieldLengths.Add("UnitPrice", 0)
        s_fieldLengths.Add("Description", 100)
        s_fieldLengths.Add("ExtendedAmount", 0)

        s_fieldNativeDbTypes = New Dictionary(Of String, Integer)(5)
        ' Numeric native type codes kept per field for the framework; the three Double fields
        ' share one code.
        s_fieldNativeDbTypes.Add("TransactionID", 3)
        s_fieldNativeDbTypes.Add("Quantity", 5)
        s_fieldNativeDbTypes.Add("UnitPrice", 5)
        s_fieldNativeDbTypes.Add("Description", 203)
        s_fieldNativeDbTypes.Add("ExtendedAmount", 5)

        ' Left empty, so no field is mapped to a permission key.
        s_fieldPermissionKeys = New Dictionary(Of String, String)(5)
    End Sub

    ''' <summary>
    ''' Binding-facing descriptor that routes property get/set through the typed properties, so the
    ''' Description DBNull handling and the numeric casts also apply to bound controls.
    ''' </summary>
    Private Class FieldDescriptor
        Inherits FieldPropertyDescriptor(Of InvoiceDetailBOFieldNames)

        Private Shared s_componentType As System.Type = GetType(InvoiceDetailBO)

        Public Sub New(ByVal field As InvoiceDetailBOFieldNames, ByVal fieldType As System.Type)
            MyBase.New(field, fieldType)
        End Sub

        Public Overrides Function GetValue(ByVal component As Object) As Object
            ' Dispatches on the enum member given at construction; component must be an
            ' InvoiceDetailBO or the CType throws InvalidCastException.
            Select Case Me.Field
                Case InvoiceDetailBOFieldNames.TransactionID
                    Return CType(component, InvoiceDetailBO).TransactionID
                Case InvoiceDetailBOFieldNames.Quantity
                    Return CType(component, InvoiceDetailBO).Quantity
                Case InvoiceDetailBOFieldNames.UnitPrice
                    Return CType(component, InvoiceDetailBO).UnitPrice
                Case InvoiceDetailBOFieldNames.Description
                    Return CType(component, InvoiceDetailBO).Description
                Case InvoiceDetailBOFieldNames.ExtendedAmount
                    Return CType(component, InvoiceDetailBO).ExtendedAmount
                ' Reached for CUSTOM_FIELD or any value outside the enum, since only the five real
                ' columns have properties.
                Case Else
                    Throw New BusinessLayerException("Invalid field for the property descriptor.")
            End Select
        End Function

        Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
            ' Converts the incoming value to the property's type before assigning; a value that
            ' cannot convert, such as DBNull or non-numeric text for a numeric field, throws
            ' InvalidCastException.
            Select Case Me.Field
                Case InvoiceDetailBOFieldNames.TransactionID
                    CType(component, InvoiceDetailBO).TransactionID = CInt(value)
                Case InvoiceDetailBOFieldNames.Quantity
                    CType(component, InvoiceDetailBO).Quantity = CDbl(value)
                Case InvoiceDetailBOFieldNames.UnitPrice
                    CType(component, InvoiceDetailBO).UnitPrice = CDbl(value)
                Case InvoiceDetailBOFieldNames.Description
                    ' CStr(Nothing) yields Nothing, which the Description setter then stores as
                    ' DBNull.
                    CType(component, InvoiceDetailBO).Description = CStr(value)
                Case InvoiceDetailBOFieldNames.ExtendedAmount
                    CType(component, InvoiceDetailBO).ExtendedAmount = CDbl(value)
                Case Else
                    Throw New BusinessLayerException("Invalid field for the property descriptor.")
            End Select
        End Sub

        ''' <summary>
        ''' Returns the shared type so the binding infrastructure knows which component type these
        ''' descriptors belong to.
        ''' </summary>
        Public Overrides ReadOnly Property ComponentType() As System.Type
            Get
                Return s_componentType
            End Get
        End Property
    End Class

#Region " Overrides for Populating THIS Object from a Model Object "

#End Region

#Region " Overrides for creating and populating Model Objects from THIS Object "

#End Region

#Region " Business Rule Checking "

    Private Sub InvoiceDetailBO_CheckRulesOnCurrentRow(ByVal e As MicroFour.StrataFrame.Business.CheckRulesEventArgs) Handles Me.CheckRulesOnCurrentRow

    End Sub

#End Region

    Private Sub InvoiceDetailBO_SetDefaultValues() Handles Me.SetDefaultValues

    End Sub

#Region " Business Object Methods "

#End Region

End Class
