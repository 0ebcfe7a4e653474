' Holds one row of period-selection settings and works out reporting date ranges from it, on top
' of the business-layer base class. The shared constructor builds static tables that describe the
' sixteen columns to the base class: their types, lengths, enum ids and property descriptors.
' Typed properties read and write CurrentRow and turn DBNull into Nothing, an empty string or a 1
' Jan 1800 sentinel. When PeriodOption, PeriodMonthNumber, PeriodQuarterNumber or CurrentTaxYear
' really changes, its change event reaches PeriodDateChanged, which calls FieldsChanged to clear
' and recompute the month, quarter and overall start and end dates; AfterAddNew does the same for
' each new row. Shared helpers map a July-to-June tax year and a month or quarter to calendar
' years, and compute week, fortnight and month end dates.
Imports FenlaBex.Base
Imports System.ComponentModel
Imports MicroFour.StrataFrame.Business
Imports MicroFour.StrataFrame.Security
Imports MicroFour.StrataFrame.UI.Windows.Forms

<Serializable()>
Partial Public Class SelectionBO
    Inherits BusinessLayer

#Region " Private Fields"

	''' <summary>
	''' Designer component container; Dispose releases it only when disposing is True and it has
	''' been assigned.
	''' </summary>
	Private components As System.ComponentModel.IContainer
	''' <summary>
	''' Single-column primary key returned by PrimaryKeyFields; being shared, every instance reports
	''' the same array object.
	''' </summary>
	Private Shared PRIMARY_KEY_FIELDS As String() = New String() {COLUMN_ID}
	''' <summary>
	''' The shared tables from here to FIELD_PERMISSION_KEYS are filled once in Shared Sub New, and
	''' the overridden properties return them as they are. A new column must go into each of them,
	''' into CreateTableSchema, into SelectionBOFieldNames and into both Select blocks of
	''' SelectionBOFieldDescriptor, always keyed by the same column constant.
	''' </summary>
	Private Shared ALL_FIELDS_LIST As System.Collections.Generic.List(Of String)
	Private Shared FIELD_DB_TYPES As System.Collections.Generic.Dictionary(Of String, System.Data.DbType)
	Private Shared FIELD_ENUMS As BusinessLayerFieldEnumDictionary
	Private Shared FIELD_LENGTHS As System.Collections.Generic.Dictionary(Of String, Integer)
	''' <summary>
	''' Native provider type code for each column, kept beside the generic DbType in FIELD_DB_TYPES;
	''' columns that share a DbType also share a code here.
	''' </summary>
	Private Shared FIELD_NATIVE_DB_TYPES As System.Collections.Generic.Dictionary(Of String, Integer)
	Private Shared FIELD_PERMISSION_KEYS As System.Collections.Generic.Dictionary(Of String, String)
	''' <summary>
	''' Backs AreCustomDescriptorsEvaluated. Because it is Shared, it turns True once for the whole
	''' type, not once per instance.
	''' </summary>
	Private Shared _customDescriptorsEvaluated As Boolean = False
	Private Shared PROPERTY_DESCRIPTORS As PropertyDescriptorDictionary
	Private _PeriodMonthYear As System.Nullable(Of Integer)
	Private _periodQuarterYear As System.Nullable(Of Integer)

#End Region

	#Region " Class Construction"

	''' <summary>
	''' Runs once for the type before first use. Dictionary.Add throws ArgumentException on a
	''' duplicate key, so each column constant may appear only once in each table.
	''' </summary>
	Shared Sub New()

		' Each descriptor pairs a column with its SelectionBOFieldNames value and CLR type.
		' Binding then reaches the column through the typed property, by way of the descriptor's
		' Select on that enum value.
		PROPERTY_DESCRIPTORS = New PropertyDescriptorDictionary(21)
		PROPERTY_DESCRIPTORS.Add(COLUMN_ID, New SelectionBOFieldDescriptor(SelectionBOFieldNames.ID, GetType(System.Int32)))
		PROPERTY_DESCRIPTORS.Add(COLUMN_PERIOD_OPTION, New SelectionBOFieldDescriptor(SelectionBOFieldNames.PeriodOption, GetType(System.Int16)))
		PROPERTY_DESCRIPTORS.Add(COLUMN_PERIOD_MONTH_NUMBER, New SelectionBOFieldDescriptor(SelectionBOFieldNames.PeriodMonthNumber, GetType(System.Int16)))
		PROPERTY_DESCRIPTORS.Add(COLUMN_PERIOD_MONTH_START, New SelectionBOFieldDescriptor(SelectionBOFieldNames.PeriodMonthStart, GetType(System.DateTime)))
		PROPERTY_DESCRIPTORS.Add(COLUMN_PERIOD_MONTH_END, New SelectionBOFieldDescriptor(SelectionBOFieldNames.PeriodMonthEnd, GetType(System.DateTime)))
		PROPERTY_DESCRIPTORS.Add(COLUMN_PERIOD_QUARTER_NUMBER, New SelectionBOFieldDescriptor(SelectionBOFieldNames.PeriodQuarterNumber, GetType(System.Int16)))
		PROPERTY_DESCRIPTORS.Add(COLUMN_PERIOD_QUARTER_START, New SelectionBOFieldDescriptor(SelectionBOFieldNames.PeriodQuarterStart, GetType(System.DateTime)))
		PROPERTY_DESCRIPTORS.Add(COLUMN_PERIOD_QUARTER_END, New SelectionBOFieldDescriptor(SelectionBOFieldNames.PeriodQuarterEnd, GetType(System.DateTime)))
		PROPERTY_DESCRIPTORS.Add(COLUMN_PERIOD_END_FIN_YEAR, New SelectionBOFieldDescriptor(SelectionBOFieldNames.PeriodEndFinYear, GetType(System.DateTime)))
		PROPERTY_DESCRIPTORS.Add(COLUMN_CURRENT_TAX_YEAR, New SelectionBOFieldDescriptor(SelectionBOFieldNames.CurrentTaxYear, GetType(System.Int16)))
		PROPERTY_DESCRIPTORS.Add(COLUMN_PERIOD_START, New SelectionBOFieldDescriptor(SelectionBOFieldNames.PeriodStart, GetType(System.DateTime)))
		PROPERTY_DESCRIPTORS.Add(COLUMN_PERIOD_END, New SelectionBOFieldDescriptor(SelectionBOFieldNames.PeriodEnd, GetType(System.DateTime)))
		PROPERTY_DESCRIPTORS.Add(COLUMN_DATE_FILTER_FROM, New SelectionBOFieldDescriptor(SelectionBOFieldNames.DateFilterFrom, GetType(System.DateTime)))
		PROPERTY_DESCRIPTORS.Add(COLUMN_DATE_FILTER_TO, New SelectionBOFieldDescriptor(SelectionBOFieldNames.DateFilterTo, GetType(System.DateTime)))
		PROPERTY_DESCRIPTORS.Add(COLUMN_LAST_BACKUP_DATE, New SelectionBOFieldDescriptor(SelectionBOFieldNames.LastBackupDate, GetType(System.DateTime)))
		PROPERTY_DESCRIPTORS.Add(COLUMN_LAST_BACKUP_FILE_PATH, New SelectionBOFieldDescriptor(SelectionBOFieldNames.LastBackupFilePath, GetType(System.String)))

		' The order here is the same as the enum values 0 to 15 and the columns built by
		' CreateTableSchema.
		ALL_FIELDS_LIST = New System.Collections.Generic.List(Of String)(16)
		ALL_FIELDS_LIST.Add(COLUMN_ID)
		ALL_FIELDS_LIST.Add(COLUMN_PERIOD_OPTION)
		ALL_FIELDS_LIST.Add(COLUMN_PERIOD_MONTH_NUMBER)
		ALL_FIELDS_LIST.Add(COLUMN_PERIOD_MONTH_START)
		ALL_FIELDS_LIST.Add(COLUMN_PERIOD_MONTH_END)
		ALL_FIELDS_LIST.Add(COLUMN_PERIOD_QUARTER_NUMBER)
		ALL_FIELDS_LIST.Add(COLUMN_PERIOD_QUARTER_START)
		ALL_FIELDS_LIST.Add(COLUMN_PERIOD_QUARTER_END)
		ALL_FIELDS_LIST.Add(COLUMN_PERIOD_END_FIN_YEAR)
		ALL_FIELDS_LIST.Add(COLUMN_CURRENT_TAX_YEAR)
		ALL_FIELDS_LIST.Add(COLUMN_PERIOD_START)
		ALL_FIELDS_LIST.Add(COLUMN_PERIOD_END)
		ALL_FIELDS_LIST.Add(COLUMN_DATE_FILTER_FROM)
		ALL_FIELDS_LIST.Add(COLUMN_DATE_FILTER_TO)
		ALL_FIELDS_LIST.Add(COLUMN_LAST_BACKUP_DATE)
		ALL_FIELDS_LIST.Add(COLUMN_LAST_BACKUP_FILE_PATH)

		' Generic DbType for each column; the Int32, Int16, DateTime and String entries agree with
		' the DataColumn types in CreateTableSchema.
		FIELD_DB_TYPES = New System.Collections.Generic.Dictionary(Of String, System.Data.DbType)(16)
		FIELD_DB_TYPES.Add(COLUMN_ID, System.Data.DbType.Int32)
		FIELD_DB_TYPES.Add(COLUMN_PERIOD_OPTION, System.Data.DbType.Int16)
		FIELD_DB_TYPES.Add(COLUMN_PERIOD_MONTH_NUMBER, System.Data.DbType.Int16)
		FIELD_DB_TYPES.Add(COLUMN_PERIOD_MONTH_START, System.Data.DbType.DateTime)
		FIELD_DB_TYPES.Add(COLUMN_PERIOD_MONTH_END, System.Data.DbType.DateTime)
		FIELD_DB_TYPES.Add(COLUMN_PERIOD_QUARTER_NUMBER, System.Data.DbType.Int16)
		FIELD_DB_TYPES.Add(COLUMN_PERIOD_QUARTER_START, System.Data.DbType.DateTime)
		FIELD_DB_TYPES.Add(COLUMN_PERIOD_QUARTER_END, System.Data.DbType.DateTime)
		FIELD_DB_TYPES.Add(COLUMN_PERIOD_END_FIN_YEAR, System.Data.DbType.DateTime)
		FIELD_DB_TYPES.Add(COLUMN_CURRENT_TAX_YEAR, System.Data.DbType.Int16)
		FIELD_DB_TYPES.Add(COLUMN_PERIOD_START, System.Data.DbType.DateTime)
		FIELD_DB_TYPES.Add(COLUMN_PERIOD_END, System.Data.DbType.DateTime)
		FIELD_DB_TYPES.Add(COLUMN_DATE_FILTER_FROM, System.Data.DbType.DateTime)
		FIELD_DB_TYPES.Add(COLUMN_DATE_FILTER_TO, System.Data.DbType.DateTime)
		FIELD_DB_TYPES.Add(COLUMN_LAST_BACKUP_DATE, System.Data.DbType.DateTime)
		FIELD_DB_TYPES.Add(COLUMN_LAST_BACKUP_FILE_PATH, System.Data.DbType.String)

		' Unlike the other tables, this one also holds CUSTOM_FIELD_NAME, which gives it seventeen
		' entries, so a field that is not a column resolves to CUSTOM_FIELD.
		FIELD_ENUMS = New BusinessLayerFieldEnumDictionary(17)
		FIELD_ENUMS.Add(COLUMN_ID, SelectionBOFieldNames.ID)
		FIELD_ENUMS.Add(COLUMN_PERIOD_OPTION, SelectionBOFieldNames.PeriodOption)
		FIELD_ENUMS.Add(COLUMN_PERIOD_MONTH_NUMBER, SelectionBOFieldNames.PeriodMonthNumber)
		FIELD_ENUMS.Add(COLUMN_PERIOD_MONTH_START, SelectionBOFieldNames.PeriodMonthStart)
		FIELD_ENUMS.Add(COLUMN_PERIOD_MONTH_END, SelectionBOFieldNames.PeriodMonthEnd)
		FIELD_ENUMS.Add(COLUMN_PERIOD_QUARTER_NUMBER, SelectionBOFieldNames.PeriodQuarterNumber)
		FIELD_ENUMS.Add(COLUMN_PERIOD_QUARTER_START, SelectionBOFieldNames.PeriodQuarterStart)
		FIELD_ENUMS.Add(COLUMN_PERIOD_QUARTER_END, SelectionBOFieldNames.PeriodQuarterEnd)
		FIELD_ENUMS.Add(COLUMN_PERIOD_END_FIN_YEAR, SelectionBOFieldNames.PeriodEndFinYear)
		FIELD_ENUMS.Add(COLUMN_CURRENT_TAX_YEAR, SelectionBOFieldNames.CurrentTaxYear)
		FIELD_ENUMS.Add(COLUMN_PERIOD_START, SelectionBOFieldNames.PeriodStart)
		FIELD_ENUMS.Add(COLUMN_PERIOD_END, SelectionBOFieldNames.PeriodEnd)
		FIELD_ENUMS.Add(COLUMN_DATE_FILTER_FROM, SelectionBOFieldNames.DateFilterFrom)
		FIELD_ENUMS.Add(COLUMN_DATE_FILTER_TO, SelectionBOFieldNames.DateFilterTo)
		FIELD_ENUMS.Add(COLUMN_LAST_BACKUP_DATE, SelectionBOFieldNames.LastBackupDate)
		FIELD_ENUMS.Add(COLUMN_LAST_BACKUP_FILE_PATH, SelectionBOFieldNames.LastBackupFilePath)
		FIELD_ENUMS.Add(CUSTOM_FIELD_NAME, SelectionBOFieldNames.CUSTOM_FIELD)

		' Maximum lengths: 0 for every numeric and date column and 255 for the backup file path,
		' the only text column.
		FIELD_LENGTHS = New System.Collections.Generic.Dictionary(Of String, Integer)(16)
		FIELD_LENGTHS.Add(COLUMN_ID, 0)
		FIELD_LENGTHS.Add(COLUMN_PERIOD_OPTION, 0)
		FIELD_LENGTHS.Add(COLUMN_PERIOD_MONTH_NUMBER, 0)
		FIELD_LENGTHS.Add(COLUMN_PERIOD_MONTH_START, 0)
		FIELD_LENGTHS.Add(COLUMN_PERIOD_MONTH_END, 0)
		FIELD_LENGTHS.Add(COLUMN_PERIOD_QUARTER_NUMBER, 0)
		FIELD_LENGTHS.Add(COLUMN_PERIOD_QUARTER_START, 0)
		FIELD_LENGTHS.Add(COLUMN_PERIOD_QUARTER_END, 0)
		FIELD_LENGTHS.Add(COLUMN_PERIOD_END_FIN_YEAR, 0)
		FIELD_LENGTHS.Add(COLUMN_CURRENT_TAX_YEAR, 0)
		FIELD_LENGTHS.Add(COLUMN_PERIOD_START, 0)
		FIELD_LENGTHS.Add(COLUMN_PERIOD_END, 0)
		FIELD_LENGTHS.Add(COLUMN_DATE_FILTER_FROM, 0)
		FIELD_LENGTHS.Add(COLUMN_DATE_FILTER_TO, 0)
		FIELD_LENGTHS.Add(COLUMN_LAST_BACKUP_DATE, 0)
		FIELD_LENGTHS.Add(COLUMN_LAST_BACKUP_FILE_PATH, 255)

		FIELD_NATIVE_DB_TYPES = New System.Collections.Generic.Dictionary(Of String, Integer)(16)
		FIELD_NATIVE_DB_TYPES.Add(COLUMN_ID, 3)
		FIELD_NATIVE_DB_TYPES.Add(COLUMN_PERIOD_OPTION, 2)
		FIELD_NATIVE_DB_TYPES.Add(COLUMN_PERIOD_MONTH_NUMBER, 2)
		FIELD_NATIVE_DB_TYPES.Add(COLUMN_PERIOD_MONTH_START, 7)
		FIELD_NATIVE_DB_TYPES.Add(COLUMN_PERIOD_MONTH_END, 7)
		FIELD_NATIVE_DB_TYPES.Add(COLUMN_PERIOD_QUARTER_NUMBER, 2)
		FIELD_NATIVE_DB_TYPES.Add(COLUMN_PERIOD_QUARTER_START, 7)
		FIELD_NATIVE_DB_TYPES.Add(COLUMN_PERIOD_QUARTER_END, 7)
		FIELD_NATIVE_DB_TYPES.Add(COLUMN_PERIOD_END_FIN_YEAR, 7)
		FIELD_NATIVE_DB_TYPES.Add(COLUMN_CURRENT_TAX_YEAR, 2)
		FIELD_NATIVE_DB_TYPES.Add(COLUMN_PERIOD_START, 7)
		FIELD_NATIVE_DB_TYPES.Add(COLUMN_PERIOD_END, 7)
		FIELD_NATIVE_DB_TYPES.Add(COLUMN_DATE_FILTER_FROM, 7)
		FIELD_NATIVE_DB_TYPES.Add(COLUMN_DATE_FILTER_TO, 7)
		FIELD_NATIVE_DB_TYPES.Add(COLUMN_LAST_BACKUP_DATE, 7)
		FIELD_NATIVE_DB_TYPES.Add(COLUMN_LAST_BACKUP_FILE_PATH, 203)

		' Created with no entries here, so no column gets a field-level permission key from this
		' constructor.
		FIELD_PERMISSION_KEYS = New System.Collections.Generic.Dictionary(Of String, String)(16)

	End Sub

	''' <summary>
	''' Default constructor. After the base is built, the required fields are registered and the
	''' rule and default-value handlers are attached. Every constructor repeats these same two
	''' calls, so an instance behaves the same however it was created.
	''' </summary>
	<DebuggerNonUserCode()>
	Public Sub New()

		MyBase.New()
		Me.SetupBrokenRulesCollection()
		Me.SetCustomEvents()

	End Sub

	''' <summary>
	''' Designer constructor. Adding the instance to the container lets the container dispose it
	''' along with the container's other components. A Nothing container throws
	''' NullReferenceException at Container.Add, before any setup runs.
	''' </summary>
	<DebuggerNonUserCode()>
	Public Sub New(ByVal Container As System.ComponentModel.IContainer)

		MyBase.New()

		'Required for Windows.Forms Class Composition Designer support
		Container.Add(Me)

		Me.SetupBrokenRulesCollection()
		Me.SetCustomEvents()

	End Sub

	''' <summary>
	''' Deserialization constructor. The base restores state from info, then the same two setup
	''' calls run, so a deserialized instance has the same required fields and handlers as a new
	''' one.
	''' </summary>
	Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

		MyBase.New(info, context)
		Me.SetupBrokenRulesCollection()
		Me.SetCustomEvents()

	End Sub

	''' <summary>
	''' Releases the designer container only on explicit disposal, then always lets the base release
	''' its own resources, including on the finalizer path.
	''' </summary>
	<DebuggerNonUserCode()>
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub
	
	''' <summary>
	''' Marks CurrentTaxYear and PeriodMonthNumber as required, so the base's rule checking reports
	''' them when they are null. AllowNullValuesOnNewRow lets a newly added row hold DBNull until
	''' defaults or the user fill it in.
	''' </summary>
	<DebuggerNonUserCode()>
	Private Sub SetupBrokenRulesCollection()

		' As New applies to each variable in the list, so this single declaration creates two
		' separate RequiredField objects, not one shared object.
		Dim requiredFieldTaxYear, requiredFieldPeriodMonthNumber As New RequiredField

		AllowNullValuesOnNewRow = True

		requiredFieldTaxYear.FieldName = COLUMN_CURRENT_TAX_YEAR
		requiredFieldTaxYear.FieldType = SqlDbType.SmallInt

		requiredFieldPeriodMonthNumber.FieldName = COLUMN_PERIOD_MONTH_NUMBER		
		requiredFieldPeriodMonthNumber.FieldType = SqlDbType.Variant

		' Both rules go in through one AddRange call on the base collection that the
		' RequiredFields override passes through.
		Me.RequiredFields.AddRange(New RequiredField() {requiredFieldTaxYear, requiredFieldPeriodMonthNumber})
	End Sub

#End Region

#Region "BusinessLayer Interface Implementation"

	''' <summary>
	''' Hidden from designer serialization and the property grid; both accessors pass straight
	''' through to the base.
	''' </summary>
	<DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), Browsable(False)> _
	Public Overrides Property RequiredFields() As RequiredFieldsCollection
		Get
			Return MyBase.RequiredFields
		End Get
		Set(ByVal value As RequiredFieldsCollection)
			MyBase.RequiredFields = value
		End Set
	End Property

	''' <summary>
	''' Hidden from the designer like RequiredFields; the relationship itself lives in the base
	''' class.
	''' </summary>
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
	''' This override and the ones down to TableSchema return shared constants, so every instance
	''' reports the same column list, database, key, table and schema.
	''' </summary>
	Protected Overrides ReadOnly Property AllFieldNames() As String
        Get
            Return ALL_FIELDS
        End Get
    End Property

	Public Overrides ReadOnly Property Database() As String
		Get
			Return DATABASE_NAME
		End Get
	End Property

	Public Overrides ReadOnly Property PrimaryKeyFields() As String()
		Get
			Return PRIMARY_KEY_FIELDS
		End Get
	End Property

	Public Overrides ReadOnly Property TableName() As String
		Get
			Return TABLE_NAME
		End Get
	End Property

	Public Overrides ReadOnly Property TableSchema() As String
		Get
			Return TABLE_SCHEMA
		End Get
	End Property

	''' <summary>
	''' Builds a new DataColumn array on each call. Names and CLR types must match the shared
	''' tables, because the property getters cast CurrentRow values to these same types.
	''' </summary>
	Protected Overrides Function CreateTableSchema() As System.Data.DataColumn()
		Return New System.Data.DataColumn() { _
		   New System.Data.DataColumn(COLUMN_ID, GetType(System.Int32)) _
            , New System.Data.DataColumn(COLUMN_PERIOD_OPTION, GetType(System.Int16)) _
           , New System.Data.DataColumn(COLUMN_PERIOD_MONTH_NUMBER, GetType(System.Int16)) _
           , New System.Data.DataColumn(COLUMN_PERIOD_MONTH_START, GetType(System.DateTime)) _
           , New System.Data.DataColumn(COLUMN_PERIOD_MONTH_END, GetType(System.DateTime)) _
           , New System.Data.DataColumn(COLUMN_PERIOD_QUARTER_NUMBER, GetType(System.Int16)) _
           , New System.Data.DataColumn(COLUMN_PERIOD_QUARTER_START, GetType(System.DateTime)) _
           , New System.Data.DataColumn(COLUMN_PERIOD_QUARTER_END, GetType(System.DateTime)) _
           , New System.Data.DataColumn(COLUMN_PERIOD_END_FIN_YEAR, GetType(System.DateTime)) _
           , New System.Data.DataColumn(COLUMN_CURRENT_TAX_YEAR, GetType(System.Int16)) _
           , New System.Data.DataColumn(COLUMN_PERIOD_START, GetType(System.DateTime)) _
           , New System.Data.DataColumn(COLUMN_PERIOD_END, GetType(System.DateTime)) _
           , New System.Data.DataColumn(COLUMN_DATE_FILTER_FROM, GetType(System.DateTime)) _
           , New System.Data.DataColumn(COLUMN_DATE_FILTER_TO, GetType(System.DateTime)) _
           , New System.Data.DataColumn(COLUMN_LAST_BACKUP_DATE, GetType(System.DateTime)) _
           , New System.Data.DataColumn(COLUMN_LAST_BACKUP_FILE_PATH, GetType(System.String))}
	End Function

	''' <summary>
	''' Typed overloads let rule code name a field by SelectionBOFieldNames instead of a column
	''' string. All four forward to the base unchanged.
	''' </summary>
	Protected Overloads Sub AddBrokenRule(ByVal Field As SelectionBOFieldNames, ByVal ErrorMessage As String)
		MyBase.AddBrokenRule(Field, ErrorMessage)
	End Sub

	Protected Overloads Sub AddBrokenRule(ByVal FieldName As String, ByVal ErrorMessage As String)
		MyBase.AddBrokenRule(FieldName, ErrorMessage)
	End Sub

	''' <summary>
	''' The ByKey variants pass a message key for the base to resolve instead of the message text
	''' itself.
	''' </summary>
	Protected Overloads Sub AddBrokenRuleByKey(ByVal Field As SelectionBOFieldNames, ByVal ErrorMessageKey As String)
		MyBase.AddBrokenRuleByKey(Field, ErrorMessageKey)
	End Sub

	Protected Overloads Sub AddBrokenRuleByKey(ByVal FieldName As String, ByVal ErrorMessageKey As String)
		MyBase.AddBrokenRuleByKey(FieldName, ErrorMessageKey)
	End Sub

	''' <summary>
	''' This property and the five after it return the shared objects themselves, not copies, so a
	''' caller that changes one changes it for every instance.
	''' </summary>
	Public Overrides ReadOnly Property AllFieldsList() As System.Collections.Generic.List(Of String)
		Get
			Return ALL_FIELDS_LIST
		End Get
	End Property

	Public Overrides ReadOnly Property FieldDbTypes() As System.Collections.Generic.Dictionary(Of String, System.Data.DbType)
		Get
			Return FIELD_DB_TYPES
		End Get
	End Property

	Public Overrides ReadOnly Property FieldEnums() As BusinessLayerFieldEnumDictionary
		Get
			Return FIELD_ENUMS
		End Get
	End Property

	Public Overrides ReadOnly Property FieldLengths() As System.Collections.Generic.Dictionary(Of String, Integer)
		Get
			Return FIELD_LENGTHS
		End Get
	End Property

	Public Overrides ReadOnly Property FieldNativeDbTypes() As System.Collections.Generic.Dictionary(Of String, Integer)
		Get
			Return FIELD_NATIVE_DB_TYPES
		End Get
	End Property

	Public Overrides ReadOnly Property FieldPermissionKeys() As System.Collections.Generic.Dictionary(Of String, String)
		Get
			Return FIELD_PERMISSION_KEYS
		End Get
	End Property

#End Region

#Region "Business Properties and Methods"
		
	''' <summary>
	''' The getter casts the cell directly and has no DBNull branch, so it expects the column to
	''' hold a value; SetDefaultValuesCustom gives new rows ID 1. The setter always writes, but
	''' raises IDChanged only when the old cell differs.
	''' </summary>
	<Description("ID")> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
	<BusinessFieldDisplayInEditor()> _
	Public Property ID() As System.Int32
		Get
			Return CType(CurrentRow(COLUMN_ID), System.Int32)
		End Get
		Set(ByVal Value As System.Int32)
			Dim valueChanged As Boolean = False
			With CurrentRow
				' First determine if the current value is actually being changed.
				If .Item(COLUMN_ID).Equals(Value) = False Then
					valueChanged = True
				End If
				.Item(COLUMN_ID) = Value
			End With
			If valueChanged Then
				OnIDChanged(Me, New System.EventArgs())
			End If
		End Set
	End Property

    ''' <summary>
    ''' Chooses which branch FieldsChanged takes: month, quarter or year. A real change raises
    ''' PeriodOptionChanged, which PeriodDateChanged handles by recomputing every period date.
    ''' </summary>
    <Description("PeriodOption"),
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False),
    BusinessFieldDisplayInEditor()>
    Public Property PeriodOption() As System.Int16
        Get
            ' CType of DBNull throws InvalidCastException, so reading this before the column is
            ' set fails instead of returning a default.
            Return CType(CurrentRow(COLUMN_PERIOD_OPTION), System.Int16)
        End Get
        Set(ByVal Value As System.Int16)
            Dim valueChanged As Boolean = False
            With CurrentRow
                ' First determine if the current value is actually being changed.
                If .Item(COLUMN_PERIOD_OPTION).Equals(Value) = False Then
                    valueChanged = True
                End If
                .Item(COLUMN_PERIOD_OPTION) = Value
            End With
            If valueChanged Then
                OnPeriodOptionChanged(Me, New System.EventArgs())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Month of the month period. FieldsChanged passes it to DateSerial together with the calendar
    ''' year worked out from CurrentTaxYear. It is one of the two required fields.
    ''' </summary>
    <Description("PeriodMonthNumber"),
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False),
    BusinessFieldDisplayInEditor()>
    Public Property PeriodMonthNumber() As System.Nullable(Of System.Int16)
        Get
            Dim returnValue As Object
            returnValue = CurrentRow(COLUMN_PERIOD_MONTH_NUMBER)
            ' DBNull becomes Nothing, so callers test HasValue instead of comparing with DBNull.
            If (returnValue Is DBNull.Value) Then
                Return Nothing
            Else
                Return CType(returnValue, System.Int16)
            End If
        End Get
        Set(ByVal Value As System.Nullable(Of System.Int16))
            Dim valueChanged As Boolean = False
            With CurrentRow
                ' First determine if the current value is actually being changed.
                If Value.HasValue Then
                    If .Item(COLUMN_PERIOD_MONTH_NUMBER).Equals(Value.Value) = False Then
                        valueChanged = True
                    End If
                Else
                    ' Clearing counts as a change only when the cell is not DBNull already, so
                    ' assigning Nothing twice raises the event once.
                    If .Item(COLUMN_PERIOD_MONTH_NUMBER).Equals(DBNull.Value) = False Then
                        valueChanged = True
                    End If
                End If
                ' Nothing is written as DBNull, the same marker the getter checks for, so the
                ' value round-trips.
                If Value.HasValue Then
                    .Item(COLUMN_PERIOD_MONTH_NUMBER) = Value.Value
                Else
                    .Item(COLUMN_PERIOD_MONTH_NUMBER) = DBNull.Value
                End If
            End With
            If valueChanged Then
                ' PeriodDateChanged handles this event, so a real change here recomputes all the
                ' period dates at once.
                OnPeriodMonthNumberChanged(Me, New System.EventArgs())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Start of the month period, written only by FieldsChanged in the shown code. No handler in
    ''' this class listens to its change event, so writing it never leads back into FieldsChanged.
    ''' </summary>
    <Description("PeriodMonthStart"),
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False),
    BusinessFieldDisplayInEditor()>
    Public Property PeriodMonthStart() As System.Nullable(Of System.DateTime)
        Get
            Dim returnValue As Object
            returnValue = CurrentRow(COLUMN_PERIOD_MONTH_START)
            If (returnValue Is DBNull.Value) Then
                Return Nothing
            Else
                Return CType(returnValue, System.DateTime)
            End If
        End Get
        Set(ByVal Value As System.Nullable(Of System.DateTime))
            Dim valueChanged As Boolean = False
            With CurrentRow
                ' First determine if the current value is actually being changed.
                If Value.HasValue Then
                    If .Item(COLUMN_PERIOD_MONTH_START).Equals(Value.Value) = False Then
                        valueChanged = True
                    End If
                Else
                    If .Item(COLUMN_PERIOD_MONTH_START).Equals(DBNull.Value) = False Then
                        valueChanged = True
                    End If
                End If
                If Value.HasValue Then
                    .Item(COLUMN_PERIOD_MONTH_START) = Value.Value
                Else
                    .Item(COLUMN_PERIOD_MONTH_START) = DBNull.Value
                End If
            End With
            If valueChanged Then
                OnPeriodMonthStartChanged(Me, New System.EventArgs())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Last day of the month period, from GetEndDate with EndDateMonth; FieldsChanged clears it
    ''' whenever the month option is not active.
    ''' </summary>
    <Description("PeriodMonthEnd"),
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False),
    BusinessFieldDisplayInEditor()>
    Public Property PeriodMonthEnd() As System.Nullable(Of System.DateTime)
        Get
            Dim returnValue As Object
            returnValue = CurrentRow(COLUMN_PERIOD_MONTH_END)
            If (returnValue Is DBNull.Value) Then
                Return Nothing
            Else
                Return CType(returnValue, System.DateTime)
            End If
        End Get
        Set(ByVal Value As System.Nullable(Of System.DateTime))
            Dim valueChanged As Boolean = False
            With CurrentRow
                ' First determine if the current value is actually being changed.
                If Value.HasValue Then
                    If .Item(COLUMN_PERIOD_MONTH_END).Equals(Value.Value) = False Then
                        valueChanged = True
                    End If
                Else
                    If .Item(COLUMN_PERIOD_MONTH_END).Equals(DBNull.Value) = False Then
                        valueChanged = True
                    End If
                End If
                If Value.HasValue Then
                    .Item(COLUMN_PERIOD_MONTH_END) = Value.Value
                Else
                    .Item(COLUMN_PERIOD_MONTH_END) = DBNull.Value
                End If
            End With
            If valueChanged Then
                OnPeriodMonthEndChanged(Me, New System.EventArgs())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Quarter of the tax year; GetEndMonthNumFromQrt clamps it to 1 to 4, and quarter 1 is July to
    ''' September. A real change recomputes all period dates through PeriodDateChanged.
    ''' </summary>
    <Description("PeriodQuarterNumber"),
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False),
    BusinessFieldDisplayInEditor()>
    Public Property PeriodQuarterNumber() As System.Nullable(Of System.Int16)
        Get
            Dim returnValue As Object
            returnValue = CurrentRow(COLUMN_PERIOD_QUARTER_NUMBER)
            If (returnValue Is DBNull.Value) Then
                Return Nothing
            Else
                Return CType(returnValue, System.Int16)
            End If
        End Get
        Set(ByVal Value As System.Nullable(Of System.Int16))
            Dim valueChanged As Boolean = False
            With CurrentRow
                ' First determine if the current value is actually being changed.
                If Value.HasValue Then
                    If .Item(COLUMN_PERIOD_QUARTER_NUMBER).Equals(Value.Value) = False Then
                        valueChanged = True
                    End If
                Else
                    If .Item(COLUMN_PERIOD_QUARTER_NUMBER).Equals(DBNull.Value) = False Then
                        valueChanged = True
                    End If
                End If
                If Value.HasValue Then
                    .Item(COLUMN_PERIOD_QUARTER_NUMBER) = Value.Value
                Else
                    .Item(COLUMN_PERIOD_QUARTER_NUMBER) = DBNull.Value
                End If
            End With
            If valueChanged Then
                OnPeriodQuarterNumberChanged(Me, New System.EventArgs())
            End If
        End Set
    End Property

    ''' <summary>
    ''' First day of the quarter period, set by FieldsChanged from the quarter's end month minus
    ''' two.
    ''' </summary>
    <Description("PeriodQuarterStart"),
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False),
    BusinessFieldDisplayInEditor()>
    Public Property PeriodQuarterStart() As System.Nullable(Of System.DateTime)
        Get
            Dim returnValue As Object
            returnValue = CurrentRow(COLUMN_PERIOD_QUARTER_START)
            If (returnValue Is DBNull.Value) Then
                Return Nothing
            Else
                Return CType(returnValue, System.DateTime)
            End If
        End Get
        Set(ByVal Value As System.Nullable(Of System.DateTime))
            Dim valueChanged As Boolean = False
            With CurrentRow
                ' First determine if the current value is actually being changed.
                If Value.HasValue Then
                    If .Item(COLUMN_PERIOD_QUARTER_START).Equals(Value.Value) = False Then
                        valueChanged = True
                    End If
                Else
                    If .Item(COLUMN_PERIOD_QUARTER_START).Equals(DBNull.Value) = False Then
                        valueChanged = True
                    End If
                End If
                If Value.HasValue Then
                    .Item(COLUMN_PERIOD_QUARTER_START) = Value.Value
                Else
                    .Item(COLUMN_PERIOD_QUARTER_START) = DBNull.Value
                End If
            End With
            If valueChanged Then
                OnPeriodQuarterStartChanged(Me, New System.EventArgs())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Last day of the quarter period, the month end of the quarter's final month.
    ''' </summary>
    <Description("PeriodQuarterEnd"),
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False),
    BusinessFieldDisplayInEditor()>
    Public Property PeriodQuarterEnd() As System.Nullable(Of System.DateTime)
        Get
            Dim returnValue As Object
            returnValue = CurrentRow(COLUMN_PERIOD_QUARTER_END)
            If (returnValue Is DBNull.Value) Then
                Return Nothing
            Else
                Return CType(returnValue, System.DateTime)
            End If
        End Get
        Set(ByVal Value As System.Nullable(Of System.DateTime))
            Dim valueChanged As Boolean = False
            With CurrentRow
                ' First determine if the current value is actually being changed.
                If Value.HasValue Then
                    If .Item(COLUMN_PERIOD_QUARTER_END).Equals(Value.Value) = False Then
                        valueChanged = True
                    End If
                Else
                    If .Item(COLUMN_PERIOD_QUARTER_END).Equals(DBNull.Value) = False Then
                        valueChanged = True
                    End If
                End If
                If Value.HasValue Then
                    .Item(COLUMN_PERIOD_QUARTER_END) = Value.Value
                Else
                    .Item(COLUMN_PERIOD_QUARTER_END) = DBNull.Value
                End If
            End With
            If valueChanged Then
                OnPeriodQuarterEndChanged(Me, New System.EventArgs())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored and read like the other nullable dates, but FieldsChanged neither clears nor computes
    ''' it, so it keeps whatever was last assigned.
    ''' </summary>
    <Description("PeriodEndFinYear"),
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False),
    BusinessFieldDisplayInEditor()>
    Public Property PeriodEndFinYear() As System.Nullable(Of System.DateTime)
        Get
            Dim returnValue As Object
            returnValue = CurrentRow(COLUMN_PERIOD_END_FIN_YEAR)
            If (returnValue Is DBNull.Value) Then
                Return Nothing
            Else
                Return CType(returnValue, System.DateTime)
            End If
        End Get
        Set(ByVal Value As System.Nullable(Of System.DateTime))
            Dim valueChanged As Boolean = False
            With CurrentRow
                ' First determine if the current value is actually being changed.
                If Value.HasValue Then
                    If .Item(COLUMN_PERIOD_END_FIN_YEAR).Equals(Value.Value) = False Then
                        valueChanged = True
                    End If
                Else
                    If .Item(COLUMN_PERIOD_END_FIN_YEAR).Equals(DBNull.Value) = False Then
                        valueChanged = True
                    End If
                End If
                If Value.HasValue Then
                    .Item(COLUMN_PERIOD_END_FIN_YEAR) = Value.Value
                Else
                    .Item(COLUMN_PERIOD_END_FIN_YEAR) = DBNull.Value
                End If
            End With
            If valueChanged Then
                OnPeriodEndFinYearChanged(Me, New System.EventArgs())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Tax year named by the calendar year it ends in. FieldsChanged treats year yr as
    ''' DateSerial(yr - 1, 7, 1) to DateSerial(yr, 6, 30). It is required by
    ''' SetupBrokenRulesCollection, and a real change recomputes the period dates.
    ''' </summary>
    <Description("CurrentTaxYear"),
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False),
    BusinessFieldDisplayInEditor()>
    Public Property CurrentTaxYear() As System.Nullable(Of System.Int16)
        Get
            Dim returnValue As Object
            returnValue = CurrentRow(COLUMN_CURRENT_TAX_YEAR)
            If (returnValue Is DBNull.Value) Then
                Return Nothing
            Else
                Return CType(returnValue, System.Int16)
            End If
        End Get
        Set(ByVal Value As System.Nullable(Of System.Int16))
            Dim valueChanged As Boolean = False
            With CurrentRow
                ' First determine if the current value is actually being changed.
                If Value.HasValue Then
                    If .Item(COLUMN_CURRENT_TAX_YEAR).Equals(Value.Value) = False Then
                        valueChanged = True
                    End If
                Else
                    If .Item(COLUMN_CURRENT_TAX_YEAR).Equals(DBNull.Value) = False Then
                        valueChanged = True
                    End If
                End If
                If Value.HasValue Then
                    .Item(COLUMN_CURRENT_TAX_YEAR) = Value.Value
                Else
                    .Item(COLUMN_CURRENT_TAX_YEAR) = DBNull.Value
                End If
            End With
            If valueChanged Then
                OnCurrentTaxYearChanged(Me, New System.EventArgs())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Overall start of the period for whichever option is active. FieldsChanged sets it last,
    ''' after the option-specific pair.
    ''' </summary>
    <Description("PeriodStart"),
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False),
    BusinessFieldDisplayInEditor()>
    Public Property PeriodStart() As System.Nullable(Of System.DateTime)
        Get
            Dim returnValue As Object
            returnValue = CurrentRow(COLUMN_PERIOD_START)
            If (returnValue Is DBNull.Value) Then
                Return Nothing
            Else
                Return CType(returnValue, System.DateTime)
            End If
        End Get
        Set(ByVal Value As System.Nullable(Of System.DateTime))
            Dim valueChanged As Boolean = False
            With CurrentRow
                ' First determine if the current value is actually being changed.
                If Value.HasValue Then
                    If .Item(COLUMN_PERIOD_START).Equals(Value.Value) = False Then
                        valueChanged = True
                    End If
                Else
                    If .Item(COLUMN_PERIOD_START).Equals(DBNull.Value) = False Then
                        valueChanged = True
                    End If
                End If
                If Value.HasValue Then
                    .Item(COLUMN_PERIOD_START) = Value.Value
                Else
                    .Item(COLUMN_PERIOD_START) = DBNull.Value
                End If
            End With
            If valueChanged Then
                OnPeriodStartChanged(Me, New System.EventArgs())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Overall end of the period, paired with PeriodStart and formatted by PeriodYearDisplay.
    ''' </summary>
    <Description("PeriodEnd"),
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False),
    BusinessFieldDisplayInEditor()>
    Public Property PeriodEnd() As System.Nullable(Of System.DateTime)
        Get
            Dim returnValue As Object
            returnValue = CurrentRow(COLUMN_PERIOD_END)
            If (returnValue Is DBNull.Value) Then
                Return Nothing
            Else
                Return CType(returnValue, System.DateTime)
            End If
        End Get
        Set(ByVal Value As System.Nullable(Of System.DateTime))
            Dim valueChanged As Boolean = False
            With CurrentRow
                ' First determine if the current value is actually being changed.
                If Value.HasValue Then
                    If .Item(COLUMN_PERIOD_END).Equals(Value.Value) = False Then
                        valueChanged = True
                    End If
                Else
                    If .Item(COLUMN_PERIOD_END).Equals(DBNull.Value) = False Then
                        valueChanged = True
                    End If
                End If
                If Value.HasValue Then
                    .Item(COLUMN_PERIOD_END) = Value.Value
                Else
                    .Item(COLUMN_PERIOD_END) = DBNull.Value
                End If
            End With
            If valueChanged Then
                OnPeriodEndChanged(Me, New System.EventArgs())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Not nullable. A DBNull cell reads as the sentinel 1 Jan 1800, and writing that sentinel
    ''' stores DBNull, so the round trip keeps the meaning "no filter date". Any other date,
    ''' including DateTime.MinValue, is stored as given.
    ''' </summary>
    <Description("DateFilterFrom"),
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False),
    BusinessFieldDisplayInEditor()>
    Public Property DateFilterFrom() As System.DateTime
        Get
            Dim returnValue As Object
            returnValue = CurrentRow(COLUMN_DATE_FILTER_FROM)
            If (returnValue Is DBNull.Value) Then
                Return #1/1/1800#
            Else
                Return CType(returnValue, System.DateTime)
            End If
        End Get
        Set(ByVal Value As System.DateTime)
            Dim valueChanged As Boolean = False
            With CurrentRow
                ' First determine if the current value is actually being changed.
                If Value <> #1/1/1800# Then
                    If .Item(COLUMN_DATE_FILTER_FROM).Equals(Value) = False Then
                        valueChanged = True
                    End If
                Else
                    If .Item(COLUMN_DATE_FILTER_FROM).Equals(DBNull.Value) = False Then
                        valueChanged = True
                    End If
                End If
                ' The same sentinel test is repeated here, so the value written always agrees with
                ' the change decision made above.
                If Value <> #1/1/1800# Then
                    .Item(COLUMN_DATE_FILTER_FROM) = Value
                Else
                    .Item(COLUMN_DATE_FILTER_FROM) = DBNull.Value
                End If
            End With
            If valueChanged Then
                OnDateFilterFromChanged(Me, New System.EventArgs())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same sentinel mapping as DateFilterFrom. The two filter dates are stored independently, and
    ''' nothing here checks that From is not after To.
    ''' </summary>
    <Description("DateFilterTo"),
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False),
    BusinessFieldDisplayInEditor()>
    Public Property DateFilterTo() As System.DateTime
        Get
            Dim returnValue As Object
            returnValue = CurrentRow(COLUMN_DATE_FILTER_TO)
            If (returnValue Is DBNull.Value) Then
                Return #1/1/1800#
            Else
                Return CType(returnValue, System.DateTime)
            End If
        End Get
        Set(ByVal Value As System.DateTime)
            Dim valueChanged As Boolean = False
            With CurrentRow
                ' First determine if the current value is actually being changed.
                If Value <> #1/1/1800# Then
                    If .Item(COLUMN_DATE_FILTER_TO).Equals(Value) = False Then
                        valueChanged = True
                    End If
                Else
                    If .Item(COLUMN_DATE_FILTER_TO).Equals(DBNull.Value) = False Then
                        valueChanged = True
                    End If
                End If
                If Value <> #1/1/1800# Then
                    .Item(COLUMN_DATE_FILTER_TO) = Value
                Else
                    .Item(COLUMN_DATE_FILTER_TO) = DBNull.Value
                End If
            End With
            If valueChanged Then
                OnDateFilterToChanged(Me, New System.EventArgs())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Plain nullable date: Nothing maps to DBNull and back. No logic in this class derives or
    ''' reads it.
    ''' </summary>
    <Description("LastBackupDate"),
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False),
    BusinessFieldDisplayInEditor()>
    Public Property LastBackupDate() As System.Nullable(Of System.DateTime)
        Get
            Dim returnValue As Object
            returnValue = CurrentRow(COLUMN_LAST_BACKUP_DATE)
            If (returnValue Is DBNull.Value) Then
                Return Nothing
            Else
                Return CType(returnValue, System.DateTime)
            End If
        End Get
        Set(ByVal Value As System.Nullable(Of System.DateTime))
            Dim valueChanged As Boolean = False
            With CurrentRow
                ' First determine if the current value is actually being changed.
                If Value.HasValue Then
                    If .Item(COLUMN_LAST_BACKUP_DATE).Equals(Value.Value) = False Then
                        valueChanged = True
                    End If
                Else
                    If .Item(COLUMN_LAST_BACKUP_DATE).Equals(DBNull.Value) = False Then
                        valueChanged = True
                    End If
                End If
                If Value.HasValue Then
                    .Item(COLUMN_LAST_BACKUP_DATE) = Value.Value
                Else
                    .Item(COLUMN_LAST_BACKUP_DATE) = DBNull.Value
                End If
            End With
            If valueChanged Then
                OnLastBackupDateChanged(Me, New System.EventArgs())
            End If
        End Set
    End Property

    ''' <summary>
    ''' An empty string stands for DBNull in both directions. The VB &lt;&gt; operator treats
    ''' Nothing as equal to String.Empty, so assigning Nothing also clears the cell. The setter does
    ''' not apply the 255 limit from FIELD_LENGTHS.
    ''' </summary>
    <Description("LastBackupFilePath"),
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False),
    BusinessFieldDisplayInEditor()> _
    Public Property LastBackupFilePath() As System.String
        Get
            Dim returnValue As Object
            returnValue = CurrentRow(COLUMN_LAST_BACKUP_FILE_PATH)
            If (returnValue Is DBNull.Value) Then
                Return String.Empty
            Else
                Return CType(returnValue, System.String)
            End If
        End Get
        Set(ByVal Value As System.String)
            Dim valueChanged As Boolean = False
            With CurrentRow
                ' First determine if the current value is actually being changed.
                If Value <> String.Empty Then
                    ' For a string cell, Equals compares ordinally and is case-sensitive, so a
                    ' path that differs only in letter case counts as a change.
                    If .Item(COLUMN_LAST_BACKUP_FILE_PATH).Equals(Value) = False Then
                        valueChanged = True
                    End If
                Else
                    If .Item(COLUMN_LAST_BACKUP_FILE_PATH).Equals(DBNull.Value) = False Then
                        valueChanged = True
                    End If
                End If
                If Value <> String.Empty Then
                    .Item(COLUMN_LAST_BACKUP_FILE_PATH) = Value
                Else
                    .Item(COLUMN_LAST_BACKUP_FILE_PATH) = DBNull.Value
                End If
            End With
            If valueChanged Then
                OnLastBackupFilePathChanged(Me, New System.EventArgs())
            End If
        End Set
    End Property

	''' <summary>
	''' One change event per column, raised only through the On... helpers when a setter sees a
	''' different value. Four of them, for the option, month, quarter and tax year, feed
	''' PeriodDateChanged.
	''' </summary>
	Public Event IDChanged As System.EventHandler
	Public Event PeriodOptionChanged As System.EventHandler
	Public Event PeriodMonthNumberChanged As System.EventHandler
	Public Event PeriodMonthStartChanged As System.EventHandler
	Public Event PeriodMonthEndChanged As System.EventHandler
	Public Event PeriodQuarterNumberChanged As System.EventHandler
	Public Event PeriodQuarterStartChanged As System.EventHandler
	Public Event PeriodQuarterEndChanged As System.EventHandler
	Public Event PeriodEndFinYearChanged As System.EventHandler
	Public Event CurrentTaxYearChanged As System.EventHandler
	Public Event PeriodStartChanged As System.EventHandler
	Public Event PeriodEndChanged As System.EventHandler
	Public Event DateFilterFromChanged As System.EventHandler
	Public Event DateFilterToChanged As System.EventHandler
	Public Event LastBackupDateChanged As System.EventHandler
	Public Event LastBackupFilePathChanged As System.EventHandler

	''' <summary>
	''' Each helper raises its event with the sender it is given; the property setters always pass
	''' Me.
	''' </summary>
	Private Sub OnIDChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		RaiseEvent IDChanged(sender, e)
	End Sub

	Private Sub OnPeriodOptionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		RaiseEvent PeriodOptionChanged(sender, e)
	End Sub

	Private Sub OnPeriodMonthNumberChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		RaiseEvent PeriodMonthNumberChanged(sender, e)
	End Sub

	Private Sub OnPeriodMonthStartChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		RaiseEvent PeriodMonthStartChanged(sender, e)
	End Sub

	Private Sub OnPeriodMonthEndChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		RaiseEvent PeriodMonthEndChanged(sender, e)
	End Sub

	Private Sub OnPeriodQuarterNumberChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		RaiseEvent PeriodQuarterNumberChanged(sender, e)
	End Sub

	Private Sub OnPeriodQuarterStartChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		RaiseEvent PeriodQuarterStartChanged(sender, e)
	End Sub

	Private Sub OnPeriodQuarterEndChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		RaiseEvent PeriodQuarterEndChanged(sender, e)
	End Sub

	Private Sub OnPeriodEndFinYearChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		RaiseEvent PeriodEndFinYearChanged(sender, e)
	End Sub

	Private Sub OnCurrentTaxYearChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		RaiseEvent CurrentTaxYearChanged(sender, e)
	End Sub

	Private Sub OnPeriodStartChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		RaiseEvent PeriodStartChanged(sender, e)
	End Sub

	Private Sub OnPeriodEndChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		RaiseEvent PeriodEndChanged(sender, e)
	End Sub

	Private Sub OnDateFilterFromChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		RaiseEvent DateFilterFromChanged(sender, e)
	End Sub

	Private Sub OnDateFilterToChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		RaiseEvent DateFilterToChanged(sender, e)
	End Sub

	Private Sub OnLastBackupDateChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		RaiseEvent LastBackupDateChanged(sender, e)
	End Sub

	Private Sub OnLastBackupFilePathChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		RaiseEvent LastBackupFilePathChanged(sender, e)
	End Sub

#End Region

#Region "Custom Field Security Event Implementation"

    ''' <summary>
    ''' Tells the base class which enum identifies this object's fields.
    ''' </summary>
    Public Overrides Function GetFieldEnumType() As Type
        Return GetType(SelectionBOFieldNames)
    End Function

    ''' <summary>
    ''' Builds the typed arguments for a field security check. OnCheckFieldSecurity casts back to
    ''' exactly this type.
    ''' </summary>
    Protected Overrides Function CreateNewFieldSecurityEventArgs(ByVal Field As System.Enum, ByVal CustomField As String, ByVal PermissionKey As String, ByVal Perm As MicroFour.StrataFrame.Security.PermissionInfo) As CheckFieldSecurityEventArgsBase
        Return New CheckFieldSecurityEventArgs(Of SelectionBOFieldNames)(Field, CustomField, PermissionKey, Perm)
    End Function

	''' <summary>
	''' Typed security event. Handlers get arguments that carry a SelectionBOFieldNames value
	''' instead of a bare System.Enum.
	''' </summary>
	Public Event CheckFieldSecurity As CheckFieldSecurityEventHandler

    Protected Overrides Sub OnCheckFieldSecurity(ByVal e As MicroFour.StrataFrame.Business.CheckFieldSecurityEventArgsBase)
        ' CType throws InvalidCastException unless e is a CheckFieldSecurityEventArgs(Of
        ' SelectionBOFieldNames), the type CreateNewFieldSecurityEventArgs produces.
        RaiseEvent CheckFieldSecurity(Me, CType(e, CheckFieldSecurityEventArgs(Of SelectionBOFieldNames)))
    End Sub

#End Region

#Region "Field Descriptors"

	''' <summary>
	''' Reading this has a side effect: it returns the shared flag's previous value and then sets it
	''' to True. The first read for the whole type returns False; every later read, from any
	''' instance, returns True.
	''' </summary>
	Protected Overrides ReadOnly Property AreCustomDescriptorsEvaluated() As Boolean
		Get
			Dim evaluated As Boolean = _customDescriptorsEvaluated
			_customDescriptorsEvaluated = True
			Return evaluated
		End Get
	End Property

	''' <summary>
	''' Returns the shared table of sixteen column descriptors built in the shared constructor.
	''' </summary>
	Protected Overrides ReadOnly Property PropertyDescriptors() As PropertyDescriptorDictionary
		Get
			Return PROPERTY_DESCRIPTORS
		End Get
	End Property

#End Region

#Region "Object-Specific Custom Code"

#Region " Class Construction"

	''' <summary>
	''' Connects the base class's rule-check and default-value events to local handlers. It is
	''' called once from each constructor, so each instance subscribes once.
	''' </summary>
	Private Sub SetCustomEvents()

		AddHandler CheckRulesOnCurrentRow, AddressOf CheckLocalRules
		AddHandler SetDefaultValues, AddressOf SetDefaultValuesCustom

	End Sub

#End Region

#Region " Fill Methods "

	''' <summary>
	''' Loads all rows through the select-all procedure. When the table comes back empty, a row is
	''' added, so there is a current row for the property getters to read.
	''' </summary>
	Public Sub FillAll()

		FillDataTable(SelectionBO.SELECT_ALL_PROC_NAME)

		If Me.Count = 0 Then Add()

	End Sub

#End Region

#Region " Business Rules "

	Private Sub CheckLocalRules(ByVal e As CheckRulesEventArgs)

	End Sub

	''' <summary>
	''' Gives a new row its ID and defaults from BusinessSettings. Each assignment that changes a
	''' value raises its change event, and four of them reach FieldsChanged, so the dates may be
	''' recomputed up to four times; only the last run sees every default.
	''' </summary>
	Private Sub SetDefaultValuesCustom()

		ID = 1
		' Set before the month, quarter and tax year, so the FieldsChanged runs started by those
		' later assignments already take the right branch.
		PeriodOption = BusinessSettings.DefPeriodOption


		' This and the next two assignments each recompute the period dates when they change a
		' value, because their change events reach PeriodDateChanged.
		PeriodMonthNumber = BusinessSettings.DefPeriodMonth

		PeriodQuarterNumber = BusinessSettings.DefPeriodQtr
		CurrentTaxYear = BusinessSettings.DefTaxYear


	End Sub

	''' <summary>
	''' Computes the period dates for a new row even when no default changed a value and so no
	''' change event fired.
	''' </summary>
	Private Sub SelectionBO_AfterAddNew(ByVal e As System.EventArgs) Handles MyBase.AfterAddNew

		FieldsChanged()

	End Sub

	''' <summary>
	''' Recomputes every derived date from PeriodOption, the month or quarter number and
	''' CurrentTaxYear. It first clears the six derived fields, so dates from an option chosen
	''' earlier do not remain. It then fills only the pair for the active option, plus PeriodStart
	''' and PeriodEnd. None of the fields it writes has a change handler in this class, so it does
	''' not call itself again.
	''' </summary>
	Private Sub FieldsChanged()
		PeriodStart = Nothing
		PeriodEnd = Nothing
		PeriodMonthStart = Nothing
		PeriodMonthEnd = Nothing
		PeriodQuarterStart = Nothing
		PeriodQuarterEnd = Nothing

		Dim prdStart As DateTime = Nothing
		Dim prdEnd As DateTime = Nothing

		' Integer copies of the nullable fields, taken only after the guard has confirmed both
		' have values.
		Dim monthNum, taxYear As Integer

		' Option values not listed below leave both dates at their initial values.
		Select Case PeriodOption

			Case PeriodBO.FenlaBexPeriodTypes.Month

				' IsNothing on a Nullable with no value returns True, so the calculation is
				' skipped while the month or the tax year is unset. And evaluates both operands,
				' which does no harm here because neither has side effects.
				If Not IsNothing(PeriodMonthNumber) And Not IsNothing(CurrentTaxYear) Then
					monthNum = PeriodMonthNumber.Value
					taxYear = CurrentTaxYear.Value

					' Months 7 to 12 fall in the calendar year before the tax year. Example: month
					' 9 with tax year 2024 gives DateSerial(2023, 9, 1), and GetEndDate then
					' returns 30 September.
					prdStart = DateSerial(GetYearFromTaxYearMonth(taxYear, monthNum), monthNum, 1)
					' The third argument is the week-ending day, which the month branch of
					' GetEndDate ignores.
					prdEnd = GetEndDate(EndDateTypes.EndDateMonth, prdStart, 1)

					PeriodMonthStart = prdStart
					PeriodMonthEnd = prdEnd

				End If

			Case PeriodBO.FenlaBexPeriodTypes.Quarter
				' Same guard as the month case, applied to the quarter number and the tax year.
				If Not IsNothing(PeriodQuarterNumber) And Not IsNothing(CurrentTaxYear) Then
					Dim yr, mth As Integer
					Dim mthEnd As Date
					' End month of the quarter: 1 gives 9, 2 gives 12, 3 gives 3 and 4 gives 6.
					' Example: quarter 2 with tax year 2024 gives mth 12 and yr 2023; the end is
					' DateSerial(2023, 13, 0), which rolls over to 31 December, and the start is
					' DateSerial(2023, 10, 1).
					mth = GetEndMonthNumFromQrt(PeriodQuarterNumber)
					yr = GetYearFromTaxYearMonth(CurrentTaxYear, mth)
					mthEnd = DateSerial(yr, mth, 1)
					prdEnd = GetEndDate(EndDateTypes.EndDateMonth, mthEnd)
					' mth is always 3, 6, 9 or 12, so mth - 2 stays between 1 and 10 and the
					' quarter start never wraps into another year.
					prdStart = DateSerial(yr, mth - 2, 1)

					PeriodQuarterStart = prdStart
					PeriodQuarterEnd = prdEnd

				End If

			Case PeriodBO.FenlaBexPeriodTypes.Year  'The selected tax year
				If Not IsNothing(CurrentTaxYear) Then
					' The nullable Short converts to Boolean, so a tax year of 0 skips the
					' calculation and leaves both dates at their initial values.
					If CurrentTaxYear Then

						Dim yr As Short = CurrentTaxYear

						' July 1 of the year before through June 30 of the named year; tax year
						' 2024 gives DateSerial(2023, 7, 1) to DateSerial(2024, 6, 30). This
						' option sets only PeriodStart and PeriodEnd.
						prdStart = DateSerial(yr - 1, 7, 1)
						prdEnd = DateSerial(yr, 6, 30)
					End If
				End If
		End Select


		' Written for every option, including the paths where a guard failed, so the overall range
		' always matches the latest computation.
		PeriodStart = prdStart
		PeriodEnd = prdEnd
	End Sub

	''' <summary>
	''' One handler for the four inputs of FieldsChanged, connected by Handles. Setting any of these
	''' fields to a new value recomputes the dates at once; changing several in a row recomputes
	''' once per change, each time from the current mix of old and new values.
	''' </summary>
	Protected Sub PeriodDateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.CurrentTaxYearChanged, Me.PeriodQuarterNumberChanged, Me.PeriodMonthNumberChanged, Me.PeriodOptionChanged

		FieldsChanged()

	End Sub

	''' <summary>
	''' Exposes the three computed properties to data binding by reflection. Each string must match
	''' its property name exactly for the descriptor to find it.
	''' </summary>
	Protected Overrides Function GetCustomBindablePropertyDescriptors() As FieldPropertyDescriptor()
		'Adding Custom Coded Properties/Methods to the designer:
		Return New FieldPropertyDescriptor() _
		   {New ReflectionPropertyDescriptor("PeriodMonthYear", GetType(SelectionBO)) _
		   , New ReflectionPropertyDescriptor("PeriodQuarterYear", GetType(SelectionBO)) _
		   , New ReflectionPropertyDescriptor("PeriodYearDisplay", GetType(SelectionBO))}
	End Function

	''' <summary>
	''' Calendar year of the selected month: month 8 in tax year 2024 gives 2023, and month 2 gives
	''' 2024. When either input is unset, the getter reaches the end without a Return and gives
	''' Nothing.
	''' </summary>
	<Description("PeriodMonthYear"),
DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False),
BusinessFieldDisplayInEditor()>
    Public ReadOnly Property PeriodMonthYear() As Nullable(Of Short)
        Get
            If Not IsNothing(PeriodMonthNumber) And Not IsNothing(CurrentTaxYear) Then
                Return GetYearFromTaxYearMonth(CurrentTaxYear, PeriodMonthNumber)
            End If
        End Get
	End Property

    ''' <summary>
    ''' Calendar year of the quarter's final month: quarter 3 in tax year 2024 ends in month 3 and
    ''' gives 2024, while quarter 1 ends in month 9 and gives 2023. It gives Nothing when either
    ''' input is unset.
    ''' </summary>
    <Description("PeriodQuarterYear"),
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False),
        BusinessFieldDisplayInEditor()> _
    Public ReadOnly Property PeriodQuarterYear() As Nullable(Of Short)
        Get
            If Not IsNothing(PeriodQuarterNumber) And Not IsNothing(CurrentTaxYear) Then

                'Get month number of the end of the quarter. The user selects periods in quarters that overlap a tax year so the end month number of the quarter enters
                'the tax year.
                Dim taxYear As Integer = CurrentTaxYear
                Dim curQtrMonthNumEnd As Integer = GetEndMonthNumFromQrt(PeriodQuarterNumber)
                Return GetYearFromTaxYearMonth(taxYear, curQtrMonthNumEnd)
            End If
        End Get
	End Property

	<Description("PeriodYearDisplay"),
DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False),
BusinessFieldDisplayInEditor()>
	Public ReadOnly Property PeriodYearDisplay() As String
		Get
			' Day, short month name and two-digit year for each end, so tax year 2024 shows as "1
			' Jul 23 - 30 Jun 24"; month names follow the current culture.
			Return Format(PeriodStart, "d MMM yy") + " - " + Format(PeriodEnd, "d MMM yy")
		End Get


	End Property

	''' <summary>
	''' Maps a month inside a tax year to its calendar year. Months 7 to 12 belong to the year
	''' before, and every other month number belongs to the tax year itself: (2024, 11) gives 2023
	''' and (2024, 4) gives 2024. Month numbers are not range-checked, so 0 or 13 return taxYear
	''' unchanged.
	''' </summary>
	Public Shared Function GetYearFromTaxYearMonth(ByVal taxYear As Integer, ByVal monthNumber As Integer) As Integer

		If Not IsNothing(taxYear) And Not IsNothing(monthNumber) Then
			If monthNumber > 6 And monthNumber < 13 Then
				Return taxYear - 1
			Else
				Return taxYear
			End If
		End If

	End Function

	''' <summary>
	''' The reverse of GetYearFromTaxYearMonth for a whole date: a date from July to December
	''' belongs to the next tax year. 15 August in 2023 gives 2024, and 15 March in 2024 also gives
	''' 2024.
	''' </summary>
	Public Shared Function GetTaxYearFromDate(ByVal dateIn As Date) As Integer

		If Not IsNothing(dateIn) Then
			Dim mth As Integer = Month(dateIn)
			Dim yr As Integer = Year(dateIn)
			If mth > 6 And mth < 13 Then
				Return yr + 1
			Else
				Return yr
			End If
		End If

	End Function

    ''' <summary>
    ''' Finds the end of the week, month or fortnight that contains dateIn. weekEndingDayNumber uses
    ''' Weekday numbering with Sunday as 1. firstFortnightEnd anchors the fortnight cycle, and its
    ''' default has an OLE Automation value of 0, which the fortnight branch treats as having no
    ''' anchor. When no end can be found, the result is the default DateTime.
    ''' </summary>
    Public Shared Function GetEndDate(ByVal endDateType As EndDateTypes, ByVal dateIn As Date, Optional ByVal weekEndingDayNumber As Integer = 1, Optional ByVal firstFortnightEnd As Date = #12:00:00 AM#) As DateTime

		' Both start as the default DateTime, whose OLE Automation value is 0; the check after the
		' Select relies on this to tell whether a branch set prdEnd.
		Dim endDate As Date = Nothing
		Dim prdEnd As Date = Nothing

		If Not IsNothing(dateIn) Then
			If IsDate(dateIn) Then
				Select Case endDateType
					Case EndDateTypes.EndDateWeek

						' dateIn already falls on the week-ending day, so it is its own week end.
						If Weekday(dateIn, FirstDayOfWeek.Sunday) = weekEndingDayNumber Then
							prdEnd = dateIn
						Else
							' Moves forward to the next week-ending day. OLE date 0 was a
							' Saturday, so an OLE date Mod 7 equals its Sunday-based weekday Mod
							' 7. Example: Sunday (1) as the end day and a Wednesday dateIn;
							' shifting by 6 days gives a Tuesday whose Mod 7 is 3, and 7 - 3 = 4
							' days after the Wednesday is the Sunday.
							prdEnd = DateAdd("d", 7 - DateAdd("d", 7 - weekEndingDayNumber, dateIn).ToOADate Mod 7, dateIn)

						End If

					Case EndDateTypes.EndDateMonth
						' Only the month and year of dateIn matter here; its day is dropped.
						Dim mthNum As Integer = Month(dateIn)

						' Day 0 of the next month is the last day of this one. DateSerial rolls
						' month 13 into January of the next year, so December gives 31 December,
						' and February gives 28 or 29 depending on the year.
						prdEnd = DateSerial(Year(dateIn), mthNum + 1, 0)

					Case EndDateTypes.EndDateFortnight
						'Duration of matchfile has a start day(monday) and a fortnightly toggle.
						'If toggle set = and the first endofFortNight date - startdate is a multiple of 7 days, we should have a fortnight balance.
						If Not firstFortnightEnd.ToOADate = 0 Then
							'If user has selected sunday as day of week ending then continue.
							' Matchfile generation for fortnights then fits with matchfile start on Monday and End on Sunday.
							If Weekday(firstFortnightEnd, FirstDayOfWeek.Sunday) = weekEndingDayNumber Then

								' The plain week end is the first candidate; the recursive call
								' reuses the week branch with the same ending day.
								prdEnd = GetEndDate(EndDateTypes.EndDateWeek, dateIn, weekEndingDayNumber)

								' Days between the anchor and the candidate, Mod 14 and made
								' positive: 0 means the candidate is a fortnight end, and 7 means
								' the real end is one week later. Example: anchor on Sunday the
								' 7th and dateIn on Wednesday the 10th; the week end is the 14th,
								' the difference is 7, so the result is the 21st.
								Select Case Math.Abs(DateDiff("d", firstFortnightEnd, prdEnd) Mod 14)
									Case 0
										'Get period end normally as duration isn't fortnights

									Case 7
										' Adds the missing week by way of the OLE Automation
										' value, one day per whole unit.
										prdEnd = Date.FromOADate(prdEnd.ToOADate + 7)
									Case Else
										' Any other remainder leaves the function at once,
										' returning the default DateTime instead of a date.
										Exit Function

								End Select


							End If


						End If
				End Select
				' Only a branch that produced a date replaces the default. For example, an anchor
				' on a different weekday than the ending day leaves prdEnd unset, and the default
				' comes back.
				If Not prdEnd.ToOADate = 0 Then endDate = prdEnd
			End If
		End If

		Return endDate

	End Function

    ''' <summary>
    ''' Returns the calendar month that ends a tax-year quarter, counting the tax year from July: 1
    ''' gives 9, 2 gives 12, 3 gives 3 and 4 gives 6. Input is clamped first, so 0 or a negative
    ''' number acts as quarter 1, and 5 or more acts as quarter 4.
    ''' </summary>
    Public Shared Function GetEndMonthNumFromQrt(ByVal quarterNum As Integer) As Integer

        If quarterNum > 4 Then quarterNum = 4
        If quarterNum < 1 Then quarterNum = 1

        If quarterNum > 2 Then
            ' Quarters 3 and 4 lie in the second calendar year: (3 - 2) * 3 = 3 and (4 - 2) * 3 =
            ' 6.
            Return (quarterNum - 2) * 3
        Else
            ' Quarters 1 and 2 lie in the first calendar year: (1 + 2) * 3 = 9 and (2 + 2) * 3 =
            ' 12.
            Return (quarterNum + 2) * 3
        End If

    End Function


#End Region

#End Region

#Region "Nested Types"

	''' <summary>
	''' Property descriptor that reads and writes one column of a SelectionBO through its typed
	''' property. Binding therefore goes through the setters, with their DBNull mapping and change
	''' events, and not straight to the row.
	''' </summary>
	Private Class SelectionBOFieldDescriptor
		Inherits FieldPropertyDescriptor(Of SelectionBOFieldNames)

		''' <summary>
		''' Shared by all instances of the descriptor; ComponentType reports it.
		''' </summary>
		Private Shared _componentType As System.Type = GetType(SelectionBO)

		Public Sub New(ByVal field As SelectionBOFieldNames, ByVal fieldType As System.Type)
			MyBase.New(field, fieldType)
		End Sub

		''' <summary>
		''' Dispatches on the enum value fixed at construction. The CType needs component to be a
		''' SelectionBO, and CUSTOM_FIELD or any unlisted value throws BusinessLayerException.
		''' </summary>
		Public Overrides Function GetValue(ByVal component As Object) As Object
			Select Case MyBase.Field
				Case SelectionBOFieldNames.ID
					Return CType(component, SelectionBO).ID
				Case SelectionBOFieldNames.PeriodOption
					Return CType(component, SelectionBO).PeriodOption
				Case SelectionBOFieldNames.PeriodMonthNumber
					Return CType(component, SelectionBO).PeriodMonthNumber
				Case SelectionBOFieldNames.PeriodMonthStart
					Return CType(component, SelectionBO).PeriodMonthStart
				Case SelectionBOFieldNames.PeriodMonthEnd
					Return CType(component, SelectionBO).PeriodMonthEnd
				Case SelectionBOFieldNames.PeriodQuarterNumber
					Return CType(component, SelectionBO).PeriodQuarterNumber
				Case SelectionBOFieldNames.PeriodQuarterStart
					Return CType(component, SelectionBO).PeriodQuarterStart
				Case SelectionBOFieldNames.PeriodQuarterEnd
					Return CType(component, SelectionBO).PeriodQuarterEnd
				Case SelectionBOFieldNames.PeriodEndFinYear
					Return CType(component, SelectionBO).PeriodEndFinYear
				Case SelectionBOFieldNames.CurrentTaxYear
					Return CType(component, SelectionBO).CurrentTaxYear
				Case SelectionBOFieldNames.PeriodStart
					Return CType(component, SelectionBO).PeriodStart
				Case SelectionBOFieldNames.PeriodEnd
					Return CType(component, SelectionBO).PeriodEnd
				Case SelectionBOFieldNames.DateFilterFrom
					Return CType(component, SelectionBO).DateFilterFrom
				Case SelectionBOFieldNames.DateFilterTo
					Return CType(component, SelectionBO).DateFilterTo
				Case SelectionBOFieldNames.LastBackupDate
					Return CType(component, SelectionBO).LastBackupDate
				Case SelectionBOFieldNames.LastBackupFilePath
					Return CType(component, SelectionBO).LastBackupFilePath
				Case Else
					Throw New BusinessLayerException(INVALID_FIELD_MESSAGE)
			End Select
		End Function

		''' <summary>
		''' CInt, CShort, CDate and CStr convert their input. DirectCast to a Nullable accepts only
		''' Nothing or a boxed value of exactly that type, so a boxed Integer for an Int16 field
		''' throws InvalidCastException.
		''' </summary>
		Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
			Select Case MyBase.Field
				Case SelectionBOFieldNames.ID
					CType(component, SelectionBO).ID = CInt(value)
				Case SelectionBOFieldNames.PeriodOption
					CType(component, SelectionBO).PeriodOption = CShort(value)
				Case SelectionBOFieldNames.PeriodMonthNumber
					CType(component, SelectionBO).PeriodMonthNumber = DirectCast(value, System.Nullable(Of System.Int16))
				Case SelectionBOFieldNames.PeriodMonthStart
					CType(component, SelectionBO).PeriodMonthStart = DirectCast(value, System.Nullable(Of System.DateTime))
				Case SelectionBOFieldNames.PeriodMonthEnd
					CType(component, SelectionBO).PeriodMonthEnd = DirectCast(value, System.Nullable(Of System.DateTime))
				Case SelectionBOFieldNames.PeriodQuarterNumber
					CType(component, SelectionBO).PeriodQuarterNumber = DirectCast(value, System.Nullable(Of System.Int16))
				Case SelectionBOFieldNames.PeriodQuarterStart
					CType(component, SelectionBO).PeriodQuarterStart = DirectCast(value, System.Nullable(Of System.DateTime))
				Case SelectionBOFieldNames.PeriodQuarterEnd
					CType(component, SelectionBO).PeriodQuarterEnd = DirectCast(value, System.Nullable(Of System.DateTime))
				Case SelectionBOFieldNames.PeriodEndFinYear
					CType(component, SelectionBO).PeriodEndFinYear = DirectCast(value, System.Nullable(Of System.DateTime))
				Case SelectionBOFieldNames.CurrentTaxYear
					CType(component, SelectionBO).CurrentTaxYear = DirectCast(value, System.Nullable(Of System.Int16))
				Case SelectionBOFieldNames.PeriodStart
					CType(component, SelectionBO).PeriodStart = DirectCast(value, System.Nullable(Of System.DateTime))
				Case SelectionBOFieldNames.PeriodEnd
					CType(component, SelectionBO).PeriodEnd = DirectCast(value, System.Nullable(Of System.DateTime))
				Case SelectionBOFieldNames.DateFilterFrom
					' CDate(Nothing) gives the default DateTime, not the 1800 sentinel, so that
					' date is stored as it is and not as DBNull.
					CType(component, SelectionBO).DateFilterFrom = CDate(value)
				Case SelectionBOFieldNames.DateFilterTo
					CType(component, SelectionBO).DateFilterTo = CDate(value)
				Case SelectionBOFieldNames.LastBackupDate
					CType(component, SelectionBO).LastBackupDate = DirectCast(value, System.Nullable(Of System.DateTime))
				Case SelectionBOFieldNames.LastBackupFilePath
					' CStr(Nothing) gives Nothing, which the property setter treats like an empty
					' string and stores as DBNull.
					CType(component, SelectionBO).LastBackupFilePath = CStr(value)
				Case Else
					Throw New BusinessLayerException(INVALID_FIELD_MESSAGE)
			End Select
		End Sub

		''' <summary>
		''' Type of the component these descriptors serve, always SelectionBO.
		''' </summary>
		Public Overrides ReadOnly Property ComponentType() As System.Type
			Get
				Return _componentType
			End Get
		End Property

	End Class

	''' <summary>
	''' Signature for CheckFieldSecurity handlers, with the arguments typed to
	''' SelectionBOFieldNames.
	''' </summary>
	Public Delegate Sub CheckFieldSecurityEventHandler(ByVal sender As Object, ByVal e As CheckFieldSecurityEventArgs(Of SelectionBOFieldNames))

	''' <summary>
	''' Indexes for the two computed year properties, PeriodMonthYear and PeriodQuarterYear.
	''' </summary>
	Public Enum CustomFieldNames As Integer
		PeriodMonthYear = 0
		PeriodQuarterYear = 1
	End Enum

	''' <summary>
	''' Chooses the branch in GetEndDate; FieldsChanged uses only EndDateMonth.
	''' </summary>
	Public Enum EndDateTypes As Integer
		EndDateMonth = 0
		EndDateWeek = 1
		EndDateFortnight = 2
	End Enum

	''' <summary>
	''' Field identifiers in column order; 0 to 15 match ALL_FIELDS_LIST. CUSTOM_FIELD (16) stands
	''' for fields that are not columns and has no case in the descriptor, so GetValue and SetValue
	''' throw for it.
	''' </summary>
	Public Enum SelectionBOFieldNames As Integer
		ID = 0
		PeriodOption = 1
		PeriodMonthNumber = 2
		PeriodMonthStart = 3
		PeriodMonthEnd = 4
		PeriodQuarterNumber = 5
		PeriodQuarterStart = 6
		PeriodQuarterEnd = 7
		PeriodEndFinYear = 8
		CurrentTaxYear = 9
		PeriodStart = 10
		PeriodEnd = 11
		DateFilterFrom = 12
		DateFilterTo = 13
		LastBackupDate = 14
		LastBackupFilePath = 15
		CUSTOM_FIELD = 16
	End Enum

#End Region

End Class
