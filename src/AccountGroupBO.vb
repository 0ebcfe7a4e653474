' AccountGroupBO is a business object for the dbo.AccountGroup table, with eight columns keyed by
' the single column AccountGroup. A shared constructor builds the field metadata once: names,
' DbTypes, lengths, native type codes, enum mappings and property descriptors. Every instance
' reads that same metadata through read-only overrides. Each instance constructor attaches the
' rule and default-value handlers. Typed properties read and write the base CurrentRow. The nested
' descriptor class lets data binding reach those properties by enum value rather than by
' reflection.
Option Strict On
Option Explicit On

Imports MicroFour.StrataFrame.Business
Imports MicroFour.StrataFrame.Security
Imports MicroFour.StrataFrame.UI.Windows.Forms
Imports System.ComponentModel

''' <summary>
''' Marked serializable so an instance can be rebuilt through the protected serialization
''' constructor further down, which re-attaches the local handlers just as the public constructors
''' do.
''' </summary>
<Serializable()> _
Public Class AccountGroupBO
	Inherits BusinessLayer
#Region " Constructors "
    ''' <summary>
    ''' Every constructor ends with InitLocalEvents, so the rule and default handlers are attached
    ''' once per instance however it was created.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
      ' Required by the Component Designer
      InitializeComponent()
      InitLocalEvents()
    End Sub

    ''' <summary>
    ''' The container takes the instance before initialization, so disposing the container also
    ''' disposes this object; passing Nothing raises a NullReferenceException on Container.Add.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal Container As IContainer)
      ' Required by the Component Designer
      Container.Add(Me)
      InitializeComponent()
      InitLocalEvents()
    End Sub

    ''' <summary>
    ''' The base restores the serialized state first; the handlers are then attached to the rebuilt
    ''' instance so it behaves like one made with New.
    ''' </summary>
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
      InitializeComponent()
      InitLocalEvents()
    End Sub
#End Region
#Region "Custom Constructors"
#End Region
#Region "SetupConstructors"
    ''' <summary>
    ''' Holds one key name, matching the single-column primary key returned by PrimaryKeyFields.
    ''' </summary>
    Private Shared PrimaryKeys As String()
    Private Shared m_PropDescriptors As PropertyDescriptorDictionary
    ''' <summary>
    ''' Runs once, before the first use of the type, so all instances share the collections built
    ''' here; changing one of them from outside changes it for every instance.
    ''' </summary>
    Shared Sub New()
      PrimaryKeys = New String() {"AccountGroup"}
      m_PropDescriptors = New PropertyDescriptorDictionary(13)
      ' Each descriptor pairs a field enum value with the property type that data binding reports;
      ' GetValue and SetValue in the nested class switch on that enum value.
      m_PropDescriptors.Add("AccountGroup", New AccountGroupFieldDescriptor(AccountGroupBOFieldNames.AccountGroup, GetType(String)))
      m_PropDescriptors.Add("Description", New AccountGroupFieldDescriptor(AccountGroupBOFieldNames.Description, GetType(String)))
      m_PropDescriptors.Add("Input", New AccountGroupFieldDescriptor(AccountGroupBOFieldNames.Input, GetType(Boolean)))
      m_PropDescriptors.Add("Output", New AccountGroupFieldDescriptor(AccountGroupBOFieldNames.Output, GetType(Boolean)))
      m_PropDescriptors.Add("InsUser", New AccountGroupFieldDescriptor(AccountGroupBOFieldNames.InsUser, GetType(String)))
      m_PropDescriptors.Add("InsDate", New AccountGroupFieldDescriptor(AccountGroupBOFieldNames.InsDate, GetType(Date)))
      m_PropDescriptors.Add("UpdUser", New AccountGroupFieldDescriptor(AccountGroupBOFieldNames.UpdUser, GetType(String)))
      m_PropDescriptors.Add("UpdDate", New AccountGroupFieldDescriptor(AccountGroupBOFieldNames.UpdDate, GetType(Date)))
      ' Field order here matches the enum order and the column order produced by
      ' CreateTableSchema.
      f_AllFieldsList = New List(Of String)(8) From {
        "AccountGroup",
        "Description",
        "Input",
        "Output",
        "InsUser",
        "InsDate",
        "UpdUser",
        "UpdDate"
      }
      m_FieldDbTypes = New Dictionary(Of String, DbType)(8) From {
        {"AccountGroup", DbType.String},
        {"Description", DbType.String},
        {"Input", DbType.Boolean},
        {"Output", DbType.Boolean},
        {"InsUser", DbType.String},
        {"InsDate", DbType.DateTime},
        {"UpdUser", DbType.String},
        {"UpdDate", DbType.DateTime}}
      ' Unlike the other tables, this one has nine entries, because it also maps CUSTOM_FIELD,
      ' which names no column.
      m_FieldEnums = New BusinessLayerFieldEnumDictionary(9) From {
        {"AccountGroup", AccountGroupBOFieldNames.AccountGroup},
        {"Description", AccountGroupBOFieldNames.Description},
        {"Input", AccountGroupBOFieldNames.Input},
        {"Output", AccountGroupBOFieldNames.Output},
        {"InsUser", AccountGroupBOFieldNames.InsUser},
        {"InsDate", AccountGroupBOFieldNames.InsDate},
        {"UpdUser", AccountGroupBOFieldNames.UpdUser},
        {"UpdDate", AccountGroupBOFieldNames.UpdDate},
        {"CUSTOM_FIELD", AccountGroupBOFieldNames.CUSTOM_FIELD}}
      ' Text columns carry a maximum length (AccountGroup 1 character, Description 50, InsUser and
      ' UpdUser 20 each); the Boolean and date columns use 0.
      m_FieldLengths = New Dictionary(Of String, Integer)(8) From {
        {"AccountGroup", 1},
        {"Description", 50},
        {"Input", 0},
        {"Output", 0},
        {"InsUser", 20},
        {"InsDate", 0},
        {"UpdUser", 20},
        {"UpdDate", 0}}
      ' The four text columns share one code, the two Boolean columns share another, and the two
      ' date columns share a third.
      m_FieldNativeDbTypes = New Dictionary(Of String, Integer)(8) From {
        {"AccountGroup", 203},
        {"Description", 203},
        {"Input", 11},
        {"Output", 11},
        {"InsUser", 203},
        {"InsDate", 7},
        {"UpdUser", 203},
        {"UpdDate", 7}}
      ' Left empty, so no field has a permission key entry.
      m_FieldPermissionKeys = New Dictionary(Of String, String)(8)
    End Sub
    ''' <summary>
    ''' Both handlers are empty, so rule checks and new rows get nothing from this class yet;
    ''' calling this method a second time would attach each handler twice.
    ''' </summary>
    Private Sub InitLocalEvents()
      AddHandler MyBase.CheckRulesOnCurrentRow, AddressOf CheckColumnRules
      AddHandler Me.SetDefaultValues, AddressOf PopulateNewRowWithDefaults
    End Sub
#End Region

    ''' <summary>
    ''' Passes a fixed command string to the base FillDataTable with no parameters, loading the
    ''' result into this object's data table.
    ''' </summary>
    Public Sub FillAll()
      FillDataTable("AccountGroupBLB.GetAllSprocFieldsList")
    End Sub

    ''' <summary>
    ''' Raised for the current row during a rules check; broken rules would be recorded through the
    ''' AddBrokenRule overloads below, and as written none are recorded, so no row fails here.
    ''' </summary>
    Private Sub CheckColumnRules(ByVal args As CheckRulesEventArgs)
    End Sub

    ''' <summary>
    ''' Assigns no defaults, so a new row's columns stay DBNull until set; reading AccountGroup,
    ''' Description, Input or Output before assignment therefore raises an InvalidCastException.
    ''' </summary>
    Private Sub PopulateNewRowWithDefaults()
    End Sub

#Region " Component Designer generated code "

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
      ' Owned components are released only on an explicit dispose, not during finalization; the
      ' base Dispose runs in both cases.
      If disposing Then
        If Not (components Is Nothing) Then
          components.Dispose()
        End If
      End If
      MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> Private Sub InitializeComponent()
    End Sub

#End Region

#Region " Typed Accessors "
    ''' <summary>
    ''' Forwards to the base unchanged; the attributes keep the collection out of the property grid
    ''' and out of designer-generated code.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Public Overrides Property RequiredFields() As RequiredFieldsCollection
      Get
        Return MyBase.RequiredFields
      End Get
      Set(ByVal Value As RequiredFieldsCollection)
        MyBase.RequiredFields = Value
      End Set
    End Property

    ''' <summary>
    ''' Same pass-through pattern as RequiredFields, hidden from the designer.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Public Overrides Property ParentRelationship() As IBusinessParentRelationship
      Get
        Return MyBase.ParentRelationship
      End Get
      Set(ByVal Value As IBusinessParentRelationship)
        MyBase.ParentRelationship = Value
      End Set
    End Property

    Protected Overrides ReadOnly Property AllFieldNames() As String
      Get
        Return "AccountGroupBO"
      End Get
    End Property

    Public Overrides ReadOnly Property Database() As String
      Get
        Return "Haven"
      End Get
    End Property
    ''' <summary>
    ''' Returns the Primary keys of the table in order they appear in the key
    ''' </summary>
    Public Overrides ReadOnly Property PrimaryKeyFields() As String()
      Get
        Return PrimaryKeys
      End Get
    End Property

    ''' <summary>
    ''' Together with TableSchema this names dbo.AccountGroup, whose key column appears in
    ''' PrimaryKeys.
    ''' </summary>
    Public Overrides ReadOnly Property TableName() As String
      Get
        Return "AccountGroup"
      End Get
    End Property
    Public Overrides ReadOnly Property TableSchema() As String
      Get
        Return "dbo"
      End Get
    End Property

    'Creates the table schema
    Protected Overrides Function CreateTableSchema() As System.Data.DataColumn()
      ' In VB the array bound is the upper index, so col(7) holds eight columns, 0 through 7, one
      ' per entry in f_AllFieldsList and in the same order.
      Dim col(7) As DataColumn
      col(0) = New DataColumn("AccountGroup", GetType(System.String))
      col(1) = New DataColumn("Description", GetType(System.String))
      col(2) = New DataColumn("Input", GetType(System.Boolean))
      col(3) = New DataColumn("Output", GetType(System.Boolean))
      col(4) = New DataColumn("InsUser", GetType(System.String))
      col(5) = New DataColumn("InsDate", GetType(System.DateTime))
      col(6) = New DataColumn("UpdUser", GetType(System.String))
      col(7) = New DataColumn("UpdDate", GetType(System.DateTime))
      Return col
    End Function
    ''' <summary>
    ''' Adds a broken rule to the business object
    ''' </summary>
    ''' <param name="Field">The field having issues (see AccountGroupBOFieldNames)</param>
    ''' <param name="ErrorMessage">The description of the broken validation rule.</param>
    Protected Overloads Sub AddBrokenRule(ByVal Field As AccountGroupBOFieldNames, ByVal ErrorMessage As String)
      ' The enum value is boxed as [Enum] so the base can resolve it to a field name; the string
      ' overload serves names that have no enum value.
      MyBase.AddBrokenRule(DirectCast(Field, [Enum]), ErrorMessage)
    End Sub
    Protected Overloads Sub AddBrokenRule(ByVal FieldName As String, ByVal ErrorMessage As String)
      MyBase.AddBrokenRule(FieldName, ErrorMessage)
    End Sub

    ''' <summary>
    ''' These variants pass a message key instead of literal text, otherwise mirroring the
    ''' AddBrokenRule overloads.
    ''' </summary>
    Protected Overloads Sub AddBrokenRuleByKey(ByVal Field As AccountGroupBOFieldNames, ByVal ErrorMessageKey As String)
      MyBase.AddBrokenRuleByKey(DirectCast(Field, [Enum]), ErrorMessageKey)
    End Sub
    Protected Overloads Sub AddBrokenRuleByKey(ByVal FieldName As String, ByVal ErrorMessageKey As String)
      MyBase.AddBrokenRuleByKey(FieldName, ErrorMessageKey)
    End Sub
#End Region
#Region " Field Descriptors "
    ''' <summary>
    ''' The overrides below return the shared instances built in the shared constructor, not copies.
    ''' </summary>
    Private Shared f_AllFieldsList As List(Of String)
    Public Overrides ReadOnly Property AllFieldsList() As System.Collections.Generic.List(Of String)
      Get
        Return f_AllFieldsList
      End Get
    End Property
    Private Shared m_FieldDbTypes As Dictionary(Of String, System.Data.DbType)
    Public Overrides ReadOnly Property FieldDbTypes() As System.Collections.Generic.Dictionary(Of String, System.Data.DbType)
      Get
        Return m_FieldDbTypes
      End Get
    End Property
    Private Shared m_FieldEnums As BusinessLayerFieldEnumDictionary
    Public Overrides ReadOnly Property FieldEnums() As BusinessLayerFieldEnumDictionary
      Get
        Return m_FieldEnums
      End Get
    End Property
    Private Shared m_FieldLengths As Dictionary(Of String, Integer)
    Public Overrides ReadOnly Property FieldLengths() As System.Collections.Generic.Dictionary(Of String, Integer)
      Get
        Return m_FieldLengths
      End Get
    End Property
    Private Shared m_FieldNativeDbTypes As Dictionary(Of String, Integer)
    Public Overrides ReadOnly Property FieldNativeDbTypes() As System.Collections.Generic.Dictionary(Of String, Integer)
      Get
        Return m_FieldNativeDbTypes
      End Get
    End Property
    Private Shared m_FieldPermissionKeys As Dictionary(Of String, String)
    Public Overrides ReadOnly Property FieldPermissionKeys() As System.Collections.Generic.Dictionary(Of String, String)
      Get
        Return m_FieldPermissionKeys
      End Get
    End Property
#End Region
#Region "Field Accessors"
    ''' <summary>
    ''' CStr is applied to the raw column value, so a DBNull here raises an InvalidCastException
    ''' instead of returning an empty string.
    ''' </summary>
    <BusinessFieldDisplayInEditor(), Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("AccountGroup")> _
    Public Property AccountGroup() As String
      Get
        Return CStr(MyBase.CurrentRow("AccountGroup"))
      End Get
      Set(ByVal Value As String)
        MyBase.CurrentRow("AccountGroup") = Value
      End Set
    End Property
    <BusinessFieldDisplayInEditor(), Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("Description")> _
    Public Property Description() As String
      Get
        Return CStr(MyBase.CurrentRow("Description"))
      End Get
      Set(ByVal Value As String)
        MyBase.CurrentRow("Description") = Value
      End Set
    End Property
    ''' <summary>
    ''' CBool is applied directly, so DBNull raises an InvalidCastException; the same holds for
    ''' Output.
    ''' </summary>
    <BusinessFieldDisplayInEditor(), Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("Input")> _
    Public Property Input() As Boolean
      Get
        Return CBool(MyBase.CurrentRow("Input"))
      End Get
      Set(ByVal Value As Boolean)
        MyBase.CurrentRow("Input") = Value
      End Set
    End Property
    <BusinessFieldDisplayInEditor(), Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("Output")> _
    Public Property Output() As Boolean
      Get
        Return CBool(MyBase.CurrentRow("Output"))
      End Get
      Set(ByVal Value As Boolean)
        MyBase.CurrentRow("Output") = Value
      End Set
    End Property
    ''' <summary>
    ''' DBNull and empty text are treated as one: reading DBNull returns "", and assigning "" stores
    ''' DBNull. Because VB string comparison treats Nothing as equal to "", assigning Nothing also
    ''' stores DBNull.
    ''' </summary>
    <BusinessFieldDisplayInEditor(), Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("InsUser")> _
    Public Property InsUser() As String
      Get
        Dim Value As Object = MyBase.CurrentRow("InsUser")
        If Value Is DBNull.Value Then _
          Return String.Empty

        Return CStr(Value)
      End Get
      Set(ByVal Value As String)
        If Value <> String.Empty Then
          MyBase.CurrentRow("InsUser") = Value
        Else
          MyBase.CurrentRow("InsUser") = DBNull.Value
        End If
      End Set
    End Property
    ''' <summary>
    ''' Maps DBNull to a Date? with no value and back, so assigning Nothing stores DBNull and
    ''' reading it returns Nothing; a real date round-trips unchanged.
    ''' </summary>
    <BusinessFieldDisplayInEditor(), Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("InsDate")> _
    Public Property InsDate() As Date?
      Get
        Dim Value As Object = MyBase.CurrentRow("InsDate")
        If Value Is DBNull.Value Then _
          Return Nothing

        Return CDate(Value)
      End Get
      Set(ByVal Value As Date?)
        If Value.HasValue Then
          MyBase.CurrentRow("InsDate") = Value.Value
        Else
          MyBase.CurrentRow("InsDate") = DBNull.Value
        End If
      End Set
    End Property
    ''' <summary>
    ''' Same empty-to-DBNull mapping as InsUser.
    ''' </summary>
    <BusinessFieldDisplayInEditor(), Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("UpdUser")> _
    Public Property UpdUser() As String
      Get
        Dim Value As Object = MyBase.CurrentRow("UpdUser")
        If Value Is DBNull.Value Then _
          Return String.Empty

        Return CStr(Value)
      End Get
      Set(ByVal Value As String)
        If Value <> String.Empty Then
          MyBase.CurrentRow("UpdUser") = Value
        Else
          MyBase.CurrentRow("UpdUser") = DBNull.Value
        End If
      End Set
    End Property
    ''' <summary>
    ''' Same nullable mapping as InsDate.
    ''' </summary>
    <BusinessFieldDisplayInEditor(), Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("UpdDate")> _
    Public Property UpdDate() As Date?
      Get
        Dim Value As Object = MyBase.CurrentRow("UpdDate")
        If Value Is DBNull.Value Then _
          Return Nothing

        Return CDate(Value)
      End Get
      Set(ByVal Value As Date?)
        If Value.HasValue Then
          MyBase.CurrentRow("UpdDate") = Value.Value
        Else
          MyBase.CurrentRow("UpdDate") = DBNull.Value
        End If
      End Set
    End Property
#End Region
#Region "Business Layer Interface"
    ''' <summary>
    ''' Tells the base which enum names this object's fields, so it can turn enum values such as
    ''' those passed to AddBrokenRule into field names.
    ''' </summary>
    Public Overrides Function GetFieldEnumType() As Type
      Return GetType(AccountGroupBOFieldNames)
    End Function
    ''' <summary>
    ''' Builds arguments typed to this object's enum; this is what lets the DirectCast in
    ''' OnCheckFieldSecurity succeed.
    ''' </summary>
    Protected Overrides Function CreateNewFieldSecurityEventArgs(ByVal Field As [Enum], ByVal CustomField As String, ByVal PermissionKey As String, ByVal Perm As PermissionInfo) As CheckFieldSecurityEventArgsBase
      Return New CheckFieldSecurityEventArgs(Of AccountGroupBOFieldNames)(Field, CustomField, PermissionKey, Perm)
    End Function

#End Region
#Region "Custom Business Layer Interface"
    ''' <summary>
    ''' Enumerated values representing the Fields of this BusinessLayer
    ''' </summary>
    Public Enum AccountGroupBOFieldNames As Integer
            ''' <summary>
            ''' Values run from 0 (AccountGroup) to 8 (CUSTOM_FIELD) in declaration order; the first
            ''' eight follow the column order, and CUSTOM_FIELD stands for a field that is not a
            ''' table column.
            ''' </summary>
            AccountGroup
            Description
            Input
            Output
            InsUser
            InsDate
            UpdUser
            UpdDate
            CUSTOM_FIELD
    End Enum
#End Region
    ''' <summary>
    ''' Exposes field security checks to handlers with the enum-typed argument rather than the base
    ''' argument type.
    ''' </summary>
    Public Event CheckFieldSecurity(ByVal sender As Object, ByVal e As CheckFieldSecurityEventArgs(Of AccountGroupBOFieldNames))
    ''' <summary>
    ''' The cast raises an InvalidCastException if the arguments were not built by
    ''' CreateNewFieldSecurityEventArgs.
    ''' </summary>
    Protected Overrides Sub OnCheckFieldSecurity(ByVal e As CheckFieldSecurityEventArgsBase)
      RaiseEvent CheckFieldSecurity(Me, DirectCast(e, CheckFieldSecurityEventArgs(Of AccountGroupBOFieldNames)))
    End Sub

#Region "Property Descriptors"
    ''' <summary>
    ''' Shared across all instances, so it records evaluation for the type as a whole, not per
    ''' object.
    ''' </summary>
    Private Shared m_AreCustomDescriptorsEvaluated As Boolean = False
    Protected Overrides ReadOnly Property AreCustomDescriptorsEvaluated() As Boolean
      Get
        ' Reading this property changes it: the first read from any instance returns False and
        ' sets the flag, and every later read returns True.
        Dim ret As Boolean = m_AreCustomDescriptorsEvaluated
        m_AreCustomDescriptorsEvaluated = True
        Return ret
      End Get
    End Property

    ''' <summary>
    ''' Returns the shared descriptor dictionary filled in the shared constructor.
    ''' </summary>
    Protected Overrides ReadOnly Property PropertyDescriptors() As PropertyDescriptorDictionary
      Get
        Return m_PropDescriptors
      End Get
    End Property
    ''' <summary>
    ''' Property descriptor that reads and writes one field of an AccountGroupBO through its typed
    ''' property, chosen by the enum value given at construction.
    ''' </summary>
    Private Class AccountGroupFieldDescriptor
      Inherits FieldPropertyDescriptor(Of AccountGroupBOFieldNames)
      ''' <summary>
      ''' Shared by every descriptor, since all of them describe AccountGroupBO.
      ''' </summary>
      Private Shared m_ComponentType As Type = GetType(AccountGroupBO)
      Public Sub New(ByVal field As AccountGroupBOFieldNames, ByVal propType As Type)
        MyBase.New(field, propType)
      End Sub

#Region "Standard Values"
      ''' <summary>
      ''' The component must be an AccountGroupBO or DirectCast raises an InvalidCastException.
      ''' CUSTOM_FIELD matches no case and falls through to the exception. For the two dates, a
      ''' Date? with no value boxes to Nothing.
      ''' </summary>
      Public Overrides Function GetValue(ByVal component As Object) As Object
        Select Case Field
          Case AccountGroupBOFieldNames.AccountGroup
            Return DirectCast(component, AccountGroupBO).AccountGroup
          Case AccountGroupBOFieldNames.Description
            Return DirectCast(component, AccountGroupBO).Description
          Case AccountGroupBOFieldNames.Input
            Return DirectCast(component, AccountGroupBO).Input
          Case AccountGroupBOFieldNames.Output
            Return DirectCast(component, AccountGroupBO).Output
          Case AccountGroupBOFieldNames.InsUser
            Return DirectCast(component, AccountGroupBO).InsUser
          Case AccountGroupBOFieldNames.InsDate
            Return DirectCast(component, AccountGroupBO).InsDate
          Case AccountGroupBOFieldNames.UpdUser
            Return DirectCast(component, AccountGroupBO).UpdUser
          Case AccountGroupBOFieldNames.UpdDate
            Return DirectCast(component, AccountGroupBO).UpdDate
        End Select
        Throw New BusinessLayerException("GeneralInvalidOperation")
      End Function
      ''' <summary>
      ''' Conversions follow each property's type. CBool(Nothing) gives False, and a Nothing string
      ''' ends up stored as DBNull through the user setters. A boxed Date unboxes to a Date? with a
      ''' value, while Nothing gives one without, which stores DBNull.
      ''' </summary>
      Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
        Select Case Field
          Case AccountGroupBOFieldNames.AccountGroup
            DirectCast(component, AccountGroupBO).AccountGroup = CStr(value)
          Case AccountGroupBOFieldNames.Description
            DirectCast(component, AccountGroupBO).Description = CStr(value)
          Case AccountGroupBOFieldNames.Input
            DirectCast(component, AccountGroupBO).Input = CBool(value)
          Case AccountGroupBOFieldNames.Output
            DirectCast(component, AccountGroupBO).Output = CBool(value)
          Case AccountGroupBOFieldNames.InsUser
            DirectCast(component, AccountGroupBO).InsUser = CStr(value)
          Case AccountGroupBOFieldNames.InsDate
            DirectCast(component, AccountGroupBO).InsDate = DirectCast(value, Date?)
          Case AccountGroupBOFieldNames.UpdUser
            DirectCast(component, AccountGroupBO).UpdUser = CStr(value)
          Case AccountGroupBOFieldNames.UpdDate
            DirectCast(component, AccountGroupBO).UpdDate = DirectCast(value, Date?)
          Case Else
            Throw New BusinessLayerException("GeneralInvalidOperation")
        End Select
      End Sub
#End Region
      ''' <summary>
      ''' Reports AccountGroupBO as the owning type, matching the casts in GetValue and SetValue.
      ''' </summary>
      Public Overrides ReadOnly Property ComponentType() As System.Type
        Get
          Return m_ComponentType
        End Get
      End Property
    End Class
#End Region

#Region "Methods"
#End Region

  End Class
