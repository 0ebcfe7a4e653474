' Maps one row of the ActivityStatement table onto a StrataFrame business object. The row has a
' three-column key (period option, start and end), a Lodged flag and twenty numeric boxes, G1 to
' G20, and each is exposed as a property that reads and writes CurrentRow and raises its own
' change event only when the stored value actually changes. The shared constructor builds shared
' lookup tables once, giving the framework each column's enum, type and descriptor. The nested
' FieldDescriptor routes data binding through the typed properties. FillGstValuesForCurrentPeriod
' totals transactions into eight boxes through a second instance, then CalculateAmounts derives
' the remaining totals, and editing G7, G15 or G18 reruns that calculation. Validation
' range-checks those same three boxes, and two read-only properties turn G9 and G20 into a
' payment-or-refund figure.
Option Strict Off
Option Explicit On
Imports MicroFour.StrataFrame
Imports MicroFour.StrataFrame.Business
Imports System.Data.SqlClient
Imports GTS
Imports System.ComponentModel
Imports MicroFour.StrataFrame.UI.Windows.Forms
Imports GTS.Library.Common
Imports FenlaBex.Business.PeriodBO
''' <summary>
''' Marked serializable so an instance can be written out and rebuilt. Rebuilding goes through the
''' protected constructor taking SerializationInfo, which lets the base class restore its state and
''' then reruns InitializeComponent so the required-field list and key settings exist on the rebuilt
''' object as well.
''' </summary>
<Serializable()> _
Public Class ActivityStatementBO
    Inherits MicroFour.StrataFrame.Business.BusinessLayer

    ''' <summary>
    ''' Holds any components attached to this object. Dispose releases them only when called with
    ''' disposing set to True, and it skips the call entirely while the field is Nothing.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

#Region " Constructors"
    ''' <summary>
    ''' Parameterless constructor, also used by FillGstValuesForCurrentPeriod for its temporary
    ''' totals instance. InitializeComponent must run after the base constructor so that the
    ''' required fields and primary key settings are registered on the new object before anything
    ''' fills or validates it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        ' This call is required by the BusinessLayer Class Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Adds the object to the supplied container before initializing, so disposing the container
    ''' also disposes this object. A Nothing container makes the Add call throw before
    ''' InitializeComponent runs.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyBase.New()
        'Required by the Class Designer
        Container.Add(Me)
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Runs during deserialization. The base class restores its state from info and context, and
    ''' InitializeComponent then registers the required fields again, in the same order as the other
    ''' two constructors.
    ''' </summary>
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
                      ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
        InitializeComponent()
    End Sub

    'Component overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only an explicit dispose (disposing True) touches components. The base Dispose runs last
        ' in both cases, so base cleanup is never skipped.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'The BusinessLayer Class Designer requires the following procedure
    'It can be modified using the BusinessLayer Class Designer.  
    'Do not modify it using the code editor.

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub InitializeComponent()
        'Initialize any required fields.  This call is required by the BusinessLayer Class Designer.
        Dim reqG15 As MicroFour.StrataFrame.Business.RequiredField
        Dim reqG18 As MicroFour.StrataFrame.Business.RequiredField
        Dim reqG7 As MicroFour.StrataFrame.Business.RequiredField
        Dim reqPeriodEnd As MicroFour.StrataFrame.Business.RequiredField
        Dim reqPeriodStart As MicroFour.StrataFrame.Business.RequiredField

        PrimaryKeyIsAutoIncremented = False
        PrimaryKeyIsUpdatable = True

        reqG15 = New MicroFour.StrataFrame.Business.RequiredField
        reqG18 = New MicroFour.StrataFrame.Business.RequiredField
        reqG7 = New MicroFour.StrataFrame.Business.RequiredField
        reqPeriodEnd = New MicroFour.StrataFrame.Business.RequiredField
        reqPeriodStart = New MicroFour.StrataFrame.Business.RequiredField

        reqG15.FieldName = strG15
        reqG15.FieldType = SqlDbType.Variant

        reqG18.FieldName = strG18
        reqG18.FieldType = SqlDbType.Variant

        reqG7.FieldName = strG7
        reqG7.FieldType = SqlDbType.Variant

        reqPeriodEnd.FieldName = strPeriodEnd
        reqPeriodEnd.FieldType = SqlDbType.Variant

        reqPeriodStart.FieldName = strPeriodStart
        reqPeriodStart.FieldType = SqlDbType.Variant

        Me.RequiredFields.AddRange(New MicroFour.StrataFrame.Business.RequiredField() {reqG15, reqG18, reqG7, reqPeriodEnd, reqPeriodStart})

    End Sub

    ''' <summary>
    ''' Passes straight through to the base collection and is hidden from the property grid and from
    ''' designer serialization. At construction the collection receives G15, G18, G7, PeriodEnd and
    ''' PeriodStart. In the same step the primary key is marked as supplied by the caller and
    ''' updatable rather than auto-incremented, which fits a key made of a period option and two
    ''' dates.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overrides Property RequiredFields() As MicroFour.StrataFrame.Business.RequiredFieldsCollection
        Get
            Return MyBase.RequiredFields
        End Get
        Set(ByVal Value As MicroFour.StrataFrame.Business.RequiredFieldsCollection)
            MyBase.RequiredFields = Value
        End Set
    End Property

    ''' <summary>
    ''' Passes straight through to the base relationship and is kept out of the property grid and
    ''' designer serialization, in the same way as RequiredFields.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overrides Property ParentRelationship() As MicroFour.StrataFrame.Business.IBusinessParentRelationship
        Get
            Return MyBase.ParentRelationship
        End Get
        Set(ByVal Value As MicroFour.StrataFrame.Business.IBusinessParentRelationship)
            MyBase.ParentRelationship = Value
        End Set
    End Property
#End Region

#Region " Field Names "
    ''' <summary>
    ''' One member per column, in the same order as CreateTableSchema and AllFieldNames, so the
    ''' ordinals run from PeriodOption = 0 through Lodged = 3 and G1 = 4 to G20 = 23.
    ''' FieldDescriptor switches on these members and the broken-rule overloads take them, so adding
    ''' a column means adding a member here in step with every shared table below.
    ''' </summary>
    Public Enum ActivityStatementBOFieldNames
        PeriodOption
        PeriodStart
        PeriodEnd
        Lodged
        G1
        G2
        G3
        G4
        G5
        G6
        G7
        G8
        G9
        G10
        G11
        G12
        G13
        G14
        G15
        G16
        G17
        G18
        G19
        G20
        ''' <summary>
        ''' Last member, with value 24. The descriptor dictionary sizes itself from it, and
        ''' FieldEnums maps the text CUSTOM_FIELD to it. CreateTableSchema makes no column for it,
        ''' and both FieldDescriptor accessors throw when asked for it.
        ''' </summary>
        CUSTOM_FIELD
    End Enum
#End Region

#Region " Table/Column Constants "
    ''' <summary>
    ''' Column names used both as DataRow indexers in the property accessors and as keys in every
    ''' shared dictionary. Each value must equal the real column name, or the accessors read and
    ''' write a column that is not in the loaded table.
    ''' </summary>
    Private Const strPeriodOption As [String] = "PeriodOption"
    Private Const strPeriodStart As [String] = "PeriodStart"
    Private Const strPeriodEnd As [String] = "PeriodEnd"
    Private Const strLodged As [String] = "Lodged"
    Private Const strG1 As [String] = "G1"
    Private Const strG2 As [String] = "G2"
    Private Const strG3 As [String] = "G3"
    Private Const strG4 As [String] = "G4"
    Private Const strG5 As [String] = "G5"
    Private Const strG6 As [String] = "G6"
    Private Const strG7 As [String] = "G7"
    Private Const strG8 As [String] = "G8"
    Private Const strG9 As [String] = "G9"
    Private Const strG10 As [String] = "G10"
    Private Const strG11 As [String] = "G11"
    Private Const strG12 As [String] = "G12"
    Private Const strG13 As [String] = "G13"
    Private Const strG14 As [String] = "G14"
    Private Const strG15 As [String] = "G15"
    Private Const strG16 As [String] = "G16"
    Private Const strG17 As [String] = "G17"
    Private Const strG18 As [String] = "G18"
    Private Const strG19 As [String] = "G19"
    Private Const strG20 As [String] = "G20"
    ''' <summary>
    ''' Returned by the Database property as the database name the base class reads for this object.
    ''' </summary>
    Private Const strDatabase As [String] = "FenlaBex"
    ''' <summary>
    ''' Returned by TableName. The fill methods below write [ActivityStatement] into their SQL
    ''' literally instead of using this constant, so renaming the table means changing both places.
    ''' </summary>
    Private Const strTable As [String] = "ActivityStatement"
    Private Const strDatabaseObjectOwner As [String] = "dbo"

#End Region

#Region " Primary Key Accessors"

    ''' <summary>
    ''' Exposes strDatabase to the base class, read-only and hidden from the designer.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overrides ReadOnly Property Database() As String
        Get
            Return strDatabase
        End Get
    End Property

    ''' <summary>
    ''' Shared key definition, in the order PeriodOption, PeriodStart, PeriodEnd. FillAll sorts by
    ''' the same three columns, and FillByPeriod filters on all three, so that fill matches at most
    ''' one row.
    ''' </summary>
    Private Shared PrimaryKeyNames() As String = New String() {strPeriodOption, strPeriodStart, strPeriodEnd}


    ''' <summary>
    ''' Returns the shared array itself rather than a copy, so every instance sees the same three
    ''' names.
    ''' </summary>
    Public Overrides ReadOnly Property PrimaryKeyFields() As String()
        Get
            Return PrimaryKeyNames
        End Get
    End Property

    ''' <summary>
    ''' Gives the base class the table name from strTable.
    ''' </summary>
    Public Overrides ReadOnly Property TableName() As String
        Get
            Return strTable
        End Get
    End Property

    ''' <summary>
    ''' Schema owner for the table, taken from strDatabaseObjectOwner.
    ''' </summary>
    Public Overrides ReadOnly Property TableSchema() As String
        Get
            Return strDatabaseObjectOwner
        End Get
    End Property

    ''' <summary>
    ''' Builds the in-memory column set. Declaring dcol(23) creates 24 slots, indexes 0 to 23, one
    ''' per column in the same order as the enum. Each column type here must agree with FieldDbTypes
    ''' and with the type each FieldDescriptor is created with.
    ''' </summary>
    Protected Overrides Function CreateTableSchema() As System.Data.DataColumn()
        'Create an array for DataColumn objects.
        Dim dcol(23) As DataColumn

        ' The only column whose property is not nullable. The PeriodOption getter casts the row
        ' value straight to Int16, so a DBNull in this column makes the read throw instead of
        ' returning an empty value.
        dcol(0) = New DataColumn(strPeriodOption, GetType(Int16))
        ' Both date columns are held as DateTime and surfaced as Nullable(Of DateTime), with
        ' DBNull mapped to an empty value.
        dcol(1) = New DataColumn(strPeriodStart, GetType(DateTime))
        dcol(2) = New DataColumn(strPeriodEnd, GetType(DateTime))
        ' Lodged is stored as Boolean but exposed as Nullable(Of Boolean). FillLodgedByDate
        ' selects the rows where this column is NULL.
        dcol(3) = New DataColumn(strLodged, GetType(Boolean))
        ' Every box from G1 to G20 is a Double column exposed as Nullable(Of Double), which lets
        ' CalculateAmounts carry an empty box through its sums as an empty result.
        dcol(4) = New DataColumn(strG1, GetType(Double))
        dcol(5) = New DataColumn(strG2, GetType(Double))
        dcol(6) = New DataColumn(strG3, GetType(Double))
        dcol(7) = New DataColumn(strG4, GetType(Double))
        dcol(8) = New DataColumn(strG5, GetType(Double))
        dcol(9) = New DataColumn(strG6, GetType(Double))
        dcol(10) = New DataColumn(strG7, GetType(Double))
        dcol(11) = New DataColumn(strG8, GetType(Double))
        dcol(12) = New DataColumn(strG9, GetType(Double))
        dcol(13) = New DataColumn(strG10, GetType(Double))
        dcol(14) = New DataColumn(strG11, GetType(Double))
        dcol(15) = New DataColumn(strG12, GetType(Double))
        dcol(16) = New DataColumn(strG13, GetType(Double))
        dcol(17) = New DataColumn(strG14, GetType(Double))
        dcol(18) = New DataColumn(strG15, GetType(Double))
        dcol(19) = New DataColumn(strG16, GetType(Double))
        dcol(20) = New DataColumn(strG17, GetType(Double))
        dcol(21) = New DataColumn(strG18, GetType(Double))
        dcol(22) = New DataColumn(strG19, GetType(Double))
        dcol(23) = New DataColumn(strG20, GetType(Double))

        Return dcol
    End Function

    ''' <summary>
    ''' Shadows hides every base member named AddBrokenRule, so this overload and the string one
    ''' below re-expose both forms and forward them unchanged to the base. The enum form lets
    ''' CheckRulesForRow name the field by ActivityStatementBOFieldNames.
    ''' </summary>
    Protected Shadows Sub AddBrokenRule(ByVal Field As ActivityStatementBOFieldNames, ByVal ErrorMessage As String)
        MyBase.AddBrokenRule(Field, ErrorMessage)
    End Sub

    Protected Shadows Sub AddBrokenRule(ByVal FieldName As String, ByVal ErrorMessage As String)
        MyBase.AddBrokenRule(FieldName, ErrorMessage)
    End Sub


    ''' <summary>
    ''' Same pattern for rules that carry a message key instead of message text. CheckRulesForRow
    ''' uses this enum overload with the key ERROR_AMOUNT_OUT_OF_RANGE.
    ''' </summary>
    Protected Shadows Sub AddBrokenRuleByKey(ByVal Field As ActivityStatementBOFieldNames, ByVal ErrorMessageKey As String)
        MyBase.AddBrokenRuleByKey(Field, ErrorMessageKey)
    End Sub

    Protected Shadows Sub AddBrokenRuleByKey(ByVal FieldName As String, ByVal ErrorMessageKey As String)
        MyBase.AddBrokenRuleByKey(FieldName, ErrorMessageKey)
    End Sub


#End Region

#Region "Column Information"

    ''' <summary>
    ''' Comma-separated list of all 24 column names, in the same order as the schema and the enum.
    ''' It must be kept in step when columns are added or renamed.
    ''' </summary>
    Protected Overrides ReadOnly Property AllFieldNames() As String
        Get
            Return "PeriodOption, PeriodStart, PeriodEnd, Lodged, G1, G2, G3, G4, G5, G6, G7, G8, G9, " & _
                   "G10, G11, G12, G13, G14, G15, G16, G17, G18, G19, G20"
        End Get
    End Property

    ''' <summary>
    ''' Shared list of the 24 column names. Shared initializers run in the order they are written,
    ''' and the dictionaries declared further down take their capacity from this list's Count.
    ''' Moving this declaration below them would leave it Nothing when they are created, and the
    ''' shared initialization would fail.
    ''' </summary>
    Private Shared AllFieldsListField As New System.Collections.Generic.List(Of String)(New String() _
    {strPeriodOption, strPeriodStart, strPeriodEnd, strLodged, strG1, strG2, strG3, strG4, strG5, strG6, strG7, strG8, strG9, _
     strG10, strG11, strG12, strG13, strG14, strG15, strG16, strG17, strG18, strG19, strG20})
    ''' <summary>
    ''' Tells the base class which enum names this object's fields.
    ''' </summary>
    Public Overrides Function GetFieldEnumType() As System.Type
        Return GetType(ActivityStatementBOFieldNames)
    End Function

    ''' <summary>
    ''' Creates the security arguments as the generic type bound to this object's field enum. The
    ''' CheckFieldSecurity event below depends on receiving exactly this type.
    ''' </summary>
    Protected Overrides Function CreateNewFieldSecurityEventArgs(ByVal Field As System.Enum, ByVal CustomField As String, ByVal PermissionKey As String, ByVal Perm As MicroFour.StrataFrame.Security.PermissionInfo) As MicroFour.StrataFrame.Business.CheckFieldSecurityEventArgsBase
        Return New CheckFieldSecurityEventArgs(Of ActivityStatementBOFieldNames)(Field, CustomField, PermissionKey, Perm)
    End Function

    ''' <summary>
    ''' Typed event for field-level security checks. Handlers get the field as an
    ''' ActivityStatementBOFieldNames value instead of a plain System.Enum.
    ''' </summary>
    Public Event CheckFieldSecurity(ByVal sender As Object, ByVal e As CheckFieldSecurityEventArgs(Of ActivityStatementBOFieldNames))
    ''' <summary>
    ''' The base class passes its base-typed arguments here. Raising the typed event needs a
    ''' narrowing conversion, which Option Strict Off allows and which succeeds because
    ''' CreateNewFieldSecurityEventArgs produced the generic type.
    ''' </summary>
    Protected Overrides Sub OnCheckFieldSecurity(ByVal e As MicroFour.StrataFrame.Business.CheckFieldSecurityEventArgsBase)
        RaiseEvent CheckFieldSecurity(Me, e)
    End Sub

    ''' <summary>
    ''' Shared across all instances, and starts False.
    ''' </summary>
    Private Shared _customDescriptorsEvaluated As Boolean = False
    ''' <summary>
    ''' The first read anywhere in the process returns False and sets the shared flag, so every
    ''' later read from any instance returns True. The base class therefore sees the descriptors as
    ''' not yet evaluated exactly once.
    ''' </summary>
    Protected Overrides ReadOnly Property AreCustomDescriptorsEvaluated() As Boolean
        Get
            Dim value As Boolean = _customDescriptorsEvaluated
            _customDescriptorsEvaluated = True
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Returns the one shared descriptor dictionary, so every instance binds through the same
    ''' FieldDescriptor objects.
    ''' </summary>
    Protected Overrides ReadOnly Property PropertyDescriptors() As MicroFour.StrataFrame.Business.PropertyDescriptorDictionary
        Get
            Return ActivityStatementBOPropertyDescriptors
        End Get
    End Property

    ''' <summary>
    ''' Capacity comes from the last enum member: CUSTOM_FIELD is 24, plus 5 gives 29 slots for the
    ''' 24 descriptors added in the shared constructor.
    ''' </summary>
    Private Shared ActivityStatementBOPropertyDescriptors As MicroFour.StrataFrame.Business.PropertyDescriptorDictionary = New PropertyDescriptorDictionary(CInt(ActivityStatementBOFieldNames.CUSTOM_FIELD) + 5)

    ''' <summary>
    ''' Runs once per process, after every shared field initializer, so all the dictionaries it
    ''' fills already exist. It fills five parallel tables keyed by the same column constants, and
    ''' each must hold an entry for every column, or lookups by that column name fail.
    ''' </summary>
    Shared Sub New()
        ' The type given to each descriptor matches the column type in CreateTableSchema; Date is
        ' the Visual Basic name for DateTime.
        ActivityStatementBOPropertyDescriptors.Add(strPeriodOption, New FieldDescriptor(ActivityStatementBOFieldNames.PeriodOption, GetType(Int16)))
        ActivityStatementBOPropertyDescriptors.Add(strPeriodStart, New FieldDescriptor(ActivityStatementBOFieldNames.PeriodStart, GetType(Date)))
        ActivityStatementBOPropertyDescriptors.Add(strPeriodEnd, New FieldDescriptor(ActivityStatementBOFieldNames.PeriodEnd, GetType(Date)))
        ActivityStatementBOPropertyDescriptors.Add(strLodged, New FieldDescriptor(ActivityStatementBOFieldNames.Lodged, GetType(Boolean)))
        ActivityStatementBOPropertyDescriptors.Add(strG1, New FieldDescriptor(ActivityStatementBOFieldNames.G1, GetType(Double)))
        ActivityStatementBOPropertyDescriptors.Add(strG2, New FieldDescriptor(ActivityStatementBOFieldNames.G2, GetType(Double)))
        ActivityStatementBOPropertyDescriptors.Add(strG3, New FieldDescriptor(ActivityStatementBOFieldNames.G3, GetType(Double)))
        ActivityStatementBOPropertyDescriptors.Add(strG4, New FieldDescriptor(ActivityStatementBOFieldNames.G4, GetType(Double)))
        ActivityStatementBOPropertyDescriptors.Add(strG5, New FieldDescriptor(ActivityStatementBOFieldNames.G5, GetType(Double)))
        ActivityStatementBOPropertyDescriptors.Add(strG6, New FieldDescriptor(ActivityStatementBOFieldNames.G6, GetType(Double)))
        ActivityStatementBOPropertyDescriptors.Add(strG7, New FieldDescriptor(ActivityStatementBOFieldNames.G7, GetType(Double)))
        ActivityStatementBOPropertyDescriptors.Add(strG8, New FieldDescriptor(ActivityStatementBOFieldNames.G8, GetType(Double)))
        ActivityStatementBOPropertyDescriptors.Add(strG9, New FieldDescriptor(ActivityStatementBOFieldNames.G9, GetType(Double)))
        ActivityStatementBOPropertyDescriptors.Add(strG10, New FieldDescriptor(ActivityStatementBOFieldNames.G10, GetType(Double)))
        ActivityStatementBOPropertyDescriptors.Add(strG11, New FieldDescriptor(ActivityStatementBOFieldNames.G11, GetType(Double)))
        ActivityStatementBOPropertyDescriptors.Add(strG12, New FieldDescriptor(ActivityStatementBOFieldNames.G12, GetType(Double)))
        ActivityStatementBOPropertyDescriptors.Add(strG13, New FieldDescriptor(ActivityStatementBOFieldNames.G13, GetType(Double)))
        ActivityStatementBOPropertyDescriptors.Add(strG14, New FieldDescriptor(ActivityStatementBOFieldNames.G14, GetType(Double)))
        ActivityStatementBOPropertyDescriptors.Add(strG15, New FieldDescriptor(ActivityStatementBOFieldNames.G15, GetType(Double)))
        ActivityStatementBOPropertyDescriptors.Add(strG16, New FieldDescriptor(ActivityStatementBOFieldNames.G16, GetType(Double)))
        ActivityStatementBOPropertyDescriptors.Add(strG17, New FieldDescriptor(ActivityStatementBOFieldNames.G17, GetType(Double)))
        ActivityStatementBOPropertyDescriptors.Add(strG18, New FieldDescriptor(ActivityStatementBOFieldNames.G18, GetType(Double)))
        ActivityStatementBOPropertyDescriptors.Add(strG19, New FieldDescriptor(ActivityStatementBOFieldNames.G19, GetType(Double)))
        ActivityStatementBOPropertyDescriptors.Add(strG20, New FieldDescriptor(ActivityStatementBOFieldNames.G20, GetType(Double)))

        ' Provider-neutral type for each column, matching the DataColumn types: Int16 for the
        ' option, DateTime for the two dates, Boolean for Lodged and Double for every box.
        FieldDbTypesField.Add(strPeriodOption, DbType.Int16)
        FieldDbTypesField.Add(strPeriodStart, DbType.DateTime)
        FieldDbTypesField.Add(strPeriodEnd, DbType.DateTime)
        FieldDbTypesField.Add(strLodged, DbType.Boolean)
        FieldDbTypesField.Add(strG1, DbType.Double)
        FieldDbTypesField.Add(strG2, DbType.Double)
        FieldDbTypesField.Add(strG3, DbType.Double)
        FieldDbTypesField.Add(strG4, DbType.Double)
        FieldDbTypesField.Add(strG5, DbType.Double)
        FieldDbTypesField.Add(strG6, DbType.Double)
        FieldDbTypesField.Add(strG7, DbType.Double)
        FieldDbTypesField.Add(strG8, DbType.Double)
        FieldDbTypesField.Add(strG9, DbType.Double)
        FieldDbTypesField.Add(strG10, DbType.Double)
        FieldDbTypesField.Add(strG11, DbType.Double)
        FieldDbTypesField.Add(strG12, DbType.Double)
        FieldDbTypesField.Add(strG13, DbType.Double)
        FieldDbTypesField.Add(strG14, DbType.Double)
        FieldDbTypesField.Add(strG15, DbType.Double)
        FieldDbTypesField.Add(strG16, DbType.Double)
        FieldDbTypesField.Add(strG17, DbType.Double)
        FieldDbTypesField.Add(strG18, DbType.Double)
        FieldDbTypesField.Add(strG19, DbType.Double)
        FieldDbTypesField.Add(strG20, DbType.Double)

        ' Maps each column name back to its enum member. This dictionary gets one more entry than
        ' the others, for CUSTOM_FIELD, which is why its capacity is AllFieldsListField.Count + 1,
        ' that is 25.
        FieldEnumsField.Add(strPeriodOption, ActivityStatementBOFieldNames.PeriodOption)
        FieldEnumsField.Add(strPeriodStart, ActivityStatementBOFieldNames.PeriodStart)
        FieldEnumsField.Add(strPeriodEnd, ActivityStatementBOFieldNames.PeriodEnd)
        FieldEnumsField.Add(strLodged, ActivityStatementBOFieldNames.Lodged)
        FieldEnumsField.Add(strG1, ActivityStatementBOFieldNames.G1)
        FieldEnumsField.Add(strG2, ActivityStatementBOFieldNames.G2)
        FieldEnumsField.Add(strG3, ActivityStatementBOFieldNames.G3)
        FieldEnumsField.Add(strG4, ActivityStatementBOFieldNames.G4)
        FieldEnumsField.Add(strG5, ActivityStatementBOFieldNames.G5)
        FieldEnumsField.Add(strG6, ActivityStatementBOFieldNames.G6)
        FieldEnumsField.Add(strG7, ActivityStatementBOFieldNames.G7)
        FieldEnumsField.Add(strG8, ActivityStatementBOFieldNames.G8)
        FieldEnumsField.Add(strG9, ActivityStatementBOFieldNames.G9)
        FieldEnumsField.Add(strG10, ActivityStatementBOFieldNames.G10)
        FieldEnumsField.Add(strG11, ActivityStatementBOFieldNames.G11)
        FieldEnumsField.Add(strG12, ActivityStatementBOFieldNames.G12)
        FieldEnumsField.Add(strG13, ActivityStatementBOFieldNames.G13)
        FieldEnumsField.Add(strG14, ActivityStatementBOFieldNames.G14)
        FieldEnumsField.Add(strG15, ActivityStatementBOFieldNames.G15)
        FieldEnumsField.Add(strG16, ActivityStatementBOFieldNames.G16)
        FieldEnumsField.Add(strG17, ActivityStatementBOFieldNames.G17)
        FieldEnumsField.Add(strG18, ActivityStatementBOFieldNames.G18)
        FieldEnumsField.Add(strG19, ActivityStatementBOFieldNames.G19)
        FieldEnumsField.Add(strG20, ActivityStatementBOFieldNames.G20)
        ' The only entry keyed by a literal instead of a column constant, because no column backs
        ' CUSTOM_FIELD.
        FieldEnumsField.Add("CUSTOM_FIELD", ActivityStatementBOFieldNames.CUSTOM_FIELD)

        ' Every column gets length 0; none of the columns here is text.
        FieldLengthsField.Add(strPeriodOption, 0)
        FieldLengthsField.Add(strPeriodStart, 0)
        FieldLengthsField.Add(strPeriodEnd, 0)
        FieldLengthsField.Add(strLodged, 0)
        FieldLengthsField.Add(strG1, 0)
        FieldLengthsField.Add(strG2, 0)
        FieldLengthsField.Add(strG3, 0)
        FieldLengthsField.Add(strG4, 0)
        FieldLengthsField.Add(strG5, 0)
        FieldLengthsField.Add(strG6, 0)
        FieldLengthsField.Add(strG7, 0)
        FieldLengthsField.Add(strG8, 0)
        FieldLengthsField.Add(strG9, 0)
        FieldLengthsField.Add(strG10, 0)
        FieldLengthsField.Add(strG11, 0)
        FieldLengthsField.Add(strG12, 0)
        FieldLengthsField.Add(strG13, 0)
        FieldLengthsField.Add(strG14, 0)
        FieldLengthsField.Add(strG15, 0)
        FieldLengthsField.Add(strG16, 0)
        FieldLengthsField.Add(strG17, 0)
        FieldLengthsField.Add(strG18, 0)
        FieldLengthsField.Add(strG19, 0)
        FieldLengthsField.Add(strG20, 0)

        ' Per-column native type codes passed through to the base class. The two date columns
        ' share one code and all twenty boxes share another, so a new column should copy the code
        ' of an existing column of the same type.
        FieldNativeDbTypesField.Add(strPeriodOption, 2)
        FieldNativeDbTypesField.Add(strPeriodStart, 7)
        FieldNativeDbTypesField.Add(strPeriodEnd, 7)
        FieldNativeDbTypesField.Add(strLodged, 11)
        FieldNativeDbTypesField.Add(strG1, 5)
        FieldNativeDbTypesField.Add(strG2, 5)
        FieldNativeDbTypesField.Add(strG3, 5)
        FieldNativeDbTypesField.Add(strG4, 5)
        FieldNativeDbTypesField.Add(strG5, 5)
        FieldNativeDbTypesField.Add(strG6, 5)
        FieldNativeDbTypesField.Add(strG7, 5)
        FieldNativeDbTypesField.Add(strG8, 5)
        FieldNativeDbTypesField.Add(strG9, 5)
        FieldNativeDbTypesField.Add(strG10, 5)
        FieldNativeDbTypesField.Add(strG11, 5)
        FieldNativeDbTypesField.Add(strG12, 5)
        FieldNativeDbTypesField.Add(strG13, 5)
        FieldNativeDbTypesField.Add(strG14, 5)
        FieldNativeDbTypesField.Add(strG15, 5)
        FieldNativeDbTypesField.Add(strG16, 5)
        FieldNativeDbTypesField.Add(strG17, 5)
        FieldNativeDbTypesField.Add(strG18, 5)
        FieldNativeDbTypesField.Add(strG19, 5)
        FieldNativeDbTypesField.Add(strG20, 5)
    End Sub

    ''' <summary>
    ''' Property descriptor used in data binding. Each instance is tied to one enum member and reads
    ''' or writes that field through the typed property of the ActivityStatementBO it is given, so
    ''' binding gets the same DBNull handling and change events as direct code.
    ''' </summary>
    Private Class FieldDescriptor
        Inherits MicroFour.StrataFrame.Business.FieldPropertyDescriptor(Of ActivityStatementBOFieldNames)

        ''' <summary>
        ''' Shared by every FieldDescriptor instance and returned from ComponentType.
        ''' </summary>
        Private Shared _componentType As System.Type = GetType(ActivityStatementBO)
        ''' <summary>
        ''' Records the field and its CLR type in the base descriptor. The shared constructor
        ''' creates one of these per column.
        ''' </summary>
        Public Sub New(ByVal BoField As ActivityStatementBOFieldNames, ByVal propertyType As System.Type)
            MyBase.New(BoField, propertyType)
        End Sub


        ''' <summary>
        ''' Dispatches on the stored field and returns that property's value boxed. An empty
        ''' nullable boxes to Nothing, so binding sees Nothing rather than DBNull for an empty box
        ''' or date. The component must be an ActivityStatementBO, or the cast throws.
        ''' </summary>
        Public Overrides Function GetValue(ByVal component As Object) As Object
            Select Case MyBase.Field
                Case ActivityStatementBOFieldNames.PeriodOption
                    Return CType(component, ActivityStatementBO).PeriodOption
                Case ActivityStatementBOFieldNames.PeriodStart
                    Return CType(component, ActivityStatementBO).PeriodStart
                Case ActivityStatementBOFieldNames.PeriodEnd
                    Return CType(component, ActivityStatementBO).PeriodEnd
                Case ActivityStatementBOFieldNames.Lodged
                    Return CType(component, ActivityStatementBO).Lodged
                Case ActivityStatementBOFieldNames.G1
                    Return CType(component, ActivityStatementBO).G1
                Case ActivityStatementBOFieldNames.G2
                    Return CType(component, ActivityStatementBO).G2
                Case ActivityStatementBOFieldNames.G3
                    Return CType(component, ActivityStatementBO).G3
                Case ActivityStatementBOFieldNames.G4
                    Return CType(component, ActivityStatementBO).G4
                Case ActivityStatementBOFieldNames.G5
                    Return CType(component, ActivityStatementBO).G5
                Case ActivityStatementBOFieldNames.G6
                    Return CType(component, ActivityStatementBO).G6
                Case ActivityStatementBOFieldNames.G7
                    Return CType(component, ActivityStatementBO).G7
                Case ActivityStatementBOFieldNames.G8
                    Return CType(component, ActivityStatementBO).G8
                Case ActivityStatementBOFieldNames.G9
                    Return CType(component, ActivityStatementBO).G9
                Case ActivityStatementBOFieldNames.G10
                    Return CType(component, ActivityStatementBO).G10
                Case ActivityStatementBOFieldNames.G11
                    Return CType(component, ActivityStatementBO).G11
                Case ActivityStatementBOFieldNames.G12
                    Return CType(component, ActivityStatementBO).G12
                Case ActivityStatementBOFieldNames.G13
                    Return CType(component, ActivityStatementBO).G13
                Case ActivityStatementBOFieldNames.G14
                    Return CType(component, ActivityStatementBO).G14
                Case ActivityStatementBOFieldNames.G15
                    Return CType(component, ActivityStatementBO).G15
                Case ActivityStatementBOFieldNames.G16
                    Return CType(component, ActivityStatementBO).G16
                Case ActivityStatementBOFieldNames.G17
                    Return CType(component, ActivityStatementBO).G17
                Case ActivityStatementBOFieldNames.G18
                    Return CType(component, ActivityStatementBO).G18
                Case ActivityStatementBOFieldNames.G19
                    Return CType(component, ActivityStatementBO).G19
                Case ActivityStatementBOFieldNames.G20
                    Return CType(component, ActivityStatementBO).G20
                ' Reached only for CUSTOM_FIELD or a value outside the enum, since every column
                ' member has its own case.
                Case Else
                    Throw New BusinessLayerException("UnknownBODataMemberException")
            End Select
        End Function

        ''' <summary>
        ''' Converts the incoming object to the property's type and assigns it through the setter,
        ''' so change detection and change events still apply. A value of Nothing becomes an empty
        ''' nullable and is stored as DBNull, except for PeriodOption, where converting Nothing to
        ''' Int16 gives 0.
        ''' </summary>
        Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
            Select Case MyBase.Field
                Case ActivityStatementBOFieldNames.PeriodOption
                    CType(component, ActivityStatementBO).PeriodOption = CType(value, Int16)
                Case ActivityStatementBOFieldNames.PeriodStart
                    CType(component, ActivityStatementBO).PeriodStart = CType(value, System.Nullable(Of Date))
                Case ActivityStatementBOFieldNames.PeriodEnd
                    CType(component, ActivityStatementBO).PeriodEnd = CType(value, System.Nullable(Of Date))
                Case ActivityStatementBOFieldNames.Lodged
                    CType(component, ActivityStatementBO).Lodged = CType(value, System.Nullable(Of Boolean))
                Case ActivityStatementBOFieldNames.G1
                    CType(component, ActivityStatementBO).G1 = CType(value, System.Nullable(Of Double))
                Case ActivityStatementBOFieldNames.G2
                    CType(component, ActivityStatementBO).G2 = CType(value, System.Nullable(Of Double))
                Case ActivityStatementBOFieldNames.G3
                    CType(component, ActivityStatementBO).G3 = CType(value, System.Nullable(Of Double))
                Case ActivityStatementBOFieldNames.G4
                    CType(component, ActivityStatementBO).G4 = CType(value, System.Nullable(Of Double))
                Case ActivityStatementBOFieldNames.G5
                    CType(component, ActivityStatementBO).G5 = CType(value, System.Nullable(Of Double))
                Case ActivityStatementBOFieldNames.G6
                    CType(component, ActivityStatementBO).G6 = CType(value, System.Nullable(Of Double))
                Case ActivityStatementBOFieldNames.G7
                    CType(component, ActivityStatementBO).G7 = CType(value, System.Nullable(Of Double))
                Case ActivityStatementBOFieldNames.G8
                    CType(component, ActivityStatementBO).G8 = CType(value, System.Nullable(Of Double))
                Case ActivityStatementBOFieldNames.G9
                    CType(component, ActivityStatementBO).G9 = CType(value, System.Nullable(Of Double))
                Case ActivityStatementBOFieldNames.G10
                    CType(component, ActivityStatementBO).G10 = CType(value, System.Nullable(Of Double))
                Case ActivityStatementBOFieldNames.G11
                    CType(component, ActivityStatementBO).G11 = CType(value, System.Nullable(Of Double))
                Case ActivityStatementBOFieldNames.G12
                    CType(component, ActivityStatementBO).G12 = CType(value, System.Nullable(Of Double))
                Case ActivityStatementBOFieldNames.G13
                    CType(component, ActivityStatementBO).G13 = CType(value, System.Nullable(Of Double))
                Case ActivityStatementBOFieldNames.G14
                    CType(component, ActivityStatementBO).G14 = CType(value, System.Nullable(Of Double))
                Case ActivityStatementBOFieldNames.G15
                    CType(component, ActivityStatementBO).G15 = CType(value, System.Nullable(Of Double))
                Case ActivityStatementBOFieldNames.G16
                    CType(component, ActivityStatementBO).G16 = CType(value, System.Nullable(Of Double))
                Case ActivityStatementBOFieldNames.G17
                    CType(component, ActivityStatementBO).G17 = CType(value, System.Nullable(Of Double))
                Case ActivityStatementBOFieldNames.G18
                    CType(component, ActivityStatementBO).G18 = CType(value, System.Nullable(Of Double))
                Case ActivityStatementBOFieldNames.G19
                    CType(component, ActivityStatementBO).G19 = CType(value, System.Nullable(Of Double))
                Case ActivityStatementBOFieldNames.G20
                    CType(component, ActivityStatementBO).G20 = CType(value, System.Nullable(Of Double))
                ' Same guard as in GetValue: asking to set CUSTOM_FIELD throws a
                ' BusinessLayerException.
                Case Else
                    Throw New BusinessLayerException("UnknownBODataMemberException")
            End Select
        End Sub

        ''' <summary>
        ''' Reports ActivityStatementBO as the type every descriptor applies to.
        ''' </summary>
        Public Overrides ReadOnly Property ComponentType() As System.Type
            Get
                Return _componentType
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Exposes the shared list of the 24 column names.
    ''' </summary>
    Public Overrides ReadOnly Property AllFieldsList() As System.Collections.Generic.List(Of String)
        Get
            Return AllFieldsListField
        End Get
    End Property

    ''' <summary>
    ''' Capacity 24, taken from the name list. The shared constructor fills it.
    ''' </summary>
    Private Shared FieldDbTypesField As System.Collections.Generic.Dictionary(Of String, System.Data.DbType) = _
       New Dictionary(Of String, DbType)(AllFieldsListField.Count)
    Public Overrides ReadOnly Property FieldDbTypes() As System.Collections.Generic.Dictionary(Of String, System.Data.DbType)
        Get
            Return FieldDbTypesField
        End Get
    End Property

    ''' <summary>
    ''' Capacity 25, one above the column count, to fit the extra CUSTOM_FIELD entry.
    ''' </summary>
    Private Shared FieldEnumsField As MicroFour.StrataFrame.Business.BusinessLayerFieldEnumDictionary = _
    New BusinessLayerFieldEnumDictionary(AllFieldsListField.Count + 1)
    Public Overrides ReadOnly Property FieldEnums() As MicroFour.StrataFrame.Business.BusinessLayerFieldEnumDictionary
        Get
            Return FieldEnumsField
        End Get
    End Property

    ''' <summary>
    ''' Capacity 24; every entry is set to 0 in the shared constructor.
    ''' </summary>
    Private Shared FieldLengthsField As System.Collections.Generic.Dictionary(Of String, Integer) = _
       New Dictionary(Of String, Integer)(AllFieldsListField.Count)
    Public Overrides ReadOnly Property FieldLengths() As System.Collections.Generic.Dictionary(Of String, Integer)
        Get
            Return FieldLengthsField
        End Get
    End Property

    ''' <summary>
    ''' Capacity 24; filled with the native type codes in the shared constructor.
    ''' </summary>
    Private Shared FieldNativeDbTypesField As System.Collections.Generic.Dictionary(Of String, Integer) = _
       New Dictionary(Of String, Integer)(AllFieldsListField.Count)
    Public Overrides ReadOnly Property FieldNativeDbTypes() As System.Collections.Generic.Dictionary(Of String, Integer)
        Get
            Return FieldNativeDbTypesField
        End Get
    End Property

    ''' <summary>
    ''' Capacity 24. The shared constructor adds no entries to this dictionary, so it starts empty.
    ''' </summary>
    Private Shared FieldPermissionKeysField As System.Collections.Generic.Dictionary(Of String, String) = _
       New Dictionary(Of String, String)(AllFieldsListField.Count)
    Public Overrides ReadOnly Property FieldPermissionKeys() As System.Collections.Generic.Dictionary(Of String, String)
        Get
            Return FieldPermissionKeysField
        End Get
    End Property
#End Region

#Region " Field Accessors "
    ''' <summary>
    ''' Part of the composite key, stored as Int16. Unlike the other columns it has no empty state:
    ''' the getter requires a value in the row.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <BusinessFieldDisplayInEditorAttribute(), _
    Description("PeriodOption")> _
    Public Property PeriodOption() As Int16
        Get
            ' Plain cast with no DBNull check, so reading a row whose PeriodOption is DBNull
            ' throws.
            Return CType(CurrentRow(strPeriodOption), Int16)
        End Get
        Set(ByVal Value As Int16)
            ' The change flag is worked out before the write, because once the row holds the new
            ' value it can no longer be compared with the old one.
            Dim boolRaiseEvent As Boolean = False
            Dim thisRow As DataRow
            thisRow = CurrentRow
            ' Compares the boxed Int16 in the row with the new Int16. If the row holds DBNull, the
            ' comparison is false and the event is raised.
            If Not thisRow(strPeriodOption).Equals(Value) Then
                boolRaiseEvent = True
            End If
            ' The row is written even when the value is unchanged; only the event depends on the
            ' comparison.
            thisRow(strPeriodOption) = Value
            ' The event fires after the write, so handlers already read the new value.
            If boolRaiseEvent Then
                OnPeriodOptionChanged(Me, New EventArgs)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Key column holding the start of the statement's period. Empty is allowed in the property,
    ''' though InitializeComponent lists it as a required field.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <BusinessFieldDisplayInEditorAttribute(), _
    Description("PeriodStart")> _
    Public Property PeriodStart() As System.Nullable(Of DateTime)
        Get
            Dim _newValue As System.Object = CurrentRow(strPeriodStart)
            ' DBNull.Value is a single shared instance, so a reference test is enough to recognise
            ' a database null.
            If Object.ReferenceEquals(_newValue, DBNull.Value) Then
                Return New Nullable(Of DateTime)()
            Else
                Return New Nullable(Of DateTime)(CType(_newValue, DateTime))
            End If
        End Get
        Set(ByVal Value As System.Nullable(Of DateTime))
            Dim boolRaiseEvent As Boolean = False
            Dim thisRow As DataRow
            thisRow = CurrentRow
            ' Change detection covers both directions. Setting a date when the row holds DBNull
            ' counts as a change, and so does clearing a date that is present. Clearing an
            ' already-empty value does not.
            If Value.HasValue Then
                If Not thisRow(strPeriodStart).Equals(Value.Value) Then
                    boolRaiseEvent = True
                End If
            Else
                If Not thisRow(strPeriodStart).Equals(DBNull.Value) Then
                    boolRaiseEvent = True
                End If
            End If
            ' An empty nullable is written as DBNull, and a present value is written unwrapped as
            ' a DateTime.
            If Value.HasValue Then
                thisRow(strPeriodStart) = Value.Value
            Else
                thisRow(strPeriodStart) = DBNull.Value
            End If
            ' Raised only when the detection above found a real difference; no handler in this
            ' class listens to it.
            If boolRaiseEvent Then
                OnPeriodStartChanged(Me, New EventArgs)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Key column for the end of the period, with the same null handling and change detection as
    ''' PeriodStart. FillLodgedByDate and FillByPeriod both filter on it.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <BusinessFieldDisplayInEditorAttribute(), _
    Description("PeriodEnd")> _
    Public Property PeriodEnd() As System.Nullable(Of DateTime)
        Get
            Dim _newValue As System.Object = CurrentRow(strPeriodEnd)
            If Object.ReferenceEquals(_newValue, DBNull.Value) Then
                Return New Nullable(Of DateTime)()
            Else
                Return New Nullable(Of DateTime)(CType(_newValue, DateTime))
            End If
        End Get
        Set(ByVal Value As System.Nullable(Of DateTime))
            Dim boolRaiseEvent As Boolean = False
            Dim thisRow As DataRow
            thisRow = CurrentRow
            If Value.HasValue Then
                If Not thisRow(strPeriodEnd).Equals(Value.Value) Then
                    boolRaiseEvent = True
                End If
            Else
                If Not thisRow(strPeriodEnd).Equals(DBNull.Value) Then
                    boolRaiseEvent = True
                End If
            End If
            If Value.HasValue Then
                thisRow(strPeriodEnd) = Value.Value
            Else
                thisRow(strPeriodEnd) = DBNull.Value
            End If
            If boolRaiseEvent Then
                OnPeriodEndChanged(Me, New EventArgs)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Nullable flag. Three states are possible: True, False and empty, the last stored as DBNull.
    ''' FillLodgedByDate selects only rows where the column is NULL.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <BusinessFieldDisplayInEditorAttribute(), _
    Description("Lodged")> _
    Public Property Lodged() As System.Nullable(Of Boolean)
        Get
            Dim _newValue As System.Object = CurrentRow(strLodged)
            If Object.ReferenceEquals(_newValue, DBNull.Value) Then
                Return New Nullable(Of Boolean)()
            Else
                Return New Nullable(Of Boolean)(CType(_newValue, Boolean))
            End If
        End Get
        Set(ByVal Value As System.Nullable(Of Boolean))
            Dim boolRaiseEvent As Boolean = False
            Dim thisRow As DataRow
            thisRow = CurrentRow
            If Value.HasValue Then
                If Not thisRow(strLodged).Equals(Value.Value) Then
                    boolRaiseEvent = True
                End If
            Else
                If Not thisRow(strLodged).Equals(DBNull.Value) Then
                    boolRaiseEvent = True
                End If
            End If
            If Value.HasValue Then
                thisRow(strLodged) = Value.Value
            Else
                thisRow(strLodged) = DBNull.Value
            End If
            If boolRaiseEvent Then
                OnLodgedChanged(Me, New EventArgs)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Box filled by FillGstValuesForCurrentPeriod. CalculateAmounts uses it as the starting amount
    ''' of G6 = G1 - G5.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <BusinessFieldDisplayInEditorAttribute(), _
    Description("G1")> _
    Public Property G1() As System.Nullable(Of Double)
        Get
            Dim _newValue As System.Object = CurrentRow(strG1)
            If Object.ReferenceEquals(_newValue, DBNull.Value) Then
                Return New Nullable(Of Double)()
            Else
                Return New Nullable(Of Double)(CType(_newValue, Double))
            End If
        End Get
        Set(ByVal Value As System.Nullable(Of Double))
            Dim boolRaiseEvent As Boolean = False
            Dim thisRow As DataRow
            thisRow = CurrentRow
            If Value.HasValue Then
                ' Compares a boxed Double with a Double. For example, a row holding 5.0 set to 5.0
                ' raises nothing, while a row holding DBNull set to 5.0 raises G1Changed.
                If Not thisRow(strG1).Equals(Value.Value) Then
                    boolRaiseEvent = True
                End If
            Else
                ' Clearing G1 raises G1Changed only if the row currently holds a number.
                If Not thisRow(strG1).Equals(DBNull.Value) Then
                    boolRaiseEvent = True
                End If
            End If
            If Value.HasValue Then
                thisRow(strG1) = Value.Value
            Else
                thisRow(strG1) = DBNull.Value
            End If
            If boolRaiseEvent Then
                OnG1Changed(Me, New EventArgs)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Box filled by FillGstValuesForCurrentPeriod and added into G5 = G2 + G3 + G4.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <BusinessFieldDisplayInEditorAttribute(), _
    Description("G2")> _
    Public Property G2() As System.Nullable(Of Double)
        Get
            Dim _newValue As System.Object = CurrentRow(strG2)
            If Object.ReferenceEquals(_newValue, DBNull.Value) Then
                Return New Nullable(Of Double)()
            Else
                Return New Nullable(Of Double)(CType(_newValue, Double))
            End If
        End Get
        Set(ByVal Value As System.Nullable(Of Double))
            Dim boolRaiseEvent As Boolean = False
            Dim thisRow As DataRow
            thisRow = CurrentRow
            If Value.HasValue Then
                If Not thisRow(strG2).Equals(Value.Value) Then
                    boolRaiseEvent = True
                End If
            Else
                If Not thisRow(strG2).Equals(DBNull.Value) Then
                    boolRaiseEvent = True
                End If
            End If
            If Value.HasValue Then
                thisRow(strG2) = Value.Value
            Else
                thisRow(strG2) = DBNull.Value
            End If
            If boolRaiseEvent Then
                OnG2Changed(Me, New EventArgs)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Box filled by FillGstValuesForCurrentPeriod and added into G5.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <BusinessFieldDisplayInEditorAttribute(), _
    Description("G3")> _
    Public Property G3() As System.Nullable(Of Double)
        Get
            Dim _newValue As System.Object = CurrentRow(strG3)
            If Object.ReferenceEquals(_newValue, DBNull.Value) Then
                Return New Nullable(Of Double)()
            Else
                Return New Nullable(Of Double)(CType(_newValue, Double))
            End If
        End Get
        Set(ByVal Value As System.Nullable(Of Double))
            Dim boolRaiseEvent As Boolean = False
            Dim thisRow As DataRow
            thisRow = CurrentRow
            If Value.HasValue Then
                If Not thisRow(strG3).Equals(Value.Value) Then
                    boolRaiseEvent = True
                End If
            Else
                If Not thisRow(strG3).Equals(DBNull.Value) Then
                    boolRaiseEvent = True
                End If
            End If
            If Value.HasValue Then
                thisRow(strG3) = Value.Value
            Else
                thisRow(strG3) = DBNull.Value
            End If
            If boolRaiseEvent Then
                OnG3Changed(Me, New EventArgs)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Added into G5. In the totals query every branch gives its fourth column as a literal 0, so
    ''' FillGstValuesForCurrentPeriod sets this box to 0.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <BusinessFieldDisplayInEditorAttribute(), _
    Description("G4")> _
    Public Property G4() As System.Nullable(Of Double)
        Get
            Dim _newValue As System.Object = CurrentRow(strG4)
            If Object.ReferenceEquals(_newValue, DBNull.Value) Then
                Return New Nullable(Of Double)()
            Else
                Return New Nullable(Of Double)(CType(_newValue, Double))
            End If
        End Get
        Set(ByVal Value As System.Nullable(Of Double))
            Dim boolRaiseEvent As Boolean = False
            Dim thisRow As DataRow
            thisRow = CurrentRow
            If Value.HasValue Then
                If Not thisRow(strG4).Equals(Value.Value) Then
                    boolRaiseEvent = True
                End If
            Else
                If Not thisRow(strG4).Equals(DBNull.Value) Then
                    boolRaiseEvent = True
                End If
            End If
            If Value.HasValue Then
                thisRow(strG4) = Value.Value
            Else
                thisRow(strG4) = DBNull.Value
            End If
            If boolRaiseEvent Then
                OnG4Changed(Me, New EventArgs)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Derived by CalculateAmounts as G2 + G3 + G4. If any of the three is empty, G5 is empty too.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <BusinessFieldDisplayInEditorAttribute(), _
    Description("G5")> _
    Public Property G5() As System.Nullable(Of Double)
        Get
            Dim _newValue As System.Object = CurrentRow(strG5)
            If Object.ReferenceEquals(_newValue, DBNull.Value) Then
                Return New Nullable(Of Double)()
            Else
                Return New Nullable(Of Double)(CType(_newValue, Double))
            End If
        End Get
        Set(ByVal Value As System.Nullable(Of Double))
            Dim boolRaiseEvent As Boolean = False
            Dim thisRow As DataRow
            thisRow = CurrentRow
            If Value.HasValue Then
                If Not thisRow(strG5).Equals(Value.Value) Then
                    boolRaiseEvent = True
                End If
            Else
                If Not thisRow(strG5).Equals(DBNull.Value) Then
                    boolRaiseEvent = True
                End If
            End If
            If Value.HasValue Then
                thisRow(strG5) = Value.Value
            Else
                thisRow(strG5) = DBNull.Value
            End If
            If boolRaiseEvent Then
                OnG5Changed(Me, New EventArgs)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Derived as G1 - G5. For example, G1 = 11000 and G5 = 1000 give 10000.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <BusinessFieldDisplayInEditorAttribute(), _
    Description("G6")> _
    Public Property G6() As System.Nullable(Of Double)
        Get
            Dim _newValue As System.Object = CurrentRow(strG6)
            If Object.ReferenceEquals(_newValue, DBNull.Value) Then
                Return New Nullable(Of Double)()
            Else
                Return New Nullable(Of Double)(CType(_newValue, Double))
            End If
        End Get
        Set(ByVal Value As System.Nullable(Of Double))
            Dim boolRaiseEvent As Boolean = False
            Dim thisRow As DataRow
            thisRow = CurrentRow
            If Value.HasValue Then
                If Not thisRow(strG6).Equals(Value.Value) Then
                    boolRaiseEvent = True
                End If
            Else
                If Not thisRow(strG6).Equals(DBNull.Value) Then
                    boolRaiseEvent = True
                End If
            End If
            If Value.HasValue Then
                thisRow(strG6) = Value.Value
            Else
                thisRow(strG6) = DBNull.Value
            End If
            If boolRaiseEvent Then
                OnG6Changed(Me, New EventArgs)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Entered by the user: it is a required field, range-checked by CheckRulesForRow, and writing
    ''' a different value reruns CalculateAmounts through G7Changed. CalculateAmounts never writes
    ''' it, so the recalculation cannot trigger itself again.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <BusinessFieldDisplayInEditorAttribute(), _
    Description("G7")> _
    Public Property G7() As System.Nullable(Of Double)
        Get
            Dim _newValue As System.Object = CurrentRow(strG7)
            If Object.ReferenceEquals(_newValue, DBNull.Value) Then
                Return New Nullable(Of Double)()
            Else
                Return New Nullable(Of Double)(CType(_newValue, Double))
            End If
        End Get
        Set(ByVal Value As System.Nullable(Of Double))
            Dim boolRaiseEvent As Boolean = False
            Dim thisRow As DataRow
            thisRow = CurrentRow
            If Value.HasValue Then
                If Not thisRow(strG7).Equals(Value.Value) Then
                    boolRaiseEvent = True
                End If
            Else
                If Not thisRow(strG7).Equals(DBNull.Value) Then
                    boolRaiseEvent = True
                End If
            End If
            If Value.HasValue Then
                thisRow(strG7) = Value.Value
            Else
                thisRow(strG7) = DBNull.Value
            End If
            If boolRaiseEvent Then
                OnG7Changed(Me, New EventArgs)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Derived as G6 + G7. It stays empty while G7 is empty, even after the totals have been
    ''' loaded.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <BusinessFieldDisplayInEditorAttribute(), _
    Description("G8")> _
    Public Property G8() As System.Nullable(Of Double)
        Get
            Dim _newValue As System.Object = CurrentRow(strG8)
            If Object.ReferenceEquals(_newValue, DBNull.Value) Then
                Return New Nullable(Of Double)()
            Else
                Return New Nullable(Of Double)(CType(_newValue, Double))
            End If
        End Get
        Set(ByVal Value As System.Nullable(Of Double))
            Dim boolRaiseEvent As Boolean = False
            Dim thisRow As DataRow
            thisRow = CurrentRow
            If Value.HasValue Then
                If Not thisRow(strG8).Equals(Value.Value) Then
                    boolRaiseEvent = True
                End If
            Else
                If Not thisRow(strG8).Equals(DBNull.Value) Then
                    boolRaiseEvent = True
                End If
            End If
            If Value.HasValue Then
                thisRow(strG8) = Value.Value
            Else
                thisRow(strG8) = DBNull.Value
            End If
            If boolRaiseEvent Then
                OnG8Changed(Me, New EventArgs)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Derived as G8 divided by 11, truncated toward zero and stored as a whole number in a Double.
    ''' Compared with G20 by G9GreaterThanG20 and PaymentOrRefundAmount.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <BusinessFieldDisplayInEditorAttribute(), _
    Description("G9")> _
    Public Property G9() As System.Nullable(Of Double)
        Get
            Dim _newValue As System.Object = CurrentRow(strG9)
            If Object.ReferenceEquals(_newValue, DBNull.Value) Then
                Return New Nullable(Of Double)()
            Else
                Return New Nullable(Of Double)(CType(_newValue, Double))
            End If
        End Get
        Set(ByVal Value As System.Nullable(Of Double))
            Dim boolRaiseEvent As Boolean = False
            Dim thisRow As DataRow
            thisRow = CurrentRow
            If Value.HasValue Then
                If Not thisRow(strG9).Equals(Value.Value) Then
                    boolRaiseEvent = True
                End If
            Else
                If Not thisRow(strG9).Equals(DBNull.Value) Then
                    boolRaiseEvent = True
                End If
            End If
            If Value.HasValue Then
                thisRow(strG9) = Value.Value
            Else
                thisRow(strG9) = DBNull.Value
            End If
            If boolRaiseEvent Then
                OnG9Changed(Me, New EventArgs)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Added into G12. Like G4, its column in the totals query is a literal 0 in every branch, so a
    ''' refresh sets it to 0.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <BusinessFieldDisplayInEditorAttribute(), _
    Description("G10")> _
    Public Property G10() As System.Nullable(Of Double)
        Get
            Dim _newValue As System.Object = CurrentRow(strG10)
            If Object.ReferenceEquals(_newValue, DBNull.Value) Then
                Return New Nullable(Of Double)()
            Else
                Return New Nullable(Of Double)(CType(_newValue, Double))
            End If
        End Get
        Set(ByVal Value As System.Nullable(Of Double))
            Dim boolRaiseEvent As Boolean = False
            Dim thisRow As DataRow
            thisRow = CurrentRow
            If Value.HasValue Then
                If Not thisRow(strG10).Equals(Value.Value) Then
                    boolRaiseEvent = True
                End If
            Else
                If Not thisRow(strG10).Equals(DBNull.Value) Then
                    boolRaiseEvent = True
                End If
            End If
            If Value.HasValue Then
                thisRow(strG10) = Value.Value
            Else
                thisRow(strG10) = DBNull.Value
            End If
            If boolRaiseEvent Then
                OnG10Changed(Me, New EventArgs)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Box filled by FillGstValuesForCurrentPeriod and added into G12 = G10 + G11.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <BusinessFieldDisplayInEditorAttribute(), _
    Description("G11")> _
    Public Property G11() As System.Nullable(Of Double)
        Get
            Dim _newValue As System.Object = CurrentRow(strG11)
            If Object.ReferenceEquals(_newValue, DBNull.Value) Then
                Return New Nullable(Of Double)()
            Else
                Return New Nullable(Of Double)(CType(_newValue, Double))
            End If
        End Get
        Set(ByVal Value As System.Nullable(Of Double))
            Dim boolRaiseEvent As Boolean = False
            Dim thisRow As DataRow
            thisRow = CurrentRow
            If Value.HasValue Then
                If Not thisRow(strG11).Equals(Value.Value) Then
                    boolRaiseEvent = True
                End If
            Else
                If Not thisRow(strG11).Equals(DBNull.Value) Then
                    boolRaiseEvent = True
                End If
            End If
            If Value.HasValue Then
                thisRow(strG11) = Value.Value
            Else
                thisRow(strG11) = DBNull.Value
            End If
            If boolRaiseEvent Then
                OnG11Changed(Me, New EventArgs)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Derived as G10 + G11, then used as the starting amount of G17.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <BusinessFieldDisplayInEditorAttribute(), _
    Description("G12")> _
    Public Property G12() As System.Nullable(Of Double)
        Get
            Dim _newValue As System.Object = CurrentRow(strG12)
            If Object.ReferenceEquals(_newValue, DBNull.Value) Then
                Return New Nullable(Of Double)()
            Else
                Return New Nullable(Of Double)(CType(_newValue, Double))
            End If
        End Get
        Set(ByVal Value As System.Nullable(Of Double))
            Dim boolRaiseEvent As Boolean = False
            Dim thisRow As DataRow
            thisRow = CurrentRow
            If Value.HasValue Then
                If Not thisRow(strG12).Equals(Value.Value) Then
                    boolRaiseEvent = True
                End If
            Else
                If Not thisRow(strG12).Equals(DBNull.Value) Then
                    boolRaiseEvent = True
                End If
            End If
            If Value.HasValue Then
                thisRow(strG12) = Value.Value
            Else
                thisRow(strG12) = DBNull.Value
            End If
            If boolRaiseEvent Then
                OnG12Changed(Me, New EventArgs)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Added into G16 = G13 + G14 + G15 by CalculateAmounts, and copied from the totals instance
    ''' during a refresh.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <BusinessFieldDisplayInEditorAttribute(), _
    Description("G13")> _
    Public Property G13() As System.Nullable(Of Double)
        Get
            Dim _newValue As System.Object = CurrentRow(strG13)
            If Object.ReferenceEquals(_newValue, DBNull.Value) Then
                Return New Nullable(Of Double)()
            Else
                Return New Nullable(Of Double)(CType(_newValue, Double))
            End If
        End Get
        Set(ByVal Value As System.Nullable(Of Double))
            Dim boolRaiseEvent As Boolean = False
            Dim thisRow As DataRow
            thisRow = CurrentRow
            If Value.HasValue Then
                If Not thisRow(strG13).Equals(Value.Value) Then
                    boolRaiseEvent = True
                End If
            Else
                If Not thisRow(strG13).Equals(DBNull.Value) Then
                    boolRaiseEvent = True
                End If
            End If
            If Value.HasValue Then
                thisRow(strG13) = Value.Value
            Else
                thisRow(strG13) = DBNull.Value
            End If
            If boolRaiseEvent Then
                OnG13Changed(Me, New EventArgs)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Box filled by FillGstValuesForCurrentPeriod and added into G16.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <BusinessFieldDisplayInEditorAttribute(), _
    Description("G14")> _
    Public Property G14() As System.Nullable(Of Double)
        Get
            Dim _newValue As System.Object = CurrentRow(strG14)
            If Object.ReferenceEquals(_newValue, DBNull.Value) Then
                Return New Nullable(Of Double)()
            Else
                Return New Nullable(Of Double)(CType(_newValue, Double))
            End If
        End Get
        Set(ByVal Value As System.Nullable(Of Double))
            Dim boolRaiseEvent As Boolean = False
            Dim thisRow As DataRow
            thisRow = CurrentRow
            If Value.HasValue Then
                If Not thisRow(strG14).Equals(Value.Value) Then
                    boolRaiseEvent = True
                End If
            Else
                If Not thisRow(strG14).Equals(DBNull.Value) Then
                    boolRaiseEvent = True
                End If
            End If
            If Value.HasValue Then
                thisRow(strG14) = Value.Value
            Else
                thisRow(strG14) = DBNull.Value
            End If
            If boolRaiseEvent Then
                OnG14Changed(Me, New EventArgs)
            End If
        End Set
    End Property

    ''' <summary>
    ''' User-entered box, handled like G7: required, range-checked, and its change event reruns
    ''' CalculateAmounts. It feeds G16.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <BusinessFieldDisplayInEditorAttribute(), _
    Description("G15")> _
    Public Property G15() As System.Nullable(Of Double)
        Get
            Dim _newValue As System.Object = CurrentRow(strG15)
            If Object.ReferenceEquals(_newValue, DBNull.Value) Then
                Return New Nullable(Of Double)()
            Else
                Return New Nullable(Of Double)(CType(_newValue, Double))
            End If
        End Get
        Set(ByVal Value As System.Nullable(Of Double))
            Dim boolRaiseEvent As Boolean = False
            Dim thisRow As DataRow
            thisRow = CurrentRow
            If Value.HasValue Then
                If Not thisRow(strG15).Equals(Value.Value) Then
                    boolRaiseEvent = True
                End If
            Else
                If Not thisRow(strG15).Equals(DBNull.Value) Then
                    boolRaiseEvent = True
                End If
            End If
            If Value.HasValue Then
                thisRow(strG15) = Value.Value
            Else
                thisRow(strG15) = DBNull.Value
            End If
            If boolRaiseEvent Then
                OnG15Changed(Me, New EventArgs)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Derived as G13 + G14 + G15; it is empty whenever G15 is empty.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <BusinessFieldDisplayInEditorAttribute(), _
    Description("G16")> _
    Public Property G16() As System.Nullable(Of Double)
        Get
            Dim _newValue As System.Object = CurrentRow(strG16)
            If Object.ReferenceEquals(_newValue, DBNull.Value) Then
                Return New Nullable(Of Double)()
            Else
                Return New Nullable(Of Double)(CType(_newValue, Double))
            End If
        End Get
        Set(ByVal Value As System.Nullable(Of Double))
            Dim boolRaiseEvent As Boolean = False
            Dim thisRow As DataRow
            thisRow = CurrentRow
            If Value.HasValue Then
                If Not thisRow(strG16).Equals(Value.Value) Then
                    boolRaiseEvent = True
                End If
            Else
                If Not thisRow(strG16).Equals(DBNull.Value) Then
                    boolRaiseEvent = True
                End If
            End If
            If Value.HasValue Then
                thisRow(strG16) = Value.Value
            Else
                thisRow(strG16) = DBNull.Value
            End If
            If boolRaiseEvent Then
                OnG16Changed(Me, New EventArgs)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Derived as G12 - G16. For example, G12 = 2200 and G16 = 0 give 2200.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <BusinessFieldDisplayInEditorAttribute(), _
    Description("G17")> _
    Public Property G17() As System.Nullable(Of Double)
        Get
            Dim _newValue As System.Object = CurrentRow(strG17)
            If Object.ReferenceEquals(_newValue, DBNull.Value) Then
                Return New Nullable(Of Double)()
            Else
                Return New Nullable(Of Double)(CType(_newValue, Double))
            End If
        End Get
        Set(ByVal Value As System.Nullable(Of Double))
            Dim boolRaiseEvent As Boolean = False
            Dim thisRow As DataRow
            thisRow = CurrentRow
            If Value.HasValue Then
                If Not thisRow(strG17).Equals(Value.Value) Then
                    boolRaiseEvent = True
                End If
            Else
                If Not thisRow(strG17).Equals(DBNull.Value) Then
                    boolRaiseEvent = True
                End If
            End If
            If Value.HasValue Then
                thisRow(strG17) = Value.Value
            Else
                thisRow(strG17) = DBNull.Value
            End If
            If boolRaiseEvent Then
                OnG17Changed(Me, New EventArgs)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The third user-entered box: required, range-checked and wired to CalculateAmounts through
    ''' G18Changed. It feeds G19 = G17 + G18.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <BusinessFieldDisplayInEditorAttribute(), _
    Description("G18")> _
    Public Property G18() As System.Nullable(Of Double)
        Get
            Dim _newValue As System.Object = CurrentRow(strG18)
            If Object.ReferenceEquals(_newValue, DBNull.Value) Then
                Return New Nullable(Of Double)()
            Else
                Return New Nullable(Of Double)(CType(_newValue, Double))
            End If
        End Get
        Set(ByVal Value As System.Nullable(Of Double))
            Dim boolRaiseEvent As Boolean = False
            Dim thisRow As DataRow
            thisRow = CurrentRow
            If Value.HasValue Then
                If Not thisRow(strG18).Equals(Value.Value) Then
                    boolRaiseEvent = True
                End If
            Else
                If Not thisRow(strG18).Equals(DBNull.Value) Then
                    boolRaiseEvent = True
                End If
            End If
            If Value.HasValue Then
                thisRow(strG18) = Value.Value
            Else
                thisRow(strG18) = DBNull.Value
            End If
            If boolRaiseEvent Then
                OnG18Changed(Me, New EventArgs)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Derived as G17 + G18, and the basis for G20.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <BusinessFieldDisplayInEditorAttribute(), _
    Description("G19")> _
    Public Property G19() As System.Nullable(Of Double)
        Get
            Dim _newValue As System.Object = CurrentRow(strG19)
            If Object.ReferenceEquals(_newValue, DBNull.Value) Then
                Return New Nullable(Of Double)()
            Else
                Return New Nullable(Of Double)(CType(_newValue, Double))
            End If
        End Get
        Set(ByVal Value As System.Nullable(Of Double))
            Dim boolRaiseEvent As Boolean = False
            Dim thisRow As DataRow
            thisRow = CurrentRow
            If Value.HasValue Then
                If Not thisRow(strG19).Equals(Value.Value) Then
                    boolRaiseEvent = True
                End If
            Else
                If Not thisRow(strG19).Equals(DBNull.Value) Then
                    boolRaiseEvent = True
                End If
            End If
            If Value.HasValue Then
                thisRow(strG19) = Value.Value
            Else
                thisRow(strG19) = DBNull.Value
            End If
            If boolRaiseEvent Then
                OnG19Changed(Me, New EventArgs)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Derived as G19 divided by 11, truncated toward zero. For example, G19 = 2200 gives 200.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <BusinessFieldDisplayInEditorAttribute(), _
    Description("G20")> _
    Public Property G20() As System.Nullable(Of Double)
        Get
            Dim _newValue As System.Object = CurrentRow(strG20)
            If Object.ReferenceEquals(_newValue, DBNull.Value) Then
                Return New Nullable(Of Double)()
            Else
                Return New Nullable(Of Double)(CType(_newValue, Double))
            End If
        End Get
        Set(ByVal Value As System.Nullable(Of Double))
            Dim boolRaiseEvent As Boolean = False
            Dim thisRow As DataRow
            thisRow = CurrentRow
            If Value.HasValue Then
                If Not thisRow(strG20).Equals(Value.Value) Then
                    boolRaiseEvent = True
                End If
            Else
                If Not thisRow(strG20).Equals(DBNull.Value) Then
                    boolRaiseEvent = True
                End If
            End If
            If Value.HasValue Then
                thisRow(strG20) = Value.Value
            Else
                thisRow(strG20) = DBNull.Value
            End If
            If boolRaiseEvent Then
                OnG20Changed(Me, New EventArgs)
            End If
        End Set
    End Property

#End Region

#Region " Field Changed Events "

    ''' <summary>
    ''' Custom event whose handlers are kept by the base class under the key PeriodOptionChanged
    ''' instead of in a field of this class. The same string must appear in AddHandler,
    ''' RemoveHandler and RaiseEvent: a mismatch does not fail, it just leaves handlers never called
    ''' or never removed.
    ''' </summary>
    Public Custom Event PeriodOptionChanged As EventHandler
        AddHandler(ByVal value As EventHandler)
            ' Stores the handler under the event's string key in the base class.
            MyBase.AddEventHandler("PeriodOptionChanged", value)
        End AddHandler
        RemoveHandler(ByVal value As EventHandler)
            MyBase.RemoveEventHandler("PeriodOptionChanged", value)
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
            ' Looks up the stored handler by key and invokes it only when one exists, so raising
            ' the event with no subscribers does nothing.
            Dim handler As EventHandler = CType(MyBase.GetEventHandler("PeriodOptionChanged"), EventHandler)
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Only the PeriodOption setter calls this, and only after the row has been written with a
    ''' different value.
    ''' </summary>
    Private Sub OnPeriodOptionChanged(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent PeriodOptionChanged(sender, e)
    End Sub

    Public Custom Event PeriodStartChanged As EventHandler
        AddHandler(ByVal value As EventHandler)
            MyBase.AddEventHandler("PeriodStartChanged", value)
        End AddHandler
        RemoveHandler(ByVal value As EventHandler)
            MyBase.RemoveEventHandler("PeriodStartChanged", value)
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
            Dim handler As EventHandler = CType(MyBase.GetEventHandler("PeriodStartChanged"), EventHandler)
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    Private Sub OnPeriodStartChanged(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent PeriodStartChanged(sender, e)
    End Sub

    Public Custom Event PeriodEndChanged As EventHandler
        AddHandler(ByVal value As EventHandler)
            MyBase.AddEventHandler("PeriodEndChanged", value)
        End AddHandler
        RemoveHandler(ByVal value As EventHandler)
            MyBase.RemoveEventHandler("PeriodEndChanged", value)
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
            Dim handler As EventHandler = CType(MyBase.GetEventHandler("PeriodEndChanged"), EventHandler)
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    Private Sub OnPeriodEndChanged(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent PeriodEndChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Raised by the Lodged setter when the flag changes between True, False and empty. No handler
    ''' in this class listens to it.
    ''' </summary>
    Public Custom Event LodgedChanged As EventHandler
        AddHandler(ByVal value As EventHandler)
            MyBase.AddEventHandler("LodgedChanged", value)
        End AddHandler
        RemoveHandler(ByVal value As EventHandler)
            MyBase.RemoveEventHandler("LodgedChanged", value)
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
            Dim handler As EventHandler = CType(MyBase.GetEventHandler("LodgedChanged"), EventHandler)
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    Private Sub OnLodgedChanged(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent LodgedChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Raised when G1 changes, including when FillGstValuesForCurrentPeriod copies in a new total.
    ''' Nothing here recalculates on it; that method calls CalculateAmounts itself.
    ''' </summary>
    Public Custom Event G1Changed As EventHandler
        AddHandler(ByVal value As EventHandler)
            MyBase.AddEventHandler("G1Changed", value)
        End AddHandler
        RemoveHandler(ByVal value As EventHandler)
            MyBase.RemoveEventHandler("G1Changed", value)
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
            Dim handler As EventHandler = CType(MyBase.GetEventHandler("G1Changed"), EventHandler)
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    Private Sub OnG1Changed(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent G1Changed(sender, e)
    End Sub

    Public Custom Event G2Changed As EventHandler
        AddHandler(ByVal value As EventHandler)
            MyBase.AddEventHandler("G2Changed", value)
        End AddHandler
        RemoveHandler(ByVal value As EventHandler)
            MyBase.RemoveEventHandler("G2Changed", value)
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
            Dim handler As EventHandler = CType(MyBase.GetEventHandler("G2Changed"), EventHandler)
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    Private Sub OnG2Changed(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent G2Changed(sender, e)
    End Sub

    Public Custom Event G3Changed As EventHandler
        AddHandler(ByVal value As EventHandler)
            MyBase.AddEventHandler("G3Changed", value)
        End AddHandler
        RemoveHandler(ByVal value As EventHandler)
            MyBase.RemoveEventHandler("G3Changed", value)
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
            Dim handler As EventHandler = CType(MyBase.GetEventHandler("G3Changed"), EventHandler)
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    Private Sub OnG3Changed(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent G3Changed(sender, e)
    End Sub

    Public Custom Event G4Changed As EventHandler
        AddHandler(ByVal value As EventHandler)
            MyBase.AddEventHandler("G4Changed", value)
        End AddHandler
        RemoveHandler(ByVal value As EventHandler)
            MyBase.RemoveEventHandler("G4Changed", value)
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
            Dim handler As EventHandler = CType(MyBase.GetEventHandler("G4Changed"), EventHandler)
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    Private Sub OnG4Changed(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent G4Changed(sender, e)
    End Sub

    Public Custom Event G5Changed As EventHandler
        AddHandler(ByVal value As EventHandler)
            MyBase.AddEventHandler("G5Changed", value)
        End AddHandler
        RemoveHandler(ByVal value As EventHandler)
            MyBase.RemoveEventHandler("G5Changed", value)
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
            Dim handler As EventHandler = CType(MyBase.GetEventHandler("G5Changed"), EventHandler)
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    Private Sub OnG5Changed(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent G5Changed(sender, e)
    End Sub

    Public Custom Event G6Changed As EventHandler
        AddHandler(ByVal value As EventHandler)
            MyBase.AddEventHandler("G6Changed", value)
        End AddHandler
        RemoveHandler(ByVal value As EventHandler)
            MyBase.RemoveEventHandler("G6Changed", value)
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
            Dim handler As EventHandler = CType(MyBase.GetEventHandler("G6Changed"), EventHandler)
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    Private Sub OnG6Changed(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent G6Changed(sender, e)
    End Sub

    ''' <summary>
    ''' The CalculateAmounts(sender, e) overload subscribes to this event through Handles. Any
    ''' different value written to G7, whether from code, binding or FieldDescriptor.SetValue,
    ''' therefore recomputes every derived box.
    ''' </summary>
    Public Custom Event G7Changed As EventHandler
        AddHandler(ByVal value As EventHandler)
            MyBase.AddEventHandler("G7Changed", value)
        End AddHandler
        RemoveHandler(ByVal value As EventHandler)
            MyBase.RemoveEventHandler("G7Changed", value)
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
            Dim handler As EventHandler = CType(MyBase.GetEventHandler("G7Changed"), EventHandler)
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    Private Sub OnG7Changed(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent G7Changed(sender, e)
    End Sub

    ''' <summary>
    ''' Raised when CalculateAmounts writes a new G8, which gives bound views a way to refresh. No
    ''' handler in this class reacts to it, so there is no loop.
    ''' </summary>
    Public Custom Event G8Changed As EventHandler
        AddHandler(ByVal value As EventHandler)
            MyBase.AddEventHandler("G8Changed", value)
        End AddHandler
        RemoveHandler(ByVal value As EventHandler)
            MyBase.RemoveEventHandler("G8Changed", value)
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
            Dim handler As EventHandler = CType(MyBase.GetEventHandler("G8Changed"), EventHandler)
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    Private Sub OnG8Changed(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent G8Changed(sender, e)
    End Sub

    Public Custom Event G9Changed As EventHandler
        AddHandler(ByVal value As EventHandler)
            MyBase.AddEventHandler("G9Changed", value)
        End AddHandler
        RemoveHandler(ByVal value As EventHandler)
            MyBase.RemoveEventHandler("G9Changed", value)
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
            Dim handler As EventHandler = CType(MyBase.GetEventHandler("G9Changed"), EventHandler)
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    Private Sub OnG9Changed(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent G9Changed(sender, e)
    End Sub

    Public Custom Event G10Changed As EventHandler
        AddHandler(ByVal value As EventHandler)
            MyBase.AddEventHandler("G10Changed", value)
        End AddHandler
        RemoveHandler(ByVal value As EventHandler)
            MyBase.RemoveEventHandler("G10Changed", value)
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
            Dim handler As EventHandler = CType(MyBase.GetEventHandler("G10Changed"), EventHandler)
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    Private Sub OnG10Changed(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent G10Changed(sender, e)
    End Sub

    Public Custom Event G11Changed As EventHandler
        AddHandler(ByVal value As EventHandler)
            MyBase.AddEventHandler("G11Changed", value)
        End AddHandler
        RemoveHandler(ByVal value As EventHandler)
            MyBase.RemoveEventHandler("G11Changed", value)
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
            Dim handler As EventHandler = CType(MyBase.GetEventHandler("G11Changed"), EventHandler)
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    Private Sub OnG11Changed(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent G11Changed(sender, e)
    End Sub

    Public Custom Event G12Changed As EventHandler
        AddHandler(ByVal value As EventHandler)
            MyBase.AddEventHandler("G12Changed", value)
        End AddHandler
        RemoveHandler(ByVal value As EventHandler)
            MyBase.RemoveEventHandler("G12Changed", value)
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
            Dim handler As EventHandler = CType(MyBase.GetEventHandler("G12Changed"), EventHandler)
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    Private Sub OnG12Changed(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent G12Changed(sender, e)
    End Sub

    Public Custom Event G13Changed As EventHandler
        AddHandler(ByVal value As EventHandler)
            MyBase.AddEventHandler("G13Changed", value)
        End AddHandler
        RemoveHandler(ByVal value As EventHandler)
            MyBase.RemoveEventHandler("G13Changed", value)
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
            Dim handler As EventHandler = CType(MyBase.GetEventHandler("G13Changed"), EventHandler)
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    Private Sub OnG13Changed(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent G13Changed(sender, e)
    End Sub

    Public Custom Event G14Changed As EventHandler
        AddHandler(ByVal value As EventHandler)
            MyBase.AddEventHandler("G14Changed", value)
        End AddHandler
        RemoveHandler(ByVal value As EventHandler)
            MyBase.RemoveEventHandler("G14Changed", value)
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
            Dim handler As EventHandler = CType(MyBase.GetEventHandler("G14Changed"), EventHandler)
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    Private Sub OnG14Changed(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent G14Changed(sender, e)
    End Sub

    ''' <summary>
    ''' Second of the three events wired to CalculateAmounts. G15 feeds G16 and from there G17, G19
    ''' and G20.
    ''' </summary>
    Public Custom Event G15Changed As EventHandler
        AddHandler(ByVal value As EventHandler)
            MyBase.AddEventHandler("G15Changed", value)
        End AddHandler
        RemoveHandler(ByVal value As EventHandler)
            MyBase.RemoveEventHandler("G15Changed", value)
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
            Dim handler As EventHandler = CType(MyBase.GetEventHandler("G15Changed"), EventHandler)
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    Private Sub OnG15Changed(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent G15Changed(sender, e)
    End Sub

    Public Custom Event G16Changed As EventHandler
        AddHandler(ByVal value As EventHandler)
            MyBase.AddEventHandler("G16Changed", value)
        End AddHandler
        RemoveHandler(ByVal value As EventHandler)
            MyBase.RemoveEventHandler("G16Changed", value)
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
            Dim handler As EventHandler = CType(MyBase.GetEventHandler("G16Changed"), EventHandler)
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    Private Sub OnG16Changed(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent G16Changed(sender, e)
    End Sub

    Public Custom Event G17Changed As EventHandler
        AddHandler(ByVal value As EventHandler)
            MyBase.AddEventHandler("G17Changed", value)
        End AddHandler
        RemoveHandler(ByVal value As EventHandler)
            MyBase.RemoveEventHandler("G17Changed", value)
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
            Dim handler As EventHandler = CType(MyBase.GetEventHandler("G17Changed"), EventHandler)
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    Private Sub OnG17Changed(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent G17Changed(sender, e)
    End Sub

    ''' <summary>
    ''' Third event wired to CalculateAmounts. G18 feeds only G19 and G20.
    ''' </summary>
    Public Custom Event G18Changed As EventHandler
        AddHandler(ByVal value As EventHandler)
            MyBase.AddEventHandler("G18Changed", value)
        End AddHandler
        RemoveHandler(ByVal value As EventHandler)
            MyBase.RemoveEventHandler("G18Changed", value)
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
            Dim handler As EventHandler = CType(MyBase.GetEventHandler("G18Changed"), EventHandler)
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    Private Sub OnG18Changed(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent G18Changed(sender, e)
    End Sub

    Public Custom Event G19Changed As EventHandler
        AddHandler(ByVal value As EventHandler)
            MyBase.AddEventHandler("G19Changed", value)
        End AddHandler
        RemoveHandler(ByVal value As EventHandler)
            MyBase.RemoveEventHandler("G19Changed", value)
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
            Dim handler As EventHandler = CType(MyBase.GetEventHandler("G19Changed"), EventHandler)
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    Private Sub OnG19Changed(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent G19Changed(sender, e)
    End Sub

    Public Custom Event G20Changed As EventHandler
        AddHandler(ByVal value As EventHandler)
            MyBase.AddEventHandler("G20Changed", value)
        End AddHandler
        RemoveHandler(ByVal value As EventHandler)
            MyBase.RemoveEventHandler("G20Changed", value)
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
            Dim handler As EventHandler = CType(MyBase.GetEventHandler("G20Changed"), EventHandler)
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    Private Sub OnG20Changed(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent G20Changed(sender, e)
    End Sub

#End Region

#Region "Database Interaction"

#Region "Public Methods"

    ''' <summary>
    ''' Loads every statement, sorted by the three key columns in primary key order.
    ''' </summary>
    Public Sub FillAll()
        FillDataTable("SELECT * FROM [ActivityStatement] ORDER BY PeriodOption, PeriodStart, PeriodEnd")
    End Sub

    ''' <summary>
    ''' Loads the statement with exactly this option, start and end. All three primary key columns
    ''' are in the filter, so the result has zero or one row.
    ''' </summary>
    Public Sub FillByPeriod(ByVal periodOption As PeriodBO.FenlaBexPeriodTypes, ByVal PeriodStart As Date, ByVal Periodend As Date)
        Dim DatabaseType As DatabaseTypes = BusinessSettings.DatabaseType
        ' CStr turns the enum into its numeric value, not its name; a member whose value is 2
        ' becomes the text 2 in the WHERE clause. The dates are formatted for the configured
        ' database type by SqlDateString.
        Dim strSQL As String = "SELECT * FROM [ActivityStatement] WHERE PeriodOption = " & CStr(periodOption) & " AND PeriodStart = " & GTS.Library.Common.SqlDateString(PeriodStart, DatabaseType) & " AND Periodend = " & SqlDateString(Periodend, DatabaseType)
        FillDataTable(strSQL)
    End Sub

    ''' <summary>
    ''' Loads statements whose Lodged column is NULL and whose period includes transactionDate, with
    ''' both ends inclusive: a date equal to PeriodStart or PeriodEnd qualifies.
    ''' </summary>
    Public Sub FillLodgedByDate(ByVal transactionDate As Date)
        Dim databaseType As DatabaseTypes = BusinessSettings.DatabaseType
        Dim strSQL As String = ""
        ' The filtered query is built only for the MicrofourStrataframe database type.
        If databaseType = DatabaseTypes.MicrofourStrataframe Then
            strSQL = "SELECT * FROM [ActivityStatement] WHERE Lodged IS NULL AND PeriodEnd >= " & SqlDateString(transactionDate, databaseType) _
                & " AND PeriodStart <= " & SqlDateString(transactionDate, databaseType)
        End If
        FillDataTable(strSQL)
    End Sub

    ''' <summary>
    ''' Uses the database server's clock, not the client's. BETWEEN includes both ends, so a row
    ''' whose PeriodStart or PeriodEnd equals the current timestamp is included.
    ''' </summary>
    Public Sub FillForCurrentPeriod()
        Dim strSQL As String = "SELECT * FROM [ActivityStatement] WHERE CURRENT_TIMESTAMP BETWEEN PeriodStart AND PeriodEnd"
        FillDataTable(strSQL)
    End Sub

    ''' <summary>
    ''' Recomputes the GST boxes for the current payment window into this object's current row. The
    ''' outer SELECT sums eight columns from a UNION of per-box branches, the totals are copied from
    ''' a second instance, and CalculateAmounts then derives the rest. The assignments go through
    ''' CurrentRow, so this object needs a current row before the call.
    ''' </summary>
    Public Sub FillGstValuesForCurrentPeriod()
        Dim databaseType As DatabaseTypes = BusinessSettings.DatabaseType
        ' Needed by Quotes, which formats each configured tax or record code for that database
        ' type.
        Dim strSQL As String
        ' The outer SELECT adds up A's columns by name, so each box is the total of the branch rows
        ' left in A: the repeated G3 and G14 branches count once, and the tax-free G11 branch,
        ' joined with UNION ALL, is added even when it equals the input-taxed one.
        ' UNION matches columns by position and takes their names from the first branch, so every
        ' branch must keep the same eight columns in the same order: G1, G2, G3, G4, G10, G11, G13,
        ' G14. Aliases written in later branches do not rename anything.
        strSQL = "SELECT Sum(A.G1) AS G1, Sum(A.G2) AS G2, Sum(A.G3) AS G3, Sum(A.G4) AS G4, Sum(A.G10) AS G10, Sum(A.G11) AS G11, Sum(A.G13) AS G13, Sum(A.G14) AS G14 FROM ("
        ' Income branch for G1. Each branch joins a transaction to its tax code and record code,
        ' dropping codes marked Deleted, and to every Periods row whose PeriodKey equals its date,
        ' then keeps periods whose payment window holds the current time. This branch also
        ' excludes the exclusion tax code, requires the transaction date to be no later than the
        ' period end, and drops codes whose TaxFree is NULL as well as 1, because comparing NULL
        ' with <> is never true.
        strSQL = strSQL & "SELECT Sum(Transactions.Amount) as G1, 0 as G2, 0 as G3, 0 as G4, 0 As G10, 0 as G11, 0 as G13, 0 as G14 " & _
               "FROM ((Transactions INNER JOIN TaxCodes x ON Transactions.TaxCode = x.Code AND x.Deleted IS NULL) " & _
               "INNER JOIN RecordCodes y ON Transactions.RecordCode = y.Code AND y.Deleted IS NULL) INNER JOIN Periods z ON z.PeriodKey = Transactions.TransactionDate " & _
               "WHERE CURRENT_TIMESTAMP BETWEEN z.PaymentFrom AND z.PaymentTo AND TransactionDate <= z.PeriodEnd AND " & _
               "x.TaxFree <> 1 AND TaxCode <> " & Quotes(BusinessSettings.ExclusionTaxCode, databaseType) & " AND y.RecordType = " & Quotes(BusinessSettings.RecordCodeIncome, databaseType) & " "
        ' Plain UNION drops duplicate rows before the outer sums run.
        strSQL &= "UNION "
        ' Income branch for G2. It has the same filters as the G1 branch except the
        ' TransactionDate <= PeriodEnd test, so it can count transactions dated after the period
        ' end.
        strSQL = strSQL & "SELECT " & _
               "0 as G1, Sum(Transactions.Amount) as G2, 0 as G3, 0 as G4, 0 as G10, 0 as G11, 0 as G13, 0 as G14 " & _
               "FROM ((Transactions INNER JOIN TaxCodes x ON Transactions.TaxCode = x.Code AND x.Deleted IS NULL) INNER JOIN RecordCodes y " & _
               "ON Transactions.RecordCode = y.Code AND y.Deleted IS NULL) INNER JOIN Periods z ON z.PeriodKey = Transactions.TransactionDate " & _
               "WHERE (CURRENT_TIMESTAMP BETWEEN z.PaymentFrom AND z.PaymentTo) AND " & _
               "x.TaxFree <> 1 AND TaxCode <> " & Quotes(BusinessSettings.ExclusionTaxCode, databaseType) & " AND y.RecordType = " & Quotes(BusinessSettings.RecordCodeIncome, databaseType) & " "
        strSQL &= "UNION "
        ' Income branch for G3, taking transactions that carry the exclusion tax code. The extra
        ' test against the tax-free code only removes rows when the configured tax-free code
        ' equals the exclusion code.
        strSQL = strSQL & "SELECT " & _
                "0 as G1, 0 as G2, Sum(Transactions.Amount) as G3, 0 as G4, 0 as G10, 0 as G11, 0 as G13, 0 as G14 " & _
                "FROM ((Transactions INNER JOIN TaxCodes x ON Transactions.TaxCode = x.Code AND x.Deleted IS NULL) INNER JOIN RecordCodes y " & _
                "ON Transactions.RecordCode = y.Code AND y.Deleted IS NULL) INNER JOIN Periods z ON z.PeriodKey = Transactions.TransactionDate " & _
                "WHERE TaxCode = " & Quotes(BusinessSettings.ExclusionTaxCode, databaseType) & " AND (CURRENT_TIMESTAMP BETWEEN z.PaymentFrom AND z.PaymentTo) AND " & _
                "TaxCode <> " & Quotes(BusinessSettings.TaxFreeTaxCode, databaseType) & " AND y.RecordType = " & Quotes(BusinessSettings.RecordCodeIncome, databaseType) & " "
        strSQL &= "UNION "
        ' Another G3 income branch with the same exclusion-code filter. Its inequality test is
        ' against the input-taxed code instead of the tax-free code.
        strSQL = strSQL & "SELECT " & _
               "0 as G1, 0 as G2, Sum(Transactions.Amount) as G3, 0 as G4, 0 as G10, 0 as G11, 0 as G13, 0 as G14 " & _
               "FROM ((Transactions INNER JOIN TaxCodes x ON Transactions.TaxCode = x.Code AND x.Deleted IS NULL) INNER JOIN RecordCodes y " & _
               "ON Transactions.RecordCode = y.Code AND y.Deleted IS NULL) INNER JOIN Periods z ON z.PeriodKey = Transactions.TransactionDate " & _
               "WHERE TaxCode = " & Quotes(BusinessSettings.ExclusionTaxCode, databaseType) & " AND (CURRENT_TIMESTAMP BETWEEN z.PaymentFrom AND z.PaymentTo) AND " & _
               "TaxCode <> " & Quotes(BusinessSettings.InputTaxCode, databaseType) & " AND y.RecordType = " & Quotes(BusinessSettings.RecordCodeIncome, databaseType) & " "
        strSQL &= "UNION "
        ' Expense branch for G14: expense records carrying the exclusion tax code, summed in the
        ' eighth column.
        strSQL = strSQL & "SELECT " & _
               "0 as G1, 0 as G2, 0 as G3, 0 as G4, 0 as G10, 0 as G11, 0 as G13, Sum(Transactions.Amount) as G14 " & _
               "FROM ((Transactions INNER JOIN TaxCodes x ON Transactions.TaxCode = x.Code AND x.Deleted IS NULL) INNER JOIN RecordCodes y " & _
               "ON Transactions.RecordCode = y.Code AND y.Deleted IS NULL) INNER JOIN Periods z ON z.PeriodKey = Transactions.TransactionDate " & _
               "WHERE (CURRENT_TIMESTAMP BETWEEN z.PaymentFrom AND z.PaymentTo) AND " & _
               "TaxCode = " & Quotes(BusinessSettings.ExclusionTaxCode, databaseType) & " AND y.RecordType = " & Quotes(BusinessSettings.RecordCodeExpense, databaseType) & " "
        strSQL &= "UNION "
        ' This branch's sum also lands in the eighth column, and its filter matches the branch
        ' above.
        strSQL = strSQL & "SELECT " & _
              "0 as G1, 0 as G2, 0 as G3, 0 as G4, 0 as G10, 0 as G11, 0 as G13, Sum(Transactions.Amount) as G13 " & _
              "FROM ((Transactions INNER JOIN TaxCodes x ON Transactions.TaxCode = x.Code AND x.Deleted IS NULL) INNER JOIN RecordCodes y " & _
              "ON Transactions.RecordCode = y.Code AND y.Deleted IS NULL) INNER JOIN Periods z ON z.PeriodKey = Transactions.TransactionDate " & _
              "WHERE (CURRENT_TIMESTAMP BETWEEN z.PaymentFrom AND z.PaymentTo) AND " & _
              "TaxCode = " & Quotes(BusinessSettings.ExclusionTaxCode, databaseType) & " AND y.RecordType = " & Quotes(BusinessSettings.RecordCodeExpense, databaseType) & " "
        strSQL &= "UNION "
        ' Expense branch for G11: expense records with the input-taxed tax code. Its test against
        ' the exclusion code only removes rows when the two configured codes are equal.
        strSQL = strSQL & "SELECT " & _
              "0 as G1, 0 as G2, 0 as G3, 0 as G4, 0 as G10, Sum(Transactions.Amount) as G11, 0 as G13, 0 as G14 " & _
              "FROM ((Transactions INNER JOIN TaxCodes x ON Transactions.TaxCode = x.Code AND x.Deleted IS NULL) INNER JOIN RecordCodes y " & _
              "ON Transactions.RecordCode = y.Code AND y.Deleted IS NULL) INNER JOIN Periods z ON z.PeriodKey = Transactions.TransactionDate " & _
              "WHERE TaxCode = " & Quotes(BusinessSettings.InputTaxCode, databaseType) & " AND " & _
              "(CURRENT_TIMESTAMP BETWEEN z.PaymentFrom AND z.PaymentTo) AND " & _
              "TaxCode <> " & Quotes(BusinessSettings.ExclusionTaxCode, databaseType) & " AND y.RecordType = " & Quotes(BusinessSettings.RecordCodeExpense, databaseType) & " "
        strSQL &= "UNION ALL "
        ' This is a second G11 branch. It sums expense records that carry the tax-free tax code,
        ' in a row of its own that UNION ALL keeps even when it matches the first G11 row.
        strSQL = strSQL & "SELECT " & _
              "0 as G1, 0 as G2, 0 as G3, 0 as G4, 0 as G10, Sum(Transactions.Amount) as G11, 0 as G13, 0 as G14 " & _
              "FROM ((Transactions INNER JOIN TaxCodes x ON Transactions.TaxCode = x.Code AND x.Deleted IS NULL) INNER JOIN RecordCodes y " & _
              "ON Transactions.RecordCode = y.Code AND y.Deleted IS NULL) INNER JOIN Periods z ON z.PeriodKey = Transactions.TransactionDate " & _
              "WHERE TaxCode = " & Quotes(BusinessSettings.TaxFreeTaxCode, databaseType) & _
              " AND (CURRENT_TIMESTAMP BETWEEN z.PaymentFrom AND z.PaymentTo) AND " & _
              "TaxCode <> " & Quotes(BusinessSettings.ExclusionTaxCode, databaseType) & " AND y.RecordType = " & Quotes(BusinessSettings.RecordCodeExpense, databaseType) & " "
        ' Closes the derived table. The outer SELECT refers to it as A.
        strSQL &= ") A"
        ' A separate instance runs the aggregate query, so this object's own rows and current
        ' position are not replaced. Only the values are copied across afterwards, and they are
        ' read from its current row.
        Dim totals As New ActivityStatementBO
        ' The outer aliases G1 to G14 must match the column constants, because the totals object's
        ' properties read the result row by those names.
        totals.FillDataTable(strSQL)
        ' A branch's Sum over no matching transactions yields NULL, but the outer Sum skips it and
        ' the other branches give that box a literal 0, so every box copied here holds a number.
        ' G11 holds the input-taxed and the tax-free purchases together.
        If totals.Count > 0 Then
            ' Each copy goes through the setter, so any box whose value differs raises its own
            ' change event. None of these eight events is handled here, which is why
            ' CalculateAmounts is called explicitly after the copy.
            Me.G1 = totals.G1
            Me.G2 = totals.G2
            Me.G3 = totals.G3
            Me.G4 = totals.G4
            Me.G10 = totals.G10
            Me.G11 = totals.G11
            Me.G13 = totals.G13
            Me.G14 = totals.G14
        Else
            ' With no totals row, all eight boxes are set to 0 instead of left empty, so
            ' CalculateAmounts still produces numbers as long as G7, G15 and G18 hold values.
            Me.G1 = 0
            Me.G2 = 0
            Me.G3 = 0
            Me.G4 = 0
            Me.G10 = 0
            Me.G11 = 0
            Me.G13 = 0
            Me.G14 = 0
        End If
        ' The totals instance is released only after its values have been copied into this
        ' object's row.
        totals.Dispose()
        ' Runs once after all eight boxes are in place. Recalculating after each assignment would
        ' repeat the work and pass through inconsistent intermediate totals.
        CalculateAmounts()
    End Sub

#End Region

#End Region


    ''' <summary>
    ''' Recomputes every derived box from the current row, in dependency order: each line reads
    ''' boxes written by earlier lines, so G5 must precede G6, G8 must precede G9, and so on.
    ''' Nullable arithmetic makes any sum with an empty operand empty. Worked example: G1 = 11000,
    ''' G2 = 1000, G3 = G4 = 0 and G7 = 0 give G5 = 1000, G6 = 10000, G8 = 10000 and G9 = 909.
    ''' </summary>
    Private Sub CalculateAmounts()
        ' Each assignment uses the property setter, so a changed box raises its own event. None of
        ' the boxes written here is G7, G15 or G18, which keeps the handler below from calling
        ' this method again.
        Me.G5 = Me.G2 + Me.G3 + Me.G4
        Me.G6 = Me.G1 - Me.G5
        ' If G7 is empty, G8 becomes empty, and the If on the next line then leaves G9 empty too.
        Me.G8 = Me.G6 + Me.G7
        ' Fix truncates toward zero before CInt converts: 10000 / 11 = 909.09 gives 909, and -100
        ' / 11 = -9.09 gives -9, not -10. CInt throws an overflow when G8 reaches about 23.6
        ' billion in size, because the quotient then exceeds the Integer range.
        Me.G9 = If(Me.G8.HasValue, CInt(Fix(Me.G8.Value / 11)), New Double?)
        ' Example continued: G10 = 0 and G11 = 2200 give G12 = 2200.
        Me.G12 = Me.G10 + Me.G11
        ' Example continued: G13 = G14 = G15 = 0 give G16 = 0, but an empty G15 would make G16,
        ' G17, G19 and G20 empty.
        Me.G16 = Me.G13 + Me.G14 + Me.G15
        ' Example continued: 2200 - 0 gives G17 = 2200.
        Me.G17 = Me.G12 - Me.G16
        Me.G19 = Me.G17 + Me.G18
        ' Example continued: G18 = 0 gives G19 = 2200, and 2200 / 11 gives G20 = 200.
        Me.G20 = If(Me.G19.HasValue, CInt(Fix(Me.G19.Value / 11)), New Double?)
    End Sub

#Region "Business Logic"
    ''' <summary>
    ''' Runs through the framework's current-row check and range-tests the three user-entered boxes
    ''' against the configured minimum and maximum. Each failure is recorded against its own field
    ''' by message key, so several boxes can fail in one pass.
    ''' </summary>
    Private Sub CheckRulesForRow(ByVal e As MicroFour.StrataFrame.Business.CheckRulesEventArgs) Handles MyBase.CheckRulesOnCurrentRow

        ' Or evaluates both comparisons every time. Both tests are strict, so a value exactly
        ' equal to MinimumAmount or MaximumAmount passes.
        If Me.G7 > BusinessSettings.MaximumAmount Or Me.G7 < BusinessSettings.MinimumAmount Then
            AddBrokenRuleByKey(ActivityStatementBOFieldNames.G7, "ERROR_AMOUNT_OUT_OF_RANGE")
        End If
        If Me.G15 > BusinessSettings.MaximumAmount Or Me.G15 < BusinessSettings.MinimumAmount Then
            AddBrokenRuleByKey(ActivityStatementBOFieldNames.G15, "ERROR_AMOUNT_OUT_OF_RANGE")
        End If
        If Me.G18 > BusinessSettings.MaximumAmount Or Me.G18 < BusinessSettings.MinimumAmount Then
            AddBrokenRuleByKey(ActivityStatementBOFieldNames.G18, "ERROR_AMOUNT_OUT_OF_RANGE")
        End If

    End Sub

    ''' <summary>
    ''' Handles the base event but assigns nothing, so no column gets a default value from this
    ''' class.
    ''' </summary>
    Private Sub SetDefaultValues() Handles MyBase.SetDefaultValues
    End Sub

    ''' <summary>
    ''' One handler shared by the G7, G15 and G18 change events. It ignores its arguments and reruns
    ''' the whole calculation, because each of those boxes feeds several derived totals.
    ''' </summary>
    Private Sub CalculateAmounts(ByVal sender As Object, ByVal e As EventArgs) Handles Me.G7Changed, Me.G15Changed, Me.G18Changed
        CalculateAmounts()
    End Sub
#End Region

    ''' <summary>
    ''' Read-only, computed amount that is always the absolute difference between G9 and G20; which
    ''' side is larger is reported separately by G9GreaterThanG20. It is not a table column and
    ''' reaches binding only through GetCustomBindablePropertyDescriptors.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <BusinessFieldDisplayInEditorAttribute(), _
    Description("PaymentOrRefundAmount")> _
    Public ReadOnly Property PaymentOrRefundAmount() As Integer
        Get
            ' Subtracts the smaller box from the larger, with 0 passed as the fallback argument
            ' for each. For example, G9 = 909 and G20 = 200 give 709; G9 = 150 and G20 = 400 take
            ' the Else branch and give 250; equal values give 0.
            If G9GreaterThanG20 Then
                Return GTS.Library.Common.NullSafeInteger(Me.G9, 0) - GTS.Library.Common.NullSafeInteger(Me.G20, 0)
            Else
                Return GTS.Library.Common.NullSafeInteger(Me.G20, 0) - GTS.Library.Common.NullSafeInteger(Me.G9, 0)
            End If
        End Get
    End Property

    ''' <summary>
    ''' True only when G9 is strictly greater than G20. Ties and the case where both boxes are empty
    ''' give False, which sends PaymentOrRefundAmount down its G20 - G9 branch.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <BusinessFieldDisplayInEditorAttribute(), _
    Description("G9GreaterThanG20")> _
    Public ReadOnly Property G9GreaterThanG20() As Boolean
        Get
            ' Compares as Doubles with 0 as each fallback argument, while PaymentOrRefundAmount
            ' subtracts the same boxes as Integers. The boxes written by CalculateAmounts are
            ' already whole numbers, so both views agree for them.
            If GTS.Library.Common.NullSafeDouble(G9, 0) > GTS.Library.Common.NullSafeDouble(G20, 0) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Adds the two computed properties to the bindable set. They have no column and no
    ''' FieldDescriptor, so they are read by reflection instead.
    ''' </summary>
    Protected Overrides Function GetCustomBindablePropertyDescriptors() As MicroFour.StrataFrame.Business.FieldPropertyDescriptor()
        Dim propertyDescriptors As New System.Collections.Generic.List(Of MicroFour.StrataFrame.Business.FieldPropertyDescriptor)
        ' The strings passed here must match the property names exactly, because reflection looks
        ' the properties up by name on ActivityStatementBO.
        propertyDescriptors.Add(New MicroFour.StrataFrame.Business.ReflectionPropertyDescriptor("PaymentOrRefundAmount", GetType(ActivityStatementBO)))
        propertyDescriptors.Add(New MicroFour.StrataFrame.Business.ReflectionPropertyDescriptor("G9GreaterThanG20", GetType(ActivityStatementBO)))

        Return propertyDescriptors.ToArray
    End Function

End Class
