Imports MicroFour.StrataFrame.Business
Imports MicroFour.StrataFrame.Security

Imports System.ComponentModel
Imports System.Resources.ResourceManager
Imports MicroFour.StrataFrame.UI.Windows.Forms
Imports FenlaBex.Base

''' <summary>
''' Represents a single SettingsBO object.
''' </summary>
<Serializable()> _
Public Class SettingsBO
	Inherits MicroFour.StrataFrame.Business.BusinessLayer

#Region " BusinessLayer Code "

	Private components As System.ComponentModel.IContainer

	''' <summary>
	''' This enumeration must have the same name as the Business Object,
	''' with the suffix "FieldNames".
	''' It is also very important that this enumeration is kept in the same order
	''' as the fields in the database - this is very important for custom
	''' fields to work.
	''' </summary>
	''' <remarks></remarks>
	Public Enum SettingsBOFieldNames As Integer
		''' <summary>
		''' The values must follow the column order of the Settings table, because custom fields are
		''' resolved by position. Inserting a member in the middle shifts every later number.
		''' </summary>
		ID = 0
		CompanyName = 1
		ABN = 2
		ACN = 3
		DefaultAccTypeExpense = 4
		DefaultAccTypeIncome = 5
		DefaultTaxCode = 6
		DefaultAccInvoice = 7
		CompanyStreet = 8
		CompanyCity = 9
		CompanyState = 10
		CompanyPostCode = 11
		CompanyCountry = 12
		''' <summary>
		''' One past the last real column (12). It has an entry in _fEnums only, with no descriptor,
		''' DB type, length or table column, so GetValue and SetValue reject it through Case Else.
		''' </summary>
		CUSTOM_FIELD = 13
	End Enum

	''' <summary>
	''' Fills the shared field metadata collections.
	''' </summary>
	Shared Sub New()
		' VB runs the shared field initializers before this body, so the dictionaries declared
		' further down already exist here. Dictionary.Add throws on a duplicate key, so listing a
		' field twice fails the type's initialisation.
		_propDescs.Add("ID", New SettingsBOFieldPropertyDescriptor(SettingsBOFieldNames.ID, GetType(System.Int32)))
		_propDescs.Add("CompanyName", New SettingsBOFieldPropertyDescriptor(SettingsBOFieldNames.CompanyName, GetType(System.String)))
		_propDescs.Add("ABN", New SettingsBOFieldPropertyDescriptor(SettingsBOFieldNames.ABN, GetType(System.String)))
		_propDescs.Add("ACN", New SettingsBOFieldPropertyDescriptor(SettingsBOFieldNames.ACN, GetType(System.String)))
		_propDescs.Add("DefaultAccTypeExpense", New SettingsBOFieldPropertyDescriptor(SettingsBOFieldNames.DefaultAccTypeExpense, GetType(System.String)))
		_propDescs.Add("DefaultAccTypeIncome", New SettingsBOFieldPropertyDescriptor(SettingsBOFieldNames.DefaultAccTypeIncome, GetType(System.String)))
		_propDescs.Add("DefaultTaxCode", New SettingsBOFieldPropertyDescriptor(SettingsBOFieldNames.DefaultTaxCode, GetType(System.String)))
		_propDescs.Add("DefaultAccInvoice", New SettingsBOFieldPropertyDescriptor(SettingsBOFieldNames.DefaultAccInvoice, GetType(System.String)))
		_propDescs.Add("CompanyStreet", New SettingsBOFieldPropertyDescriptor(SettingsBOFieldNames.CompanyStreet, GetType(System.String)))
		_propDescs.Add("CompanyCity", New SettingsBOFieldPropertyDescriptor(SettingsBOFieldNames.CompanyCity, GetType(System.String)))
		_propDescs.Add("CompanyState", New SettingsBOFieldPropertyDescriptor(SettingsBOFieldNames.CompanyState, GetType(System.String)))
		_propDescs.Add("CompanyPostCode", New SettingsBOFieldPropertyDescriptor(SettingsBOFieldNames.CompanyPostCode, GetType(System.String)))
		_propDescs.Add("CompanyCountry", New SettingsBOFieldPropertyDescriptor(SettingsBOFieldNames.CompanyCountry, GetType(System.String)))

		' The same thirteen names must appear in AllFieldNames, _fList, CreateTableSchema, these
		' dictionaries, the enum, and GetValue and SetValue. A column added in one place only is
		' invisible to, or breaks, the others.
		_fDbTypes.Add("ID", System.Data.DbType.Int32)
		_fDbTypes.Add("CompanyName", System.Data.DbType.String)
		_fDbTypes.Add("ABN", System.Data.DbType.String)
		_fDbTypes.Add("ACN", System.Data.DbType.String)
		_fDbTypes.Add("DefaultAccTypeExpense", System.Data.DbType.String)
		_fDbTypes.Add("DefaultAccTypeIncome", System.Data.DbType.String)
		_fDbTypes.Add("DefaultTaxCode", System.Data.DbType.String)
		_fDbTypes.Add("DefaultAccInvoice", System.Data.DbType.String)
		_fDbTypes.Add("CompanyStreet", System.Data.DbType.String)
		_fDbTypes.Add("CompanyCity", System.Data.DbType.String)
		_fDbTypes.Add("CompanyState", System.Data.DbType.String)
		_fDbTypes.Add("CompanyPostCode", System.Data.DbType.String)
		_fDbTypes.Add("CompanyCountry", System.Data.DbType.String)

		_fEnums.Add("ID", SettingsBOFieldNames.ID)
		_fEnums.Add("CompanyName", SettingsBOFieldNames.CompanyName)
		_fEnums.Add("ABN", SettingsBOFieldNames.ABN)
		_fEnums.Add("ACN", SettingsBOFieldNames.ACN)
		_fEnums.Add("DefaultAccTypeExpense", SettingsBOFieldNames.DefaultAccTypeExpense)
		_fEnums.Add("DefaultAccTypeIncome", SettingsBOFieldNames.DefaultAccTypeIncome)
		_fEnums.Add("DefaultTaxCode", SettingsBOFieldNames.DefaultTaxCode)
		_fEnums.Add("DefaultAccInvoice", SettingsBOFieldNames.DefaultAccInvoice)
		_fEnums.Add("CompanyStreet", SettingsBOFieldNames.CompanyStreet)
		_fEnums.Add("CompanyCity", SettingsBOFieldNames.CompanyCity)
		_fEnums.Add("CompanyState", SettingsBOFieldNames.CompanyState)
		_fEnums.Add("CompanyPostCode", SettingsBOFieldNames.CompanyPostCode)
		_fEnums.Add("CompanyCountry", SettingsBOFieldNames.CompanyCountry)
		_fEnums.Add("CUSTOM_FIELD", SettingsBOFieldNames.CUSTOM_FIELD)

		' ID is an Int32 with no character length, hence 0. Each string field allows up to 100
		' characters.
		_fLengths.Add("ID", 0)
		_fLengths.Add("CompanyName", 100)
		_fLengths.Add("ABN", 100)
		_fLengths.Add("ACN", 100)
		_fLengths.Add("DefaultAccTypeExpense", 100)
		_fLengths.Add("DefaultAccTypeIncome", 100)
		_fLengths.Add("DefaultTaxCode", 100)
		_fLengths.Add("DefaultAccInvoice", 100)
		_fLengths.Add("CompanyStreet", 100)
		_fLengths.Add("CompanyCity", 100)
		_fLengths.Add("CompanyState", 100)
		_fLengths.Add("CompanyPostCode", 100)
		_fLengths.Add("CompanyCountry", 100)

		' Every string field shares the code used for CompanyName, and ID has its own. Keep a new
		' string column on the same code as its siblings.
		_fNativeDbTypes.Add("ID", 3)
		_fNativeDbTypes.Add("CompanyName", 203)
		_fNativeDbTypes.Add("ABN", 203)
		_fNativeDbTypes.Add("ACN", 203)
		_fNativeDbTypes.Add("DefaultAccTypeExpense", 203)
		_fNativeDbTypes.Add("DefaultAccTypeIncome", 203)
		_fNativeDbTypes.Add("DefaultTaxCode", 203)
		_fNativeDbTypes.Add("DefaultAccInvoice", 203)
		_fNativeDbTypes.Add("CompanyStreet", 203)
		_fNativeDbTypes.Add("CompanyCity", 203)
		_fNativeDbTypes.Add("CompanyState", 203)
		_fNativeDbTypes.Add("CompanyPostCode", 203)
		_fNativeDbTypes.Add("CompanyCountry", 203)
	End Sub

	''' <summary>
	''' Creates a new instance of the business object.
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> _
	Public Sub New()
		' This call is required by the Component Designer.
		InitializeComponent()

		' Each constructor calls this exactly once. A second call would attach CheckRules and
		' Defaults twice, and both would then run twice per event.
		InitializeBusinessObject()
	End Sub

	''' <summary>
	''' Creates a new instance of the business object and adds it to the given container.
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> _
	Public Sub New(ByVal Container As System.ComponentModel.IContainer)

		' The component is registered with the container after the base is built, so disposing the
		' container disposes this object too. A null Container throws here.
		MyBase.New()

		'Required for Windows Forms Designer support
		Container.Add(Me)

		InitializeComponent()

		InitializeBusinessObject()
	End Sub

	''' <summary>
	''' Constructor used for de-serializing
	''' </summary>
	Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
				  ByVal context As System.Runtime.Serialization.StreamingContext)
		' Event handlers are attached again after deserialization so a restored object checks
		' rules and sets defaults the same way a new one does.
		MyBase.New(info, context)

		InitializeComponent()

		InitializeBusinessObject()
	End Sub

	'Component overrides dispose to clean up component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		' When disposing is False the call comes from finalization, and other managed objects must
		' not be touched.
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Component Designer.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Private Sub InitializeComponent()

		PrimaryKeyIsAutoIncremented = False

	End Sub

	''' <summary>
	''' Hide RequiredFields from the designer.
	''' </summary>
	<System.ComponentModel.Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public Overrides Property RequiredFields() As RequiredFieldsCollection
		Get
			' These two overrides exist only to carry the attributes that keep the property off
			' the designer and out of generated designer code.
			Return MyBase.RequiredFields
		End Get
		Set(ByVal value As RequiredFieldsCollection)
			MyBase.RequiredFields = value
		End Set
	End Property

	''' <summary>
	''' Hide ParentRelationship from the designer.
	''' </summary>
	<System.ComponentModel.Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public Overrides Property ParentRelationship() As IBusinessParentRelationship
		Get
			Return MyBase.ParentRelationship
		End Get
		Set(ByVal Value As IBusinessParentRelationship)
			MyBase.ParentRelationship = Value
		End Set
	End Property

	''' <summary>
	''' Comma-separated list of all field names.
	''' </summary>
	Protected Overrides ReadOnly Property AllFieldNames() As String
		Get
			' The list is comma-separated with no spaces and in enum order. It must name exactly
			' the columns returned by CreateTableSchema.
			Return "ID,CompanyName,ABN,ACN,DefaultAccTypeExpense,DefaultAccTypeIncome,DefaultTaxCode,DefaultAccInvoice,CompanyStreet,CompanyCity,CompanyState,CompanyPostCode,CompanyCountry"
		End Get
	End Property

	''' <summary>
	''' The key of the database connection used by this business object.
	''' </summary>
	Public Overrides ReadOnly Property Database() As String
		Get
			' This key must match the key a data source was registered under, or no connection is
			' found.
			Return "FenlaBex"
		End Get
	End Property

	''' <summary>
	''' Single-element array of strings containing the Primary Key field names.
	''' </summary>
	Public Overrides ReadOnly Property PrimaryKeyFields() As String()
		Get
			Return _pkFields
		End Get
	End Property
	''' <summary>
	''' One shared array is returned to every instance, so callers must not change its contents.
	''' </summary>
	Private Shared _pkFields As String() = New String() {"ID"}

	''' <summary>
	''' The name of the table in the database.
	''' </summary>
	Public Overrides ReadOnly Property TableName() As String
		Get
			Return "Settings"
		End Get
	End Property

	''' <summary>
	''' The schema of the table in the database.
	''' </summary>
	Public Overrides ReadOnly Property TableSchema() As String
		Get
			Return "dbo"
		End Get
	End Property

	''' <summary>
	''' This function returns an array of System.Data.DataColumn.  
	''' Mostly, the code is machine generated.  You should not need 
	''' to modify this table.
	''' </summary>
	Protected Overrides Function CreateTableSchema() As System.Data.DataColumn()
		' VB gives the upper bound, so this array holds 13 columns, numbered 0 to 12.
		Dim cols(12) As System.Data.DataColumn

		cols(0) = New System.Data.DataColumn("ID", GetType(System.Int32))
		cols(1) = New System.Data.DataColumn("CompanyName", GetType(System.String))
		cols(2) = New System.Data.DataColumn("ABN", GetType(System.String))
		cols(3) = New System.Data.DataColumn("ACN", GetType(System.String))
		cols(4) = New System.Data.DataColumn("DefaultAccTypeExpense", GetType(System.String))
		cols(5) = New System.Data.DataColumn("DefaultAccTypeIncome", GetType(System.String))
		cols(6) = New System.Data.DataColumn("DefaultTaxCode", GetType(System.String))
		cols(7) = New System.Data.DataColumn("DefaultAccInvoice", GetType(System.String))
		cols(8) = New System.Data.DataColumn("CompanyStreet", GetType(System.String))
		cols(9) = New System.Data.DataColumn("CompanyCity", GetType(System.String))
		cols(10) = New System.Data.DataColumn("CompanyState", GetType(System.String))
		cols(11) = New System.Data.DataColumn("CompanyPostCode", GetType(System.String))
		cols(12) = New System.Data.DataColumn("CompanyCountry", GetType(System.String))

		Return cols
	End Function

	''' <summary>
	''' Adds a value to the object's BrokenRulesCollection.
	''' </summary>
	''' <param name="Field">The field for which the error is added.</param>
	''' <param name="ErrorMessage">The error message.</param>
	Protected Overloads Sub AddBrokenRule(ByVal Field As SettingsBOFieldNames, ByVal ErrorMessage As String)
		' This overload lets rules pass a SettingsBOFieldNames member instead of a string, which a
		' renamed field turns into a compile error.
		MyBase.AddBrokenRule(Field, ErrorMessage)
	End Sub
	''' <summary>
	''' Adds a value to the object's BrokenRulesCollection.
	''' </summary>
	''' <param name="FieldName">The field for which the error is added.</param>
	''' <param name="ErrorMessage">The error message.</param>
	Protected Overloads Sub AddBrokenRule(ByVal FieldName As String, ByVal ErrorMessage As String)
		MyBase.AddBrokenRule(FieldName, ErrorMessage)
	End Sub

	''' <summary>
	''' Adds a value to the object's BrokenRulesCollection, using a resource key for the message.
	''' </summary>
	''' <param name="Field">The field for which the error is added.</param>
	''' <param name="ErrorMessageKey">The key in a resource file.</param>
	Protected Overloads Sub AddBrokenRuleByKey(ByVal Field As SettingsBOFieldNames, ByVal ErrorMessageKey As String)
		MyBase.AddBrokenRuleByKey(Field, ErrorMessageKey)
	End Sub

	''' <summary>
	''' Adds a value to the object's BrokenRulesCollection, using a resource key for the message.
	''' </summary>
	''' <param name="FieldName">The field for which the error is added.</param>
	''' <param name="ErrorMessageKey">The key in a resource file.</param>
	Protected Overloads Sub AddBrokenRuleByKey(ByVal FieldName As String, ByVal ErrorMessageKey As String)
		MyBase.AddBrokenRuleByKey(FieldName, ErrorMessageKey)
	End Sub

	''' <summary>
	''' Gives the Business and UI classes a list of each field.
	''' </summary>
	Public Overrides ReadOnly Property AllFieldsList() As System.Collections.Generic.List(Of String)
		Get
			' The shared list is handed out directly. Changing it changes the field list for every
			' SettingsBO.
			Return _fList
		End Get
	End Property
	Private Shared _fList As List(Of String) = _
		New List(Of String)( _
			New String() {"ID", _
						  "CompanyName", _
						  "ABN", _
						  "ACN", _
						  "DefaultAccTypeExpense", _
						  "DefaultAccTypeIncome", _
						  "DefaultTaxCode", _
						  "DefaultAccInvoice", _
						  "CompanyStreet", _
						  "CompanyCity", _
						  "CompanyState", _
						  "CompanyPostCode", _
						  "CompanyCountry" _
						 } _
		)

	''' <summary>
	''' Gives the Business and UI classes the database types for each field.
	''' </summary>
	Public Overrides ReadOnly Property FieldDbTypes() As Generic.Dictionary(Of String, System.Data.DbType)
		Get
			Return _fDbTypes
		End Get
	End Property
	''' <summary>
	''' The capacity only sizes the initial buckets. Adding a fourteenth entry still works.
	''' </summary>
	Private Shared _fDbTypes As Dictionary(Of String, System.Data.DbType) = _
		New Dictionary(Of String, System.Data.DbType)(13)

	''' <summary>
	''' Gives the Business and UI classes the SettingsBOFieldNames Enumeration.
	''' </summary>
	Public Overrides ReadOnly Property FieldEnums() As BusinessLayerFieldEnumDictionary
		Get
			Return _fEnums
		End Get
	End Property
	''' <summary>
	''' It has room for 14 entries because CUSTOM_FIELD is included alongside the 13 columns.
	''' </summary>
	Private Shared _fEnums As BusinessLayerFieldEnumDictionary = _
		New BusinessLayerFieldEnumDictionary(14)

	''' <summary>
	''' Lists lengths for each field from the database.
	''' </summary>
	Public Overrides ReadOnly Property FieldLengths() As Generic.Dictionary(Of String, Integer)
		Get
			Return _fLengths
		End Get
	End Property
	Private Shared _fLengths As Dictionary(Of String, Integer) = _
		New Dictionary(Of String, Integer)(13)

	''' <summary>
	''' Integers indicating the native database type of the field.
	''' </summary>
	Public Overrides ReadOnly Property FieldNativeDbTypes() As Generic.Dictionary(Of String, Integer)
		Get
			Return _fNativeDbTypes
		End Get
	End Property
	Private Shared _fNativeDbTypes As Dictionary(Of String, Integer) = _
		New Dictionary(Of String, Integer)(13)

	''' <summary>
	''' Lists permission keys for each field.
	''' </summary>
	Public Overrides ReadOnly Property FieldPermissionKeys() As Generic.Dictionary(Of String, String)
		Get
			Return _fPerms
		End Get
	End Property
	Private Shared _fPerms As Dictionary(Of String, String) = _
		New Dictionary(Of String, String)(13)

	''' <summary>
	''' Not for user code - this is how the UI gets data from the Business Object.
	''' </summary>
	<BusinessFieldDisplayInEditor(), System.ComponentModel.Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), System.ComponentModel.Description("ID")> _
	Public Property ID() As System.Int32
		Get
			' ID has no DBNull mapping, unlike the string fields. The cast throws if the column
			' holds DBNull.
			Return CType(CurrentRow("ID"), System.Int32)
		End Get
		Set(ByVal Value As System.Int32)
			CurrentRow("ID") = Value
		End Set
	End Property

	''' <summary>
	''' Not for user code - this is how the UI gets data from the Business Object.
	''' </summary>
	<BusinessFieldDisplayInEditor(), System.ComponentModel.Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), System.ComponentModel.Description("CompanyName")> _
	Public Property CompanyName() As System.String
		Get
			' Strings round-trip between empty and null: DBNull reads back as String.Empty, and
			' the setter stores String.Empty as DBNull.
			Dim value As Object = CurrentRow("CompanyName")
			If value Is DBNull.Value Then Return String.Empty
			Return CType(value, System.String)
		End Get
		Set(ByVal Value As System.String)
			' In VB, Nothing compares equal to String.Empty, so assigning Nothing also stores
			' DBNull rather than a null reference.
			If Value <> String.Empty Then CurrentRow("CompanyName") = Value Else CurrentRow("CompanyName") = DBNull.Value
		End Set
	End Property

	''' <summary>
	''' Not for user code - this is how the UI gets data from the Business Object.
	''' </summary>
	<BusinessFieldDisplayInEditor(), System.ComponentModel.Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), System.ComponentModel.Description("ABN")> _
	Public Property ABN() As System.String
		Get
			Dim value As Object = CurrentRow("ABN")
			If value Is DBNull.Value Then Return String.Empty
			Return CType(value, System.String)
		End Get
		Set(ByVal Value As System.String)
			If Value <> String.Empty Then CurrentRow("ABN") = Value Else CurrentRow("ABN") = DBNull.Value
		End Set
	End Property

	''' <summary>
	''' Not for user code - this is how the UI gets data from the Business Object.
	''' </summary>
	<BusinessFieldDisplayInEditor(), System.ComponentModel.Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), System.ComponentModel.Description("ACN")> _
	Public Property ACN() As System.String
		Get
			Dim value As Object = CurrentRow("ACN")
			If value Is DBNull.Value Then Return String.Empty
			Return CType(value, System.String)
		End Get
		Set(ByVal Value As System.String)
			If Value <> String.Empty Then CurrentRow("ACN") = Value Else CurrentRow("ACN") = DBNull.Value
		End Set
	End Property

	''' <summary>
	''' Not for user code - this is how the UI gets data from the Business Object.
	''' </summary>
	<BusinessFieldDisplayInEditor(), System.ComponentModel.Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), System.ComponentModel.Description("DefaultAccTypeExpense")> _
	Public Property DefaultAccTypeExpense() As System.String
		Get
			Dim value As Object = CurrentRow("DefaultAccTypeExpense")
			If value Is DBNull.Value Then Return String.Empty
			Return CType(value, System.String)
		End Get
		Set(ByVal Value As System.String)
			If Value <> String.Empty Then CurrentRow("DefaultAccTypeExpense") = Value Else CurrentRow("DefaultAccTypeExpense") = DBNull.Value
		End Set
	End Property

	''' <summary>
	''' Not for user code - this is how the UI gets data from the Business Object.
	''' </summary>
	<BusinessFieldDisplayInEditor(), System.ComponentModel.Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), System.ComponentModel.Description("DefaultAccTypeIncome")> _
	Public Property DefaultAccTypeIncome() As System.String
		Get
			Dim value As Object = CurrentRow("DefaultAccTypeIncome")
			If value Is DBNull.Value Then Return String.Empty
			Return CType(value, System.String)
		End Get
		Set(ByVal Value As System.String)
			If Value <> String.Empty Then CurrentRow("DefaultAccTypeIncome") = Value Else CurrentRow("DefaultAccTypeIncome") = DBNull.Value
		End Set
	End Property

	''' <summary>
	''' Not for user code - this is how the UI gets data from the Business Object.
	''' </summary>
	<BusinessFieldDisplayInEditor(), System.ComponentModel.Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), System.ComponentModel.Description("DefaultTaxCode")> _
	Public Property DefaultTaxCode() As System.String
		Get
			Dim value As Object = CurrentRow("DefaultTaxCode")
			If value Is DBNull.Value Then Return String.Empty
			Return CType(value, System.String)
		End Get
		Set(ByVal Value As System.String)
			If Value <> String.Empty Then CurrentRow("DefaultTaxCode") = Value Else CurrentRow("DefaultTaxCode") = DBNull.Value
		End Set
	End Property

	''' <summary>
	''' Not for user code - this is how the UI gets data from the Business Object.
	''' </summary>
	<BusinessFieldDisplayInEditor(), System.ComponentModel.Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), System.ComponentModel.Description("DefaultAccInvoice")> _
	Public Property DefaultAccInvoice() As System.String
		Get
			Dim value As Object = CurrentRow("DefaultAccInvoice")
			If value Is DBNull.Value Then Return String.Empty
			Return CType(value, System.String)
		End Get
		Set(ByVal Value As System.String)
			If Value <> String.Empty Then CurrentRow("DefaultAccInvoice") = Value Else CurrentRow("DefaultAccInvoice") = DBNull.Value
		End Set
	End Property

	''' <summary>
	''' Not for user code - this is how the UI gets data from the Business Object.
	''' </summary>
	<BusinessFieldDisplayInEditor(), System.ComponentModel.Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), System.ComponentModel.Description("CompanyStreet")> _
	Public Property CompanyStreet() As System.String
		Get
			Dim value As Object = CurrentRow("CompanyStreet")
			If value Is DBNull.Value Then Return String.Empty
			Return CType(value, System.String)
		End Get
		Set(ByVal Value As System.String)
			If Value <> String.Empty Then CurrentRow("CompanyStreet") = Value Else CurrentRow("CompanyStreet") = DBNull.Value
		End Set
	End Property

	''' <summary>
	''' Not for user code - this is how the UI gets data from the Business Object.
	''' </summary>
	<BusinessFieldDisplayInEditor(), System.ComponentModel.Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), System.ComponentModel.Description("CompanyCity")> _
	Public Property CompanyCity() As System.String
		Get
			Dim value As Object = CurrentRow("CompanyCity")
			If value Is DBNull.Value Then Return String.Empty
			Return CType(value, System.String)
		End Get
		Set(ByVal Value As System.String)
			If Value <> String.Empty Then CurrentRow("CompanyCity") = Value Else CurrentRow("CompanyCity") = DBNull.Value
		End Set
	End Property

	''' <summary>
	''' Not for user code - this is how the UI gets data from the Business Object.
	''' </summary>
	<BusinessFieldDisplayInEditor(), System.ComponentModel.Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), System.ComponentModel.Description("CompanyState")> _
	Public Property CompanyState() As System.String
		Get
			Dim value As Object = CurrentRow("CompanyState")
			If value Is DBNull.Value Then Return String.Empty
			Return CType(value, System.String)
		End Get
		Set(ByVal Value As System.String)
			If Value <> String.Empty Then CurrentRow("CompanyState") = Value Else CurrentRow("CompanyState") = DBNull.Value
		End Set
	End Property

	''' <summary>
	''' Not for user code - this is how the UI gets data from the Business Object.
	''' </summary>
	<BusinessFieldDisplayInEditor(), System.ComponentModel.Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), System.ComponentModel.Description("CompanyPostCode")> _
	Public Property CompanyPostCode() As System.String
		Get
			Dim value As Object = CurrentRow("CompanyPostCode")
			If value Is DBNull.Value Then Return String.Empty
			Return CType(value, System.String)
		End Get
		Set(ByVal Value As System.String)
			If Value <> String.Empty Then CurrentRow("CompanyPostCode") = Value Else CurrentRow("CompanyPostCode") = DBNull.Value
		End Set
	End Property

	''' <summary>
	''' Not for user code - this is how the UI gets data from the Business Object.
	''' </summary>
	<BusinessFieldDisplayInEditor(), System.ComponentModel.Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), System.ComponentModel.Description("CompanyCountry")> _
	Public Property CompanyCountry() As System.String
		Get
			Dim value As Object = CurrentRow("CompanyCountry")
			If value Is DBNull.Value Then Return String.Empty
			Return CType(value, System.String)
		End Get
		Set(ByVal Value As System.String)
			If Value <> String.Empty Then CurrentRow("CompanyCountry") = Value Else CurrentRow("CompanyCountry") = DBNull.Value
		End Set
	End Property

	''' <summary>
	''' This tells the framework which enum maps field names to positions for this object.
	''' </summary>
	Public Overrides Function GetFieldEnumType() As System.Type
		Return GetType(SettingsBOFieldNames)
	End Function

	Protected Overrides Function CreateNewFieldSecurityEventArgs(ByVal Field As System.Enum, ByVal CustomField As String, ByVal PermissionKey As String, ByVal Perm As PermissionInfo) As CheckFieldSecurityEventArgsBase
		' The arguments are built as the typed generic class, which is what lets
		' OnCheckFieldSecurity cast them back without failing.
		Return New CheckFieldSecurityEventArgs(Of SettingsBOFieldNames)(Field, CustomField, PermissionKey, Perm)
	End Function

	''' <summary>
	''' Like the CheckRules event, but for determining whether a specific
	''' field has security authorization to complete an action.  Provides
	''' both Read and Write security.
	''' </summary>
	Public Shadows Event CheckFieldSecurity(ByVal sender As Object, ByVal e As CheckFieldSecurityEventArgs(Of SettingsBOFieldNames))

	Protected Overrides Sub OnCheckFieldSecurity(ByVal e As CheckFieldSecurityEventArgsBase)
		' The cast succeeds only for arguments created by CreateNewFieldSecurityEventArgs. Any
		' other CheckFieldSecurityEventArgsBase throws InvalidCastException.
		RaiseEvent CheckFieldSecurity(Me, CType(e, CheckFieldSecurityEventArgs(Of SettingsBOFieldNames)))
	End Sub

	Protected Overrides ReadOnly Property AreCustomDescriptorsEvaluated() As Boolean
		Get
			' Returns a value indicating whether CustomDescriptors have
			' been previously created.
			Dim evaluated As Boolean = _customDescriptorsEvaluated

			' The flag is shared. Only the first read across all instances returns False, and
			' every later read returns True.
			_customDescriptorsEvaluated = True

			Return evaluated
		End Get
	End Property
	Private Shared _customDescriptorsEvaluated As Boolean = False

#End Region

	Protected Overrides ReadOnly Property PropertyDescriptors() As PropertyDescriptorDictionary
		Get
			Return _propDescs
		End Get
	End Property

	''' <summary>
	''' Filled once in Shared Sub New with one descriptor per column. CUSTOM_FIELD has no
	''' descriptor.
	''' </summary>
	Private Shared _propDescs As PropertyDescriptorDictionary = New PropertyDescriptorDictionary(18)
	''' <summary>
	''' Reads and writes fields through the typed properties, so data binding gets the same DBNull
	''' and empty-string mapping as code does.
	''' </summary>
	Private Class SettingsBOFieldPropertyDescriptor
		Inherits FieldPropertyDescriptor(Of SettingsBOFieldNames)

		Public Sub New(ByVal field As SettingsBOFieldNames, ByVal propertyType As System.Type)
			MyBase.New(field, propertyType)
		End Sub

		Public Overrides ReadOnly Property ComponentType() As System.Type
			Get
				' Descriptors apply only to SettingsBO. Passing another component type makes the
				' casts below throw InvalidCastException.
				Return GetType(SettingsBO)
			End Get
		End Property

		Public Overrides Function GetValue(ByVal component As Object) As Object
			' Each column needs a Case here and in SetValue. A field missing from either falls
			' through to the exception.
			Select Case Field
				Case SettingsBOFieldNames.ID
					Return CType(component, SettingsBO).ID
				Case SettingsBOFieldNames.CompanyName
					Return CType(component, SettingsBO).CompanyName
				Case SettingsBOFieldNames.ABN
					Return CType(component, SettingsBO).ABN
				Case SettingsBOFieldNames.ACN
					Return CType(component, SettingsBO).ACN
				Case SettingsBOFieldNames.DefaultAccTypeExpense
					Return CType(component, SettingsBO).DefaultAccTypeExpense
				Case SettingsBOFieldNames.DefaultAccTypeIncome
					Return CType(component, SettingsBO).DefaultAccTypeIncome
				Case SettingsBOFieldNames.DefaultTaxCode
					Return CType(component, SettingsBO).DefaultTaxCode
				Case SettingsBOFieldNames.DefaultAccInvoice
					Return CType(component, SettingsBO).DefaultAccInvoice
				Case SettingsBOFieldNames.CompanyStreet
					Return CType(component, SettingsBO).CompanyStreet
				Case SettingsBOFieldNames.CompanyCity
					Return CType(component, SettingsBO).CompanyCity
				Case SettingsBOFieldNames.CompanyState
					Return CType(component, SettingsBO).CompanyState
				Case SettingsBOFieldNames.CompanyPostCode
					Return CType(component, SettingsBO).CompanyPostCode
				Case SettingsBOFieldNames.CompanyCountry
					Return CType(component, SettingsBO).CompanyCountry

				Case Else
					Throw New BusinessLayerException("This field does not exist in the enumeration.")
			End Select
		End Function

		Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
			Select Case Field
				Case SettingsBOFieldNames.ID
					' VB conversion applies here, so a value that cannot convert to Int32 throws
					' before the row is touched.
					CType(component, SettingsBO).ID = CType(value, System.Int32)
				Case SettingsBOFieldNames.CompanyName
					' Null or empty input ends up as DBNull through the property setter.
					CType(component, SettingsBO).CompanyName = CType(value, System.String)
				Case SettingsBOFieldNames.ABN
					CType(component, SettingsBO).ABN = CType(value, System.String)
				Case SettingsBOFieldNames.ACN
					CType(component, SettingsBO).ACN = CType(value, System.String)
				Case SettingsBOFieldNames.DefaultAccTypeExpense
					CType(component, SettingsBO).DefaultAccTypeExpense = CType(value, System.String)
				Case SettingsBOFieldNames.DefaultAccTypeIncome
					CType(component, SettingsBO).DefaultAccTypeIncome = CType(value, System.String)
				Case SettingsBOFieldNames.DefaultTaxCode
					CType(component, SettingsBO).DefaultTaxCode = CType(value, System.String)
				Case SettingsBOFieldNames.DefaultAccInvoice
					CType(component, SettingsBO).DefaultAccInvoice = CType(value, System.String)
				Case SettingsBOFieldNames.CompanyStreet
					CType(component, SettingsBO).CompanyStreet = CType(value, System.String)
				Case SettingsBOFieldNames.CompanyCity
					CType(component, SettingsBO).CompanyCity = CType(value, System.String)
				Case SettingsBOFieldNames.CompanyState
					CType(component, SettingsBO).CompanyState = CType(value, System.String)
				Case SettingsBOFieldNames.CompanyPostCode
					CType(component, SettingsBO).CompanyPostCode = CType(value, System.String)
				Case SettingsBOFieldNames.CompanyCountry
					CType(component, SettingsBO).CompanyCountry = CType(value, System.String)

				Case Else
					Throw New BusinessLayerException("This field does not exist in the enumeration.")
			End Select
		End Sub
	End Class

	''' <summary>
	''' Wires the row checks and default values to this instance, and must run after the base object
	''' is constructed.
	''' </summary>
	Private Sub InitializeBusinessObject()
		AddHandler CheckRulesOnCurrentRow, AddressOf CheckRules
		AddHandler SetDefaultValues, AddressOf Defaults

	End Sub

	Public Sub FillAll()
		' Loads every row of the table, so the current row is whichever row comes first. If the
		' table is empty, no current row is loaded.
		FillDataTable("SELECT * FROM Settings")
	End Sub
	
	''' <summary>
	''' This handler adds no broken rules, so the current row always passes. New rules belong here,
	''' reported through the AddBrokenRule overloads.
	''' </summary>
	Private Sub CheckRules(ByVal e As CheckRulesEventArgs)

	End Sub


	''' <summary>
	''' No defaults are set, so a new row starts with ID unset and every string column empty.
	''' </summary>
	Private Sub Defaults()

	End Sub


End Class
