' Maps the three-column DatabaseControl table in the dbo schema onto a StrataFrame business
' object, exposing each column as a typed property that reads and writes the current row. The
' shared constructor builds the field metadata once, and the overriding properties hand those same
' shared collections to the base class for every instance. A nested property descriptor routes
' data-binding reads and writes through the typed properties, using the field enum declared at the
' end to choose the column. Every constructor calls InitializeComponent and then AddHandlers, so
' the rule-check and default-value events are attached however the object is created.
Imports MicroFour.StrataFrame.Business
Imports MicroFour.StrataFrame.Security
Imports MicroFour.StrataFrame.UI.Windows.Forms
Imports System.ComponentModel

<Serializable()> _
Public Class DatabaseControlBO
	Inherits BusinessLayer

	Private components As System.ComponentModel.IContainer

	''' <summary>
	''' Empty array returned by PrimaryKeyFields, so no column is reported as a key; shared by all
	''' instances.
	''' </summary>
	Private Shared _PrimaryKeyFields As String() = New String() {}
	Private Shared _FieldNames As List(Of String)
	Private Shared _FieldDbTypes As Dictionary(Of String, DbType)
	''' <summary>
	''' Holds four entries, one more than the other lookups, because CUSTOM_FIELD is included here
	''' but has no column.
	''' </summary>
	Private Shared _FieldEnums As BusinessLayerFieldEnumDictionary
	Private Shared _FieldLengths As Dictionary(Of String, Integer)
	''' <summary>
	''' Integer type codes per field, passed to the base class unchanged through FieldNativeDbTypes.
	''' </summary>
	Private Shared _FieldNativeDbTypes As Dictionary(Of String, Integer)
	Private Shared _FieldPermissionKeys As Dictionary(Of String, String)
	''' <summary>
	''' Flipped to True on the first read of AreCustomDescriptorsEvaluated and never reset.
	''' </summary>
	Private Shared _CustomDescriptorsEvaluated As Boolean = False
	''' <summary>
	''' Created with capacity 8, but the shared constructor adds only three descriptors.
	''' </summary>
	Private Shared _PropertyDescriptors As New PropertyDescriptorDictionary(8)

	''' <summary>
	''' Runs once per type before first use. Every key is an enum member's ToString, so the key
	''' strings are exactly the member names, for example "DatabaseVersion".
	''' </summary>
	Shared Sub New()
		_PropertyDescriptors.Add(DatabaseControlBOFieldNames.DatabaseVersion.ToString, New FieldDescriptor(DatabaseControlBOFieldNames.DatabaseVersion, GetType(Single)))
		_PropertyDescriptors.Add(DatabaseControlBOFieldNames.DatabaseVersionName.ToString, New FieldDescriptor(DatabaseControlBOFieldNames.DatabaseVersionName, GetType(String)))
		_PropertyDescriptors.Add(DatabaseControlBOFieldNames.ReleaseDate.ToString, New FieldDescriptor(DatabaseControlBOFieldNames.ReleaseDate, GetType(Date)))

		_FieldNames = New List(Of String)(3)
		_FieldNames.Add(DatabaseControlBOFieldNames.DatabaseVersion.ToString)
		_FieldNames.Add(DatabaseControlBOFieldNames.DatabaseVersionName.ToString)
		_FieldNames.Add(DatabaseControlBOFieldNames.ReleaseDate.ToString)

		_FieldDbTypes = New Dictionary(Of String, DbType)(3)
		_FieldDbTypes.Add(DatabaseControlBOFieldNames.DatabaseVersion.ToString, DbType.Single)
		_FieldDbTypes.Add(DatabaseControlBOFieldNames.DatabaseVersionName.ToString, DbType.String)
		_FieldDbTypes.Add(DatabaseControlBOFieldNames.ReleaseDate.ToString, DbType.DateTime)

		' Maps each field name string back to its enum value, including CUSTOM_FIELD.
		_FieldEnums = New BusinessLayerFieldEnumDictionary(4)
		_FieldEnums.Add(DatabaseControlBOFieldNames.DatabaseVersion.ToString, DatabaseControlBOFieldNames.DatabaseVersion)
		_FieldEnums.Add(DatabaseControlBOFieldNames.DatabaseVersionName.ToString, DatabaseControlBOFieldNames.DatabaseVersionName)
		_FieldEnums.Add(DatabaseControlBOFieldNames.ReleaseDate.ToString, DatabaseControlBOFieldNames.ReleaseDate)
		_FieldEnums.Add(DatabaseControlBOFieldNames.CUSTOM_FIELD.ToString, DatabaseControlBOFieldNames.CUSTOM_FIELD)

		_FieldLengths = New Dictionary(Of String, Integer)(3)
		_FieldLengths.Add(DatabaseControlBOFieldNames.DatabaseVersion.ToString, 0)
		' Only the string column gets a non-zero length (50); both other fields are registered
		' with 0.
		_FieldLengths.Add(DatabaseControlBOFieldNames.DatabaseVersionName.ToString, 50)
		_FieldLengths.Add(DatabaseControlBOFieldNames.ReleaseDate.ToString, 0)

		_FieldNativeDbTypes = New Dictionary(Of String, Integer)(3)
		_FieldNativeDbTypes.Add(DatabaseControlBOFieldNames.DatabaseVersion.ToString, 4)
		_FieldNativeDbTypes.Add(DatabaseControlBOFieldNames.DatabaseVersionName.ToString, 203)
		_FieldNativeDbTypes.Add(DatabaseControlBOFieldNames.ReleaseDate.ToString, 7)

		' Created empty rather than left as Nothing, so FieldPermissionKeys always returns a
		' usable dictionary with no keys.
		_FieldPermissionKeys = New Dictionary(Of String, String)(3)
	End Sub

	<System.Diagnostics.DebuggerNonUserCode()> _
	Public Sub New()
		MyBase.New()
		InitializeComponent()
		Me.AddHandlers()
	End Sub

	<System.Diagnostics.DebuggerNonUserCode()> _
	Public Sub New(ByVal Container As System.ComponentModel.IContainer)
		MyBase.New()
		' Registering with the container means disposing the container also disposes this object.
		Container.Add(Me)
		InitializeComponent()
		Me.AddHandlers()
	End Sub

	''' <summary>
	''' Serialization constructor; it attaches the handlers as well, so a deserialized instance is
	''' wired the same way as a new one.
	''' </summary>
	Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
		InitializeComponent()
		Me.AddHandlers()
	End Sub

	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		' Owned components are released only on an explicit dispose, not when called with
		' disposing False.
		If disposing Then
			If components IsNot Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	<System.Diagnostics.DebuggerNonUserCode()> _
	Private Sub InitializeComponent()
	End Sub

	''' <summary>
	''' Pure pass-through, overridden only to hide the property from designer serialization and the
	''' property grid.
	''' </summary>
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
	Public Overrides Property RequiredFields() As RequiredFieldsCollection
		Get
			Return MyBase.RequiredFields
		End Get
		Set(ByVal value As RequiredFieldsCollection)
			MyBase.RequiredFields = value
		End Set
	End Property

	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
	Public Overrides Property ParentRelationship() As IBusinessParentRelationship
		Get
			Return MyBase.ParentRelationship
		End Get
		Set(ByVal value As IBusinessParentRelationship)
			MyBase.ParentRelationship = value
		End Set
	End Property

	''' <summary>
	''' Comma-separated list that must keep the same names and order as _FieldNames and the enum.
	''' </summary>
	Protected Overrides ReadOnly Property AllFieldNames() As String
		Get
			Return "DatabaseVersion,DatabaseVersionName,ReleaseDate"
		End Get
	End Property

	''' <summary>
	''' Database, table and schema names the base class uses to address the stored table.
	''' </summary>
	Public Overrides ReadOnly Property Database() As String
		Get
			Return "FenlaBex"
		End Get
	End Property

	Public Overrides ReadOnly Property PrimaryKeyFields() As String()
		Get
			Return _PrimaryKeyFields
		End Get
	End Property

	Public Overrides ReadOnly Property TableName() As String
		Get
			Return "DatabaseControl"
		End Get
	End Property

	Public Overrides ReadOnly Property TableSchema() As String
		Get
			Return "dbo"
		End Get
	End Property

	''' <summary>
	''' Column types (Single, String, Date) must agree with the descriptor types and with
	''' _FieldDbTypes, or typed reads would not match the row data.
	''' </summary>
	Protected Overrides Function CreateTableSchema() As Data.DataColumn()
		Return New Data.DataColumn() {New Data.DataColumn(DatabaseControlBOFieldNames.DatabaseVersion.ToString, GetType(Single)), _
			New Data.DataColumn(DatabaseControlBOFieldNames.DatabaseVersionName.ToString, GetType(String)), _
			New Data.DataColumn(DatabaseControlBOFieldNames.ReleaseDate.ToString, GetType(Date))}
	End Function

	''' <summary>
	''' These overloads convert the field enum to [Enum] so the base method accepts it; the string
	''' overloads pass the name straight through.
	''' </summary>
	Protected Overloads Sub AddBrokenRule(ByVal Field As DatabaseControlBOFieldNames, ByVal ErrorMessage As String)
		MyBase.AddBrokenRule(CType(Field, [Enum]), ErrorMessage)
	End Sub
	Protected Overloads Sub AddBrokenRule(ByVal FieldName As String, ByVal ErrorMessage As String)
		MyBase.AddBrokenRule(FieldName, ErrorMessage)
	End Sub
	Protected Overloads Sub AddBrokenRuleByKey(ByVal Field As DatabaseControlBOFieldNames, ByVal ErrorMessageKey As String)
		MyBase.AddBrokenRuleByKey(CType(Field, [Enum]), ErrorMessageKey)
	End Sub
	Protected Overloads Sub AddBrokenRuleByKey(ByVal FieldName As String, ByVal ErrorMessageKey As String)
		MyBase.AddBrokenRuleByKey(FieldName, ErrorMessageKey)
	End Sub


	#Region "Field Names"
	''' <summary>
	''' Each getter in this region returns the same shared instance to every caller and every
	''' object.
	''' </summary>
	Public Overrides ReadOnly Property AllFieldsList() As System.Collections.Generic.List(Of String)
		Get
			Return _FieldNames
		End Get
	End Property
	Public Overrides ReadOnly Property FieldDbTypes() As System.Collections.Generic.Dictionary(Of String, System.Data.DbType)
		Get
			Return _FieldDbTypes
		End Get
	End Property
	Public Overrides ReadOnly Property FieldEnums() As BusinessLayerFieldEnumDictionary
		Get
			Return _FieldEnums
		End Get
	End Property
	Public Overrides ReadOnly Property FieldLengths() As System.Collections.Generic.Dictionary(Of String, Integer)
		Get
			Return _FieldLengths
		End Get
	End Property
	Public Overrides ReadOnly Property FieldNativeDbTypes() As System.Collections.Generic.Dictionary(Of String, Integer)
		Get
			Return _FieldNativeDbTypes
		End Get
	End Property
	Public Overrides ReadOnly Property FieldPermissionKeys() As System.Collections.Generic.Dictionary(Of String, String)
		Get
			Return _FieldPermissionKeys
		End Get
	End Property
	#End Region

	#Region "Properties"
	<BusinessFieldDisplayInEditor(), Description("DatabaseVersion"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
	Public Property DatabaseVersion() As Single
		Get
			' Unlike the other two properties there is no DBNull check here, so a null column
			' makes CSng throw InvalidCastException.
			Return CSng(Me.CurrentRow(DatabaseControlBOFieldNames.DatabaseVersion.ToString))
		End Get
		Set(ByVal Value As Single)
			Me.CurrentRow(DatabaseControlBOFieldNames.DatabaseVersion.ToString) = Value
		End Set
	End Property
	<Description("DatabaseVersionName"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False), BusinessFieldDisplayInEditor()> _
	Public Property DatabaseVersionName() As String
		Get
			Dim Temp As Object = Me.CurrentRow(DatabaseControlBOFieldNames.DatabaseVersionName.ToString)
			' DBNull reads as an empty string.
			If Temp Is System.DBNull.Value Then
				Return String.Empty
			Else
				Return CStr(Temp)
			End If
		End Get
		Set(ByVal Value As String)
			' In Visual Basic, Nothing compares equal to String.Empty, so both "" and Nothing are
			' stored as DBNull; a later read then returns "".
			If Value <> String.Empty Then
				Me.CurrentRow(DatabaseControlBOFieldNames.DatabaseVersionName.ToString) = Value
			Else
				Me.CurrentRow(DatabaseControlBOFieldNames.DatabaseVersionName.ToString) = System.DBNull.Value
			End If
		End Set
	End Property
	<Description("ReleaseDate"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False), BusinessFieldDisplayInEditor()> _
	Public Property ReleaseDate() As Date?
		Get
			Dim Temp As Object = Me.CurrentRow(DatabaseControlBOFieldNames.ReleaseDate.ToString)
			' A null column becomes an empty Date? rather than a default date.
			If Temp Is System.DBNull.Value Then
				Return Nothing
			Else
				Return New Date?(CDate(Temp))
			End If
		End Get
		Set(ByVal Value As Date?)
			' An empty Date? is written back as DBNull, so reading and writing round-trips a null
			' column unchanged.
			If Value.HasValue Then
				Me.CurrentRow(DatabaseControlBOFieldNames.ReleaseDate.ToString) = Value.Value
			Else
				Me.CurrentRow(DatabaseControlBOFieldNames.ReleaseDate.ToString) = System.DBNull.Value
			End If
		End Set
	End Property
	#End Region

	''' <summary>
	''' Tells the base class which enum type names this object's fields.
	''' </summary>
	Public Overrides Function GetFieldEnumType() As System.Type
		Return GetType(DatabaseControlBOFieldNames)
	End Function

	Protected Overrides Function CreateNewFieldSecurityEventArgs(ByVal Field As System.Enum, ByVal CustomField As String, ByVal PermissionKey As String, ByVal Perm As PermissionInfo) As CheckFieldSecurityEventArgsBase
		' Builds the generic args typed to this enum so that OnCheckFieldSecurity's DirectCast
		' succeeds.
		Return New CheckFieldSecurityEventArgs(Of DatabaseControlBOFieldNames)(Field, CustomField, PermissionKey, Perm)
	End Function

	Public Event CheckFieldSecurity As CheckFieldSecurityEventHandler

	Protected Overrides Sub OnCheckFieldSecurity(ByVal e As CheckFieldSecurityEventArgsBase)
		' DirectCast throws if e is not the generic args type for this enum.
		RaiseEvent CheckFieldSecurity(Me, DirectCast(e, CheckFieldSecurityEventArgs(Of DatabaseControlBOFieldNames)))
	End Sub

	Protected Overrides ReadOnly Property AreCustomDescriptorsEvaluated() As Boolean
		Get
			' Returns the previous value and then sets the flag, so only the first read across all
			' instances sees False; every later read sees True.
			Dim evaluated As Boolean = _CustomDescriptorsEvaluated
			_CustomDescriptorsEvaluated = True
			Return evaluated
		End Get
	End Property

	Protected Overrides ReadOnly Property PropertyDescriptors() As PropertyDescriptorDictionary
		Get
			Return _PropertyDescriptors
		End Get
	End Property

	''' <summary>
	''' Called from all three constructors; attaching twice would run each handler twice.
	''' </summary>
	Private Sub AddHandlers()
		AddHandler Me.CheckRulesOnCurrentRow, AddressOf Me.DatabaseControlBO_CheckRulesOnCurrentRow
		AddHandler Me.SetDefaultValues, AddressOf Me.DatabaseControlBO_SetDefaultValues
	End Sub

	Private Sub DatabaseControlBO_CheckRulesOnCurrentRow(ByVal e As CheckRulesEventArgs)
	End Sub

	Private Sub DatabaseControlBO_SetDefaultValues()
	End Sub

	''' <summary>
	''' Lets data binding and the property grid get and set fields by enum, going through the typed
	''' properties so their null handling applies.
	''' </summary>
	Private Class FieldDescriptor
		Inherits FieldPropertyDescriptor(Of DatabaseControlBOFieldNames)

		''' <summary>
		''' Reported through ComponentType, so every descriptor claims DatabaseControlBO as its
		''' owner.
		''' </summary>
		Private Shared _ComponentType As System.Type = GetType(DatabaseControlBO)

		Public Sub New(ByVal field As DatabaseControlBOFieldNames, ByVal propertyType As System.Type)
			MyBase.New(field, propertyType)
		End Sub

		Public Overrides Function GetValue(ByVal component As Object) As Object
			' The field picks the property; CUSTOM_FIELD and any other value reach Case Else and
			' throw.
			Select Case Me.Field
				Case DatabaseControlBOFieldNames.DatabaseVersion
					Return CType(component, DatabaseControlBO).DatabaseVersion
				Case DatabaseControlBOFieldNames.DatabaseVersionName
					Return CType(component, DatabaseControlBO).DatabaseVersionName
				Case DatabaseControlBOFieldNames.ReleaseDate
					' An empty Date? boxes to Nothing, so a bound null date reads as Nothing.
					Return CType(component, DatabaseControlBO).ReleaseDate
				Case Else
					Throw New BusinessLayerException("Invalid field for this property descriptor.")
			End Select
		End Function

		Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
			Select Case Me.Field
				Case DatabaseControlBOFieldNames.DatabaseVersion
					' CSng accepts numeric values and numeric strings; for example, "1.5" becomes
					' 1.5F.
					CType(component, DatabaseControlBO).DatabaseVersion = CSng(value)
				Case DatabaseControlBOFieldNames.DatabaseVersionName
					' CStr of Nothing gives Nothing, which the property setter stores as DBNull.
					CType(component, DatabaseControlBO).DatabaseVersionName = CStr(value)
				Case DatabaseControlBOFieldNames.ReleaseDate
					' DirectCast accepts a boxed Date or Nothing; any other value type throws.
					CType(component, DatabaseControlBO).ReleaseDate = DirectCast(value, Date?)
				Case Else
					Throw New BusinessLayerException("Invalid field for this property descriptor.")
			End Select
		End Sub

		Public Overrides ReadOnly Property ComponentType() As System.Type
			Get
				Return _ComponentType
			End Get
		End Property
	End Class

	''' <summary>
	''' Typed to this object's enum so handlers receive the specific args without casting.
	''' </summary>
	Public Delegate Sub CheckFieldSecurityEventHandler(ByVal sender As Object, ByVal e As CheckFieldSecurityEventArgs(Of DatabaseControlBOFieldNames))

	''' <summary>
	''' Values 0 to 2 follow the column order used in the metadata lists; CUSTOM_FIELD (3) has no
	''' column, type or length entry.
	''' </summary>
	Public Enum DatabaseControlBOFieldNames As Integer
		DatabaseVersion = 0
		DatabaseVersionName = 1
		ReleaseDate = 2
		CUSTOM_FIELD = 3
	End Enum

End Class
