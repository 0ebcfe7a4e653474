' Maps rows of a tax-code table onto typed properties of a business object built on the imported
' BusinessLayer base. A shared constructor fills per-field metadata tables and property
' descriptors once for all instances, and read-only overrides hand those shared tables to the
' base. Each instance constructor runs Init and then subscribes CheckRules and SetDefaults to base
' events, so validation and new-row defaults arrive through those events. The typed properties
' read and write CurrentRow, turning DBNull into an empty string or Nothing and back. The nested
' descriptor class dispatches on the field enum to those same properties, and the enum's numeric
' order also indexes the columns built in CreateTableSchema.
Imports System.Runtime.Serialization
Imports MicroFour.StrataFrame
Imports MicroFour.StrataFrame.Business

''' <summary>
''' Serializable, so an instance can be rebuilt through the protected constructor that takes
''' SerializationInfo, which passes the data to the base before wiring handlers.
''' </summary>
<Serializable()> _
Public Class TaxCodeBO
    Inherits BusinessLayer

#Region " Business Layer Fields "

    ''' <summary>
    ''' TaxCode is the only key field; the enum's ToString gives "TaxCode", and PrimaryKeyFields
    ''' returns this same shared array to every instance.
    ''' </summary>
    Private Shared s_primaryKeyFields() As String = {TaxCodeBOFieldNames.TaxCode.ToString}

#End Region

#Region " Members "

    ''' <summary>
    ''' The shared tables below are filled once by the shared constructor and returned by the
    ''' Dictionaries overrides to every instance, so all instances share one set. Capacity 7 matches
    ''' the seven real fields.
    ''' </summary>
    Private Shared s_allFieldsList As New List(Of String)(7)
    Private Shared s_dbTypes As New Dictionary(Of String, DbType)(7)
    ''' <summary>
    ''' Capacity 8 because, unlike the other tables, this lookup also holds the CUSTOM_FIELD entry.
    ''' </summary>
    Private Shared s_fieldEnums As New BusinessLayerFieldEnumDictionary(8)
    Private Shared s_lengths As New Dictionary(Of String, Integer)(7)
    Private Shared s_nativeDbTypes As New Dictionary(Of String, Integer)(7)
    ''' <summary>
    ''' The shared constructor adds nothing here, so FieldPermissionKeys returns this dictionary
    ''' with no entries.
    ''' </summary>
    Private Shared s_permissionKeys As New Dictionary(Of String, String)(7)

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Runs once before the type is first used. The initializer of c_propertyDescriptors, though
    ''' declared further down, runs before this body because VB runs shared field initializers
    ''' first, so these Add calls find a live dictionary. Each field uses the same string key in
    ''' every table, so adding a field means changing every block here, the enum, CreateTableSchema,
    ''' its property and both descriptor switches together; a duplicate key makes Add throw and
    ''' leaves the type unusable.
    ''' </summary>
    Shared Sub New()
        ' Each key is the public property name, and the enum value tells the descriptor which case
        ' of GetValue and SetValue to take.
        c_propertyDescriptors.Add("TaxCode", New TaxCode_PropertyDescriptor(TaxCodeBOFieldNames.TaxCode, GetType(String)))
        c_propertyDescriptors.Add("TaxDescription", New TaxCode_PropertyDescriptor(TaxCodeBOFieldNames.TaxDescription, GetType(String)))
        c_propertyDescriptors.Add("TaxPercent", New TaxCode_PropertyDescriptor(TaxCodeBOFieldNames.TaxPercent, GetType(Single)))
        c_propertyDescriptors.Add("InsUser", New TaxCode_PropertyDescriptor(TaxCodeBOFieldNames.InsUser, GetType(String)))
        c_propertyDescriptors.Add("InsDate", New TaxCode_PropertyDescriptor(TaxCodeBOFieldNames.InsDate, GetType(DateTime)))
        c_propertyDescriptors.Add("UpdUser", New TaxCode_PropertyDescriptor(TaxCodeBOFieldNames.UpdUser, GetType(String)))
        c_propertyDescriptors.Add("UpdDate", New TaxCode_PropertyDescriptor(TaxCodeBOFieldNames.UpdDate, GetType(DateTime)))

        ' Entries follow the enum order, from TaxCode through UpdDate.
        s_allFieldsList.Add("TaxCode")
        s_allFieldsList.Add("TaxDescription")
        s_allFieldsList.Add("TaxPercent")
        s_allFieldsList.Add("InsUser")
        s_allFieldsList.Add("InsDate")
        s_allFieldsList.Add("UpdUser")
        s_allFieldsList.Add("UpdDate")

        s_dbTypes.Add("TaxCode", DbType.String)
        s_dbTypes.Add("TaxDescription", DbType.String)
        s_dbTypes.Add("TaxPercent", DbType.Single)
        s_dbTypes.Add("InsUser", DbType.String)
        s_dbTypes.Add("InsDate", DbType.DateTime)
        s_dbTypes.Add("UpdUser", DbType.String)
        s_dbTypes.Add("UpdDate", DbType.DateTime)

        s_fieldEnums.Add("TaxCode", TaxCodeBOFieldNames.TaxCode)
        s_fieldEnums.Add("TaxDescription", TaxCodeBOFieldNames.TaxDescription)
        s_fieldEnums.Add("TaxPercent", TaxCodeBOFieldNames.TaxPercent)
        s_fieldEnums.Add("InsUser", TaxCodeBOFieldNames.InsUser)
        s_fieldEnums.Add("InsDate", TaxCodeBOFieldNames.InsDate)
        s_fieldEnums.Add("UpdUser", TaxCodeBOFieldNames.UpdUser)
        s_fieldEnums.Add("UpdDate", TaxCodeBOFieldNames.UpdDate)
        ' CUSTOM_FIELD gets an enum lookup but no column, type, length or descriptor.
        s_fieldEnums.Add("CUSTOM_FIELD", TaxCodeBOFieldNames.CUSTOM_FIELD)

        ' Per-field lengths: TaxCode allows 3 characters, TaxDescription 50 and the user names 20,
        ' while the Single and DateTime fields are given 0.
        s_lengths.Add("TaxCode", 3)
        s_lengths.Add("TaxDescription", 50)
        s_lengths.Add("TaxPercent", 0)
        s_lengths.Add("InsUser", 20)
        s_lengths.Add("InsDate", 0)
        s_lengths.Add("UpdUser", 20)
        s_lengths.Add("UpdDate", 0)

        ' Type codes kept per field as given; all four string fields share one code and both date
        ' fields share another.
        s_nativeDbTypes.Add("TaxCode", 203)
        s_nativeDbTypes.Add("TaxDescription", 203)
        s_nativeDbTypes.Add("TaxPercent", 4)
        s_nativeDbTypes.Add("InsUser", 203)
        s_nativeDbTypes.Add("InsDate", 7)
        s_nativeDbTypes.Add("UpdUser", 203)
        s_nativeDbTypes.Add("UpdDate", 7)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        ' Every constructor makes these same two calls, so rules and defaults are wired however
        ' the object was created; dropping the second call would leave CheckRules and SetDefaults
        ' unreached on that path.
        Init()
        Init_EventHandlers()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        ' If Container is Nothing, the Add call that follows throws before Init runs.
        MyBase.New()

        'Required for Windows.Forms Class Composition Designer support
        Container.Add(Me)

        Init()
        Init_EventHandlers()
    End Sub

    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' The base restores its state from the serialized info first; the handlers are then wired
        ' exactly as in the public constructors.
        MyBase.New(info, context)

        Init()
        Init_EventHandlers()
    End Sub

#End Region

#Region " Dispose "

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Child components are released only when disposing is True; the base Dispose runs in both
        ' cases.
        If disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows.Forms Class Composition Designer
    Private components As System.ComponentModel.IContainer

#End Region

#Region " Init "

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub Init()
        Me.AllowNullValuesOnNewRow = True
        ' The key is flagged as not auto-incremented and as updatable, so TaxCode is supplied by
        ' callers and can be changed on an existing row.
        Me.PrimaryKeyIsAutoIncremented = False
        Me.PrimaryKeyIsUpdatable = True
    End Sub

#End Region

#Region " Business Layer Methods "

#Region " Parent Relationship Methods "

    ''' <summary>
    ''' Both overrides pass straight through to the base; the attributes only hide them from the
    ''' property grid and from designer code serialization.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.ComponentModel.Browsable(False)> _
    Public Overrides Property RequiredFields() As MicroFour.StrataFrame.Business.RequiredFieldsCollection
        Get
            Return MyBase.RequiredFields
        End Get
        Set(ByVal value As MicroFour.StrataFrame.Business.RequiredFieldsCollection)
            MyBase.RequiredFields = value
        End Set
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.ComponentModel.Browsable(False)> _
    Public Overrides Property ParentRelationship() As MicroFour.StrataFrame.Business.IBusinessParentRelationship
        Get
            Return MyBase.ParentRelationship
        End Get
        Set(ByVal value As MicroFour.StrataFrame.Business.IBusinessParentRelationship)
            MyBase.ParentRelationship = value
        End Set
    End Property

#End Region

#Region " Properties "

    Protected Overrides ReadOnly Property AllFieldNames() As String
        Get
            Return "TaxCodeBO"
        End Get
    End Property

    Public Overrides ReadOnly Property [Database]() As String
        Get
            Return "DatabaseName"
        End Get
    End Property

    Public Overrides ReadOnly Property PrimaryKeyFields() As String()
        Get
            Return s_primaryKeyFields
        End Get
    End Property

    ''' <summary>
    ''' TableName and TableSchema together identify the table to the base as dbo.TaxCode.
    ''' </summary>
    Public Overrides ReadOnly Property TableName() As String
        Get
            Return "TaxCode"
        End Get
    End Property

    Public Overrides ReadOnly Property TableSchema() As String
        Get
            Return "dbo"
        End Get
    End Property

#End Region

#Region " CreateTableSchema "

    Protected Overrides Function CreateTableSchema() As System.Data.DataColumn()
        ' Seven slots (upper bound 6) are indexed by the enum's numeric values, so each column
        ' sits at its enum position: TaxCode at 0, TaxPercent at 2, UpdDate at 6. CUSTOM_FIELD is
        ' 7, past the end, and gets no column. Column names come from the enum's ToString and must
        ' match the strings the properties pass to CurrentRow.
        Dim columns(6) As DataColumn

        columns(TaxCodeBOFieldNames.TaxCode) = New DataColumn(TaxCodeBOFieldNames.TaxCode.ToString, GetType(String))
        columns(TaxCodeBOFieldNames.TaxDescription) = New DataColumn(TaxCodeBOFieldNames.TaxDescription.ToString, GetType(String))
        columns(TaxCodeBOFieldNames.TaxPercent) = New DataColumn(TaxCodeBOFieldNames.TaxPercent.ToString, GetType(Single))
        columns(TaxCodeBOFieldNames.InsUser) = New DataColumn(TaxCodeBOFieldNames.InsUser.ToString, GetType(String))
        columns(TaxCodeBOFieldNames.InsDate) = New DataColumn(TaxCodeBOFieldNames.InsDate.ToString, GetType(DateTime))
        columns(TaxCodeBOFieldNames.UpdUser) = New DataColumn(TaxCodeBOFieldNames.UpdUser.ToString, GetType(String))
        columns(TaxCodeBOFieldNames.UpdDate) = New DataColumn(TaxCodeBOFieldNames.UpdDate.ToString, GetType(DateTime))

        Return columns
    End Function

#End Region

#Region " AddBrokenRule "

    ''' <summary>
    ''' Each overload forwards unchanged to the base, so rule code can name a field either by
    ''' TaxCodeBOFieldNames or by its string.
    ''' </summary>
    Protected Overloads Sub AddBrokenRule(ByVal Field As TaxCodeBO.TaxCodeBOFieldNames, ByVal ErrorMessage As String)
        MyBase.AddBrokenRule(Field, ErrorMessage)
    End Sub

    Protected Overloads Sub AddBrokenRule(ByVal FieldName As String, ByVal ErrorMessage As String)
        MyBase.AddBrokenRule(FieldName, ErrorMessage)
    End Sub

#End Region

#Region " AddBrokenRuleByKey "

    ''' <summary>
    ''' Same pattern, but the second argument is a message key rather than message text, as
    ''' CheckRules uses it.
    ''' </summary>
    Protected Overloads Sub AddBrokenRuleByKey(ByVal Field As TaxCodeBO.TaxCodeBOFieldNames, ByVal ErrorMessageKey As String)
        MyBase.AddBrokenRuleByKey(Field, ErrorMessageKey)
    End Sub

    Protected Overloads Sub AddBrokenRuleByKey(ByVal FieldName As String, ByVal ErrorMessageKey As String)
        MyBase.AddBrokenRuleByKey(FieldName, ErrorMessageKey)
    End Sub

#End Region

#Region " Dictionaries "

    ''' <summary>
    ''' These overrides return the shared instances filled in the shared constructor, not copies.
    ''' </summary>
    Public Overrides ReadOnly Property AllFieldsList() As System.Collections.Generic.List(Of String)
        Get
            Return s_allFieldsList
        End Get
    End Property

    Public Overrides ReadOnly Property FieldDbTypes() As System.Collections.Generic.Dictionary(Of String, System.Data.DbType)
        Get
            Return s_dbTypes
        End Get
    End Property

    Public Overrides ReadOnly Property FieldEnums() As MicroFour.StrataFrame.Business.BusinessLayerFieldEnumDictionary
        Get
            Return s_fieldEnums
        End Get
    End Property

    Public Overrides ReadOnly Property FieldLengths() As System.Collections.Generic.Dictionary(Of String, Integer)
        Get
            Return s_lengths
        End Get
    End Property

    Public Overrides ReadOnly Property FieldNativeDbTypes() As System.Collections.Generic.Dictionary(Of String, Integer)
        Get
            Return s_nativeDbTypes
        End Get
    End Property

    Public Overrides ReadOnly Property FieldPermissionKeys() As System.Collections.Generic.Dictionary(Of String, String)
        Get
            Return s_permissionKeys
        End Get
    End Property

#End Region

#Region " Properties "

    '''<summary>
    ''' This property can be set to or retrieved from the table 'TaxCode' field 'TaxCode'.
    '''</summary>
    <System.ComponentModel.DescriptionAttribute("TaxCode")> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditorAttribute()> _
    <System.ComponentModel.Browsable(False)> _
    Public Property TaxCode() As String
        Get
            ' DBNull reads as String.Empty, so a null field and an empty string look the same to
            ' callers; TaxDescription, InsUser and UpdUser follow the same pattern.
            Dim value As Object = CurrentRow("TaxCode")
            If value Is DBNull.Value Then
                Return String.Empty
            Else
                Return CType(value, String)
            End If
        End Get
        Set(ByVal Value As String)
            ' In VB, Nothing compares equal to String.Empty, so assigning either Nothing or ""
            ' stores DBNull. Round trip: set "" gives DBNull, which reads back as "".
            If Value <> String.Empty Then
                CurrentRow("TaxCode") = Value
            Else
                CurrentRow("TaxCode") = DBNull.Value
            End If
        End Set
    End Property

    '''<summary>
    ''' This property can be set to or retrieved from the table 'TaxCode' field 'TaxDescription'.
    '''</summary>
    <System.ComponentModel.DescriptionAttribute("TaxDescription")> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditorAttribute()> _
    <System.ComponentModel.Browsable(False)> _
    Public Property TaxDescription() As String
        Get
            Dim value As Object = CurrentRow("TaxDescription")
            If value Is DBNull.Value Then
                Return String.Empty
            Else
                Return CType(value, String)
            End If
        End Get
        Set(ByVal Value As String)
            If Value <> String.Empty Then
                CurrentRow("TaxDescription") = Value
            Else
                CurrentRow("TaxDescription") = DBNull.Value
            End If
        End Set
    End Property

    '''<summary>
    ''' This property can be set to or retrieved from the table 'TaxCode' field 'TaxPercent'.
    '''</summary>
    <System.ComponentModel.DescriptionAttribute("TaxPercent")> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditorAttribute()> _
    <System.ComponentModel.Browsable(False)> _
    Public Property TaxPercent() As Single?
        Get
            ' Nullable field: DBNull reads as Nothing, so callers can tell a missing percent from
            ' 0. The CType to Single relies on the column being a Single, as CreateTableSchema
            ' declares it.
            Dim value As Object = CurrentRow("TaxPercent")
            If value Is DBNull.Value Then
                Return Nothing
            Else
                Return CType(value, Single)
            End If
        End Get
        Set(ByVal Value As Single?)
            ' An empty Single? stores DBNull; otherwise the unwrapped Single goes into the row.
            If Value.HasValue Then
                CurrentRow("TaxPercent") = Value.Value
            Else
                CurrentRow("TaxPercent") = DBNull.Value
            End If
        End Set
    End Property

    '''<summary>
    ''' This property can be set to or retrieved from the table 'TaxCode' field 'InsUser'.
    '''</summary>
    <System.ComponentModel.DescriptionAttribute("InsUser")> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditorAttribute()> _
    <System.ComponentModel.Browsable(False)> _
    Public Property InsUser() As String
        Get
            Dim value As Object = CurrentRow("InsUser")
            If value Is DBNull.Value Then
                Return String.Empty
            Else
                Return CType(value, String)
            End If
        End Get
        Set(ByVal Value As String)
            If Value <> String.Empty Then
                CurrentRow("InsUser") = Value
            Else
                CurrentRow("InsUser") = DBNull.Value
            End If
        End Set
    End Property

    '''<summary>
    ''' This property can be set to or retrieved from the table 'TaxCode' field 'InsDate'.
    '''</summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.Description("InsDate")> _
    <MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditorAttribute()> _
    Public Property InsDate() As Date?
        Get
            ' Both date properties follow the same nullable pattern as TaxPercent.
            Dim value As Object = CurrentRow("InsDate")
            If value Is DBNull.Value Then
                Return Nothing
            Else
                Return CType(value, Date)
            End If
        End Get

        Set(ByVal Value As Date?)
            If Value.HasValue Then
                CurrentRow("InsDate") = Value.Value
            Else
                CurrentRow("InsDate") = DBNull.Value
            End If
        End Set
    End Property

    '''<summary>
    ''' This property can be set to or retrieved from the table 'TaxCode' field 'UpdUser'.
    '''</summary>
    <System.ComponentModel.DescriptionAttribute("UpdUser")> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditorAttribute()> _
    <System.ComponentModel.Browsable(False)> _
    Public Property UpdUser() As String
        Get
            Dim value As Object = CurrentRow("UpdUser")
            If value Is DBNull.Value Then
                Return String.Empty
            Else
                Return CType(value, String)
            End If
        End Get
        Set(ByVal Value As String)
            If Value <> String.Empty Then
                CurrentRow("UpdUser") = Value
            Else
                CurrentRow("UpdUser") = DBNull.Value
            End If
        End Set
    End Property

    '''<summary>
    ''' This property can be set to or retrieved from the table 'TaxCode' field 'UpdDate'.
    '''</summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.Description("UpdDate")> _
    <MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditorAttribute()> _
    Public Property UpdDate() As Date?
        Get
            Dim value As Object = CurrentRow("UpdDate")
            If value Is DBNull.Value Then
                Return Nothing
            Else
                Return CType(value, Date)
            End If
        End Get

        Set(ByVal Value As Date?)
            If Value.HasValue Then
                CurrentRow("UpdDate") = Value.Value
            Else
                CurrentRow("UpdDate") = DBNull.Value
            End If
        End Set
    End Property


    ''' <summary>
    ''' Gives the base the enum type used for field lookups and for the generic security event
    ''' arguments.
    ''' </summary>
    Public Overrides Function GetFieldEnumType() As System.Type
        Return GetType(TaxCodeBO.TaxCodeBOFieldNames)
    End Function

#End Region

#Region " CheckFieldSecurity "

    Protected Overrides Function CreateNewFieldSecurityEventArgs(ByVal Field As System.Enum, ByVal CustomField As String, ByVal PermissionKey As String, ByVal Perm As MicroFour.StrataFrame.Security.PermissionInfo) As MicroFour.StrataFrame.Business.CheckFieldSecurityEventArgsBase
        ' Builds arguments typed by this class's enum. OnCheckFieldSecurity depends on this,
        ' because its CType to the generic type would throw InvalidCastException for any other
        ' arguments type.
        Return New CheckFieldSecurityEventArgs(Of TaxCodeBO.TaxCodeBOFieldNames)(Field, CustomField, PermissionKey, Perm)
    End Function

    ''' <summary>
    ''' Shadows the base event with one whose arguments are typed by TaxCodeBOFieldNames, so
    ''' handlers receive the field as this enum without casting.
    ''' </summary>
    Public Shadows Event CheckFieldSecurity(ByVal sender As Object, ByVal e As MicroFour.StrataFrame.Business.CheckFieldSecurityEventArgs(Of TaxCodeBO.TaxCodeBOFieldNames))
    Protected Overrides Sub OnCheckFieldSecurity(ByVal e As MicroFour.StrataFrame.Business.CheckFieldSecurityEventArgsBase)
        RaiseEvent CheckFieldSecurity(Me, CType(e, CheckFieldSecurityEventArgs(Of TaxCodeBO.TaxCodeBOFieldNames)))
    End Sub

#End Region

#End Region

#Region " Property Descriptors "

    ''' <summary>
    ''' Exposes each field as a bindable property; instances are created only in the shared
    ''' constructor, one for each of the seven real fields.
    ''' </summary>
    Private Class TaxCode_PropertyDescriptor : Inherits FieldPropertyDescriptor(Of TaxCodeBO.TaxCodeBOFieldNames)

        ''' <summary>
        ''' Shared and fixed, so ComponentType returns the same type for every descriptor.
        ''' </summary>
        Private Shared s_componentType As System.Type = GetType(TaxCodeBO)

#Region " Constructors "

        Public Sub New(ByVal Field As TaxCodeBO.TaxCodeBOFieldNames, ByVal PropertyType As System.Type)
            MyBase.New(Field, PropertyType)
        End Sub

#End Region

#Region " Methods "

        Public Overrides Function GetValue(ByVal component As Object) As Object
            ' Field is the enum value passed to the constructor. Each case casts the component to
            ' TaxCodeBO and reads through the typed property, so null mapping is the property's
            ' own; a component of another type throws InvalidCastException.
            Select Case Field
                Case TaxCodeBOFieldNames.TaxCode
                    Return CType(component, TaxCodeBO).TaxCode
                Case TaxCodeBOFieldNames.TaxDescription
                    Return CType(component, TaxCodeBO).TaxDescription
                Case TaxCodeBOFieldNames.TaxPercent
                    Return CType(component, TaxCodeBO).TaxPercent
                Case TaxCodeBOFieldNames.InsUser
                    Return CType(component, TaxCodeBO).InsUser
                Case TaxCodeBOFieldNames.InsDate
                    Return CType(component, TaxCodeBO).InsDate
                Case TaxCodeBOFieldNames.UpdUser
                    Return CType(component, TaxCodeBO).UpdUser
                Case TaxCodeBOFieldNames.UpdDate
                    Return CType(component, TaxCodeBO).UpdDate
                ' CUSTOM_FIELD, or any enum value without a case, ends here and throws
                ' BusinessLayerException carrying a message key.
                Case Else
                    Throw New BusinessLayerException("MissingFieldInBusinessLayerPropertyDescriptor")
            End Select
        End Function

        Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
            Select Case Field
                Case TaxCodeBOFieldNames.TaxCode
                    ' CType of Nothing to String stays Nothing, which the setter stores as DBNull.
                    CType(component, TaxCodeBO).TaxCode = CType(value, String)
                Case TaxCodeBOFieldNames.TaxDescription
                    CType(component, TaxCodeBO).TaxDescription = CType(value, String)
                Case TaxCodeBOFieldNames.TaxPercent
                    ' Nothing becomes an empty Single?, so DBNull is stored; a boxed Single
                    ' becomes a filled Single?.
                    CType(component, TaxCodeBO).TaxPercent = CType(value, Single?)
                Case TaxCodeBOFieldNames.InsUser
                    CType(component, TaxCodeBO).InsUser = CType(value, String)
                Case TaxCodeBOFieldNames.InsDate
                    CType(component, TaxCodeBO).InsDate = CType(value, Date?)
                Case TaxCodeBOFieldNames.UpdUser
                    CType(component, TaxCodeBO).UpdUser = CType(value, String)
                Case TaxCodeBOFieldNames.UpdDate
                    CType(component, TaxCodeBO).UpdDate = CType(value, Date?)
                ' Same throw as in GetValue, so an enum member with no case here cannot be set
                ' through binding.
                Case Else
                    Throw New BusinessLayerException("MissingFieldInBusinessLayerPropertyDescriptor")
            End Select
        End Sub

#End Region

#Region " Properties "

        Public Overloads Overrides ReadOnly Property ComponentType() As System.Type
            Get
                Return s_componentType
            End Get
        End Property

#End Region

    End Class

#End Region

#Region " Custom Properties "

    ''' <summary>
    ''' A single flag shared by all instances, starting False.
    ''' </summary>
    Private Shared s_areCustomDescriptorsEvaluated As Boolean = False

    Protected Overrides ReadOnly Property AreCustomDescriptorsEvaluated() As Boolean
        Get
            ' Returns False only on the first read across all instances, because that read flips
            ' the shared flag. Example: the first instance reads False and then True; a second
            ' instance created later reads True at once.
            If s_areCustomDescriptorsEvaluated Then
                Return True
            Else
                s_areCustomDescriptorsEvaluated = True
                Return False
            End If
        End Get
    End Property


    ''' <summary>
    ''' Capacity 7 + 5 = 12 leaves room beyond the seven descriptors added in the shared
    ''' constructor.
    ''' </summary>
    Private Shared c_propertyDescriptors As New PropertyDescriptorDictionary(7 + 5)

    Protected Overrides ReadOnly Property PropertyDescriptors() As MicroFour.StrataFrame.Business.PropertyDescriptorDictionary
        Get
            Return c_propertyDescriptors
        End Get
    End Property

#End Region

#Region " Event Handlers "

    Private Sub Init_EventHandlers()
        ' The base raises these events, and the private CheckRules and SetDefaults are reached
        ' only through these subscriptions.
        AddHandler Me.CheckRulesOnCurrentRow, AddressOf Me.CheckRules
        AddHandler Me.SetDefaultValues, AddressOf Me.SetDefaults
    End Sub

#End Region

#Region " Methods "

#Region " FillAll "

    Public Sub FillAll()
        ' Hands the string "TaxCodeBO.FillAll" unchanged to the base FillDataTable, where it is
        ' resolved.
        Me.FillDataTable("TaxCodeBO.FillAll")
    End Sub


#End Region

#Region " Field Rules "

    Private Sub CheckRules(ByVal e As MicroFour.StrataFrame.Business.CheckRulesEventArgs)
        ' Two independent checks. A missing percent adds the required-field key. The second
        ' comparison on an empty Single? yields Nothing, which If treats as False, so a null
        ' percent gives one broken rule, not two. Example: 150 adds the key "TaxPercent" from the
        ' enum's ToString; 100 passes; negative values pass both checks.
        If IsNothing(Me.TaxPercent) Then AddBrokenRuleByKey(TaxCodeBOFieldNames.TaxPercent, "MissingRequiredFieldBrokenRuleMessage")
        If Me.TaxPercent > 100 Then AddBrokenRuleByKey(TaxCodeBOFieldNames.TaxPercent, TaxCodeBOFieldNames.TaxPercent.ToString)
    End Sub

#End Region

#Region " SetDefaults "

    Private Sub SetDefaults()
        ' Nothing passes through the string setters and is stored as DBNull, since Nothing
        ' compares equal to String.Empty.
        Me.TaxCode = Nothing
        Me.TaxDescription = Nothing
        ' The percent starts at 0 rather than null, so a new row passes the required-field check
        ' unless a caller clears it.
        Me.TaxPercent = CType(0, Single?)
        ' Stamps the process's OS user name and the local time from Date.Now; UpdUser and UpdDate
        ' stay DBNull on a fresh row.
        Me.InsUser = System.Environment.UserName
        Me.InsDate = Date.Now
        Me.UpdUser = Nothing
        Me.UpdDate = Nothing
    End Sub

#End Region

#End Region

#Region " Public Enumerations "

    ''' <summary>
    ''' Members take the values 0 to 7 in declaration order. CreateTableSchema indexes its array by
    ''' these values, and the shared tables and descriptors use these names, so reordering or
    ''' inserting a member shifts columns.
    ''' </summary>
    Public Enum TaxCodeBOFieldNames
        TaxCode
        TaxDescription
        TaxPercent
        InsUser
        InsDate
        UpdUser
        UpdDate
        ''' <summary>
        ''' The only member without a column; its value 7 is one past the column array's last index.
        ''' </summary>
        CUSTOM_FIELD
    End Enum

#End Region

End Class
