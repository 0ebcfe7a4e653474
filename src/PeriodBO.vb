#Region " Imports "

Imports System.ComponentModel
Imports System.Windows.Forms
Imports FenlaBex.Base
Imports GTS
Imports MicroFour.StrataFrame.Business
Imports MicroFour.StrataFrame.Security

#End Region

''' <summary>
''' Implements the business layer for Period.
''' </summary>
<Serializable()> _
Public Class PeriodBO
    Inherits BusinessLayer



#Region " Windows Form Designer generated code "

    ''' <summary> 
    ''' Required method for Designer support - do not modify 
    ''' the contents of this method with the code editor.
    ''' </summary> 
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        'This call is required by the Component Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        HookupEvents()
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the <see cref="PeriodBO" /> class, 
    ''' with a component container.
    ''' </summary>
    ''' <param name="Container">An <see cref="System.ComponentModel.IContainer" /> with which to associate
    ''' this component.</param>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyBase.New()
        ' Adding to the container lets the container dispose this component. A Nothing
        ' container throws here, before InitializeComponent or HookupEvents run.
        Container.Add(Me)
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        HookupEvents()

    End Sub

    ''' <summary>
    ''' Initializes a new instance of the <see cref="PeriodBO" /> class, with
    ''' serialized data.
    ''' </summary>
    ''' <param name="info">Data to populate this instance.</param>
    ''' <param name="context">Context information during serialization.</param>
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' Every constructor ends with HookupEvents, so objects rebuilt from serialized data
        ' get the same rule and default-value handlers as new ones.
        MyBase.New(info, context)
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        HookupEvents()

    End Sub

    ''' <summary>
    ''' Releases resources used by the component.
    ''' </summary>
    ''' <param name="disposing"><b>True</b> to clean both managed and unmanged 
    ''' resources; otherwise <b>false</b> to clean only unmanaged resources.</param>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Owned components are released only on an explicit Dispose, not from a finalizer
        ' path.
        If disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        ' The base class is disposed in both cases and after the local components, so its
        ' cleanup always runs.
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Required by the Designer.
    ''' </summary>
    ''' <remarks></remarks>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' NOTE: The following procedure is required by the Component Designer
    ''' It can be modified using the Component Designer.
    ''' Do not modify it using the code editor.
    ''' </summary>
    ''' <remarks></remarks>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub InitializeComponent()
    End Sub

#End Region

#Region " Overrides "

    ''' <summary>
    ''' Gets or sets the <see cref="BusinessLayer.RequiredFields" /> for this class.
    ''' </summary>
    ''' <remarks>This object is transient and is marked <see cref="Browsable">Browsable</see>
    ''' equals <b>False</b> so that deriving <see cref="BusinessLayer" /> class implementers can override
    ''' the <see cref="AllFieldsList" /> function and check for new <see cref="BusinessLayer.RequiredFields" />.
    ''' This is done because SOME (stupid) developers do not understand
    ''' the concept of a derived class combining a base class's required fields
    ''' with its own required fields.</remarks>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Browsable(False)> _
    Public Overrides Property RequiredFields() As RequiredFieldsCollection
        Get
            ' This only passes through to the base class; the override exists so the
            ' attributes above can hide the property from the designer and the property grid.
            Return MyBase.RequiredFields
        End Get
        Set(ByVal Value As RequiredFieldsCollection)
            MyBase.RequiredFields = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the <see cref="BusinessLayer.ParentRelationship" /> for this class.
    ''' </summary>
    ''' <remarks>This object is transient and is marked <see cref="Browsable">Browsable</see>
    ''' equals <b>False</b> so that deriving <see cref="BusinessLayer" /> class implementers can override
    ''' the <see cref="AllFieldsList" /> function and check for new <see cref="BusinessLayer.ParentRelationship" />.
    ''' This is done because SOME (stupid) developers do not understand
    ''' the concept of a derived class combining a base class's required fields
    ''' with its own required fields.</remarks>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Browsable(False)> _
    Public Overrides Property ParentRelationship() As IBusinessParentRelationship
        Get
            ' Pass-through to the base class, overridden only to apply the hiding attributes.
            Return MyBase.ParentRelationship
        End Get
        Set(ByVal Value As IBusinessParentRelationship)
            MyBase.ParentRelationship = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns a comma-delimited list of
    ''' all fields in the Period table.
    ''' <remarks>Used by the <see cref="BusinessLayer.Fill()" /> method.</remarks>
    ''' </summary>
    Protected Overrides ReadOnly Property AllFieldNames() As String
        Get
            ' This list decides which columns Fill selects and must name the same eight
            ' columns as CreateTableSchema.
            Return "ID, PeriodNumber, PeriodName, Comment, InsUser, InsDate, UpdUser, UpdDate"
        End Get
    End Property

    ''' <summary>
    ''' Returns the database in which the Period table is stored.
    ''' </summary>
    Public Overrides ReadOnly Property Database() As String
        Get
            ' The database name is fixed here, so every PeriodBO instance reads from and
            ' writes to this same database.
            Return "FenlaBexTest"
        End Get
    End Property

    ' Fields in the primary key of the Period table
    Private Shared _primaryKeyFields As String() = New String() {"ID"}

    ''' <summary>
    ''' Returns an array indicating the Fields in the primary key for the
    ''' the Period table.
    ''' </summary>
    Public Overrides ReadOnly Property PrimaryKeyFields() As String()
        Get
            ' The same Shared array is returned to every caller and every instance, so
            ' changing an element changes the key for all PeriodBO objects.
            Return _primaryKeyFields
        End Get
    End Property

    ''' <summary>
    ''' Returns the name of the table.
    ''' </summary>
    Public Overrides ReadOnly Property TableName() As String
        Get
            Return "Period"
        End Get
    End Property

    ''' <summary>
    ''' Returns the schema name for the table.
    ''' </summary>
    Public Overrides ReadOnly Property TableSchema() As String
        Get
            Return "dbo"
        End Get
    End Property

    ''' <summary>
    ''' Returns an array of <see cref="System.Data.DataColumn" /> objects
    ''' representing the schema of the Period table.
    ''' </summary>
    ''' <remarks>Used by the <see cref="BusinessLayer.Fill()" /> method to create the data table.</remarks>
    Protected Overrides Function CreateTableSchema() As System.Data.DataColumn()
        ' The column types must agree with _fieldDbTypes and the typed properties. ID and
        ' PeriodNumber are Int16, so values above 32767 cannot be held.
        Return New System.Data.DataColumn() {New System.Data.DataColumn("ID", GetType(System.Int16)), New System.Data.DataColumn("PeriodNumber", GetType(System.Int16)), New System.Data.DataColumn("PeriodName", GetType(System.String)), New System.Data.DataColumn("Comment", GetType(System.String)), New System.Data.DataColumn("InsUser", GetType(System.String)), New System.Data.DataColumn("InsDate", GetType(System.DateTime)), New System.Data.DataColumn("UpdUser", GetType(System.String)), New System.Data.DataColumn("UpdDate", GetType(System.DateTime))}
    End Function

    ''' <summary>
    ''' Adds a new <see cref="BusinessRule">broken business rule</see> with the 
    ''' specified error message.
    ''' </summary>
    ''' <param name="Field">A <see cref="PeriodBOFieldNames">field name</see> for this class.</param>
    ''' <param name="ErrorMessage">The error message to display.</param>
    ''' <remarks>This method is used when evaluating complex business rules
    ''' that are not able or are difficult to evaluate using <see cref="BusinessRule">business rule attributes</see>.
    ''' In these circumstances, add your own business rules to the overridden
    ''' <see cref="BusinessLayer.CheckRules()" /> method by querying business layer fields and
    ''' using this method to register field-level errors.</remarks>
    Protected Overloads Sub AddBrokenRule(ByVal Field As PeriodBOFieldNames _
        , ByVal ErrorMessage As String)

        ' ======================================================
        ' Implementation:

        MyBase.AddBrokenRule(CType(Field, System.Enum), ErrorMessage)

    End Sub

    ''' <summary>
    ''' Adds a new <see cref="BusinessRule">broken business rule</see> with the 
    ''' specified error message.
    ''' </summary>
    ''' <param name="FieldName">A "<see cref="PeriodBOFieldNames">field name</see>" for this
    ''' class, passed in as a <see cref="String">string</see>.</param>
    ''' <param name="ErrorMessage">The error message to display.</param>
    ''' <remarks>This method is used when evaluating complex business rules
    ''' that are not able or are difficult to evaluate using <see cref="BusinessRule">business rule attributes</see>.
    ''' In these circumstances, add your own business rules to the overridden
    ''' <see cref="BusinessLayer.CheckRules()" /> method by querying business layer fields and
    ''' using this method to register field-level errors.</remarks>
    Protected Overloads Sub AddBrokenRule(ByVal FieldName As String _
        , ByVal ErrorMessage As String)

        ' ======================================================
        ' Implementation:

        MyBase.AddBrokenRule(FieldName, ErrorMessage)

    End Sub

    ''' <summary>
    ''' Adds a new <see cref="BusinessRule">broken business rule</see> with the 
    ''' specified error message resource key in <see cref="ErrorMessages" />.
    ''' </summary>
    ''' <param name="Field">A <see cref="PeriodBOFieldNames">field name</see> for this class.</param>
    ''' <param name="ErrorMessageKey">The error message <see cref="ErrorMessages">resource key</see> to display.</param>
    ''' <remarks>Adding a broken rule causes <see cref="BusinessLayer.IsValid()" /> to return <b>False</b>
    ''' and flags the current row as invalid.
    ''' This method is used when evaluating complex business rules that are 
    ''' not able or are difficult to evaluate using <see cref="BusinessRule">business rule attributes</see>.
    ''' In these circumstances, add your own business rules to the overridden
    ''' <see cref="BusinessLayer.CheckRules()" /> method by querying the business layer fields and
    ''' using this method to register field-level errors. This method raises
    ''' the <see cref="BusinessLayer.BrokenRuleAdded" /> event.</remarks>
    Protected Overloads Sub AddBrokenRuleByKey(ByVal Field As PeriodBOFieldNames _
        , ByVal ErrorMessageKey As String)
        ' ======================================================

        ' Implementation:

        MyBase.AddBrokenRuleByKey(CType(Field, System.Enum), ErrorMessageKey)


    End Sub

    ''' <summary>
    ''' Adds a new <see cref="BusinessRule">broken business rule</see> with the 
    ''' specified error message resource key in <see cref="ErrorMessages" />.
    ''' </summary>
    ''' <param name="FieldName">A "<see cref="PeriodBOFieldNames">field name</see>" for this
    ''' class, passed in as a <see cref="String">string</see>.</param>
    ''' <param name="ErrorMessageKey">The error message <see cref="ErrorMessages">resource key</see> to display.</param>
    ''' <remarks>Adding a broken rule causes <see cref="BusinessLayer.IsValid()" /> to return <b>False</b>
    ''' and flags the current row as invalid.
    ''' This method is used when evaluating complex business rules that are 
    ''' not able or are difficult to evaluate using <see cref="BusinessRule">business rule attributes</see>.
    ''' In these circumstances, add your own business rules to the overridden
    ''' <see cref="BusinessLayer.CheckRules()" /> method by querying the business layer fields and
    ''' using this method to register field-level errors. This method raises
    ''' the <see cref="BusinessLayer.BrokenRuleAdded" /> event.</remarks>
    Protected Overloads Sub AddBrokenRuleByKey(ByVal FieldName As String _
        , ByVal ErrorMessageKey As String)
        ' ======================================================

        ' Implementation:

        MyBase.AddBrokenRuleByKey(FieldName, ErrorMessageKey)


    End Sub

#End Region

#Region " Business Layer Fields Collections "

    ''' <summary>
    ''' The order and spelling here must match AllFieldNames, CreateTableSchema, the
    ''' PeriodBOFieldNames enum and every dictionary below. A column added to one place has to
    ''' be added to all of them.
    ''' </summary>
    Private Shared _allFieldsList As New List(Of String)(8) From {"ID", "PeriodNumber", "PeriodName", "Comment", "InsUser", "InsDate", "UpdUser", "UpdDate"}
    Private Shared _fieldDbTypes As New Dictionary(Of String, DbType)(8) From {{"ID", DbType.Int16}, {"PeriodNumber", DbType.Int16}, {"PeriodName", DbType.String}, {"Comment", DbType.String}, {"InsUser", DbType.String}, {"InsDate", DbType.DateTime}, {"UpdUser", DbType.String}, {"UpdDate", DbType.DateTime}}
    ''' <summary>
    ''' This holds nine entries while the other field collections hold eight. CUSTOM_FIELD maps
    ''' to no column, no typed property and no property descriptor, and GetValue or SetValue on
    ''' it throws.
    ''' </summary>
    Private Shared _fieldEnums As New BusinessLayerFieldEnumDictionary(9) From {{"ID", PeriodBOFieldNames.ID}, {"PeriodNumber", PeriodBOFieldNames.PeriodNumber}, {"PeriodName", PeriodBOFieldNames.PeriodName}, {"Comment", PeriodBOFieldNames.Comment}, {"InsUser", PeriodBOFieldNames.InsUser}, {"InsDate", PeriodBOFieldNames.InsDate}, {"UpdUser", PeriodBOFieldNames.UpdUser}, {"UpdDate", PeriodBOFieldNames.UpdDate}, {"CUSTOM_FIELD", PeriodBOFieldNames.CUSTOM_FIELD}}
    ''' <summary>
    ''' Zero is given for the non-string columns. The string limits are 50 for PeriodName and
    ''' Comment and 20 for InsUser and UpdUser.
    ''' </summary>
    Private Shared _fieldLengths As New Dictionary(Of String, Integer)(8) From {{"ID", 0}, {"PeriodNumber", 0}, {"PeriodName", 50}, {"Comment", 50}, {"InsUser", 20}, {"InsDate", 0}, {"UpdUser", 20}, {"UpdDate", 0}}
    ''' <summary>
    ''' The codes follow _fieldDbTypes: every Int16 column has 2, every String column has 203
    ''' and every DateTime column has 7. A column whose type changes needs both entries changed
    ''' together.
    ''' </summary>
    Private Shared _fieldNativeDbTypes As New Dictionary(Of String, Integer)(8) From {{"ID", 2}, {"PeriodNumber", 2}, {"PeriodName", 203}, {"Comment", 203}, {"InsUser", 203}, {"InsDate", 7}, {"UpdUser", 203}, {"UpdDate", 7}}
    ''' <summary>
    ''' Created empty, and nothing in this class adds entries, so no field is given a permission
    ''' key here.
    ''' </summary>
    Private Shared _fieldPermissionKeys As New Dictionary(Of String, String)(8)


    ''' <summary>
    ''' Returns a <see cref="List">List</see><<see cref="System.Enum.GetName">String</see>> of
    ''' all Field names in the current business object.
    ''' </summary>
    Public Overrides ReadOnly Property AllFieldsList() As List(Of String)
        Get

            ' ======================================================

            ' Implementation:

            Return _allFieldsList

            ' ======================================================

        End Get
    End Property

    ''' <summary>
    ''' Returns a <see cref="Dictionary">Dictionary</see>(Of <see cref="String" />, <see cref="DbType" />) 
    ''' <see cref="BusinessLayerFieldEnumDictionary">collection</see> for
    ''' the Field Db types in the current business object.
    ''' </summary>
    Public Overrides ReadOnly Property FieldDbTypes() As Dictionary(Of String, DbType)
        Get
            Return _fieldDbTypes
        End Get
    End Property

    ''' <summary>
    ''' Returns a <see cref="Dictionary">Dictionary</see>(Of <see cref="String" />, PeriodBOFieldNames) 
    ''' <see cref="BusinessLayerFieldEnumDictionary">collection</see> of
    ''' all Fields in the current business object.
    ''' </summary>
    Public Overrides ReadOnly Property FieldEnums() As BusinessLayerFieldEnumDictionary
        Get
            ' ======================================================

            ' Implementation:

            Return _fieldEnums

            ' ======================================================

        End Get
    End Property

    ''' <summary>
    ''' Returns a <see cref="Dictionary">Dictionary</see>(Of <see cref="String" />, <see cref="Integer" />) 
    ''' <see cref="BusinessLayerFieldEnumDictionary">collection</see> for
    ''' all Field length in the current business object.
    ''' </summary>
    Public Overrides ReadOnly Property FieldLengths() As Dictionary(Of String, Integer)
        Get
            ' ======================================================

            ' Implementation:

            Return _fieldLengths

            ' ======================================================

        End Get
    End Property

    ''' <summary>
    ''' Returns a <see cref="Dictionary">Dictionary</see>(Of <see cref="String" />, <see cref="Integer" />) 
    ''' <see cref="BusinessLayerFieldEnumDictionary">collection</see> for
    ''' all native Field Db types in the current business object.
    ''' </summary>
    Public Overrides ReadOnly Property FieldNativeDbTypes() As Dictionary(Of String, Integer)
        Get
            ' ======================================================

            ' Implementation:

            Return _fieldNativeDbTypes

            ' ======================================================

        End Get
    End Property

    ''' <summary>
    ''' Returns a <see cref="Dictionary">Dictionary</see>(Of <see cref="String" />, <see cref="String" />) 
    ''' <see cref="BusinessLayerFieldEnumDictionary">collection</see> for
    ''' all permission keys for Fields in the current business object.
    ''' </summary>
    Public Overrides ReadOnly Property FieldPermissionKeys() As Dictionary(Of String, String)
        Get
            ' ======================================================

            ' Implementation:

            Return _fieldPermissionKeys

            ' ======================================================

        End Get
    End Property

#End Region

#Region " Field Properties "

    ''' <summary>
    ''' Gets or sets the ID value in the underlying data source.
    ''' </summary>
    <System.ComponentModel.Description("ID")> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    <Browsable(False)> _
Public Property ID() As Int16
        Get
            ' There is no DBNull check, so ID must hold a value. A DBNull in the row makes
            ' this cast throw InvalidCastException.
            Return CType(MyBase.CurrentRow("ID"), Int16)
        End Get
        Set(ByVal Value As Int16)
            MyBase.CurrentRow("ID") = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the PeriodNumber value in the underlying data source.
    ''' </summary>
    <System.ComponentModel.Description("PeriodNumber")> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    <Browsable(False)> _
Public Property PeriodNumber() As Int16
        Get
            ' PeriodNumber must hold a value before it is read; DBNull in the row makes the
            ' cast throw.
            Return CType(MyBase.CurrentRow("PeriodNumber"), Int16)
        End Get
        Set(ByVal Value As Int16)
            MyBase.CurrentRow("PeriodNumber") = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the PeriodName value in the underlying data source.
    ''' </summary>
    <System.ComponentModel.Description("PeriodName")> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    <Browsable(False)> _
Public Property PeriodName() As String
        Get
            ' Unlike Comment, PeriodName has no DBNull handling, so reading a null PeriodName
            ' throws instead of returning String.Empty.
            Return CType(MyBase.CurrentRow("PeriodName"), System.String)
        End Get
        Set(ByVal Value As String)
            MyBase.CurrentRow("PeriodName") = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the Comment value in the underlying data source.
    ''' </summary>
    <System.ComponentModel.Description("Comment")> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    <Browsable(False)> _
Public Property Comment() As String
        Get
            Dim objVal = MyBase.CurrentRow("Comment")
            ' DBNull comes back as String.Empty, so this getter never returns Nothing.
            Return If(objVal Is DBNull.Value, String.Empty, CType(objVal, System.String))
        End Get
        Set(ByVal Value As String)
            ' An empty Comment is stored as DBNull instead of an empty string, and the getter
            ' turns DBNull back into String.Empty. The round trip "" -> DBNull -> "" therefore
            ' holds, and callers cannot tell a null Comment from an empty one.
            If Not Value = String.Empty Then
                MyBase.CurrentRow("Comment") = Value
            Else
                MyBase.CurrentRow("Comment") = DBNull.Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the InsUser value in the underlying data source.
    ''' </summary>
    <System.ComponentModel.Description("InsUser")> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    <Browsable(False)> _
Public Property InsUser() As String
        Get
            Dim objVal = MyBase.CurrentRow("InsUser")
            ' A null InsUser reads as String.Empty, which matches the setter that stores
            ' String.Empty as DBNull.
            Return If(objVal Is DBNull.Value, String.Empty, CType(objVal, System.String))
        End Get
        Set(ByVal Value As String)
            ' In Visual Basic, <> on strings treats Nothing as equal to "". Both Nothing and
            ' "" are therefore written as DBNull.
            If Value <> String.Empty Then
                MyBase.CurrentRow("InsUser") = Value
            Else
                MyBase.CurrentRow("InsUser") = DBNull.Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the InsDate value in the underlying data source.
    ''' </summary>
    <System.ComponentModel.Description("InsDate")> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    <Browsable(False)> _
Public Property InsDate() As Nullable(Of System.DateTime)
        Get
            Dim objVal = MyBase.CurrentRow("InsDate")
            ' DBNull becomes a Nullable without a value, so callers test HasValue instead of
            ' comparing with DBNull.
            Return If(objVal Is DBNull.Value, New Nullable(Of System.DateTime)(), CType(objVal, System.DateTime))
        End Get
        Set(ByVal Value As Nullable(Of System.DateTime))
            ' A Nullable without a value is written as DBNull, so the setter and getter
            ' round-trip Nothing.
            If Value.HasValue Then
                MyBase.CurrentRow("InsDate") = Value.Value
            Else
                MyBase.CurrentRow("InsDate") = DBNull.Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the UpdUser value in the underlying data source.
    ''' </summary>
    <System.ComponentModel.Description("UpdUser")> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    <Browsable(False)> _
Public Property UpdUser() As String
        Get
            Dim objVal = MyBase.CurrentRow("UpdUser")
            ' A null UpdUser reads as String.Empty; a blank value cannot be told apart from a
            ' missing one.
            Return If(objVal Is DBNull.Value, String.Empty, CType(objVal, System.String))
        End Get
        Set(ByVal Value As String)
            ' Nothing and "" both compare equal to String.Empty here, so either one clears
            ' UpdUser to DBNull.
            If Value <> String.Empty Then
                MyBase.CurrentRow("UpdUser") = Value
            Else
                MyBase.CurrentRow("UpdUser") = DBNull.Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the UpdDate value in the underlying data source.
    ''' </summary>
    <System.ComponentModel.Description("UpdDate")> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    <Browsable(False)> _
Public Property UpdDate() As Nullable(Of System.DateTime)
        Get
            Dim objVal = MyBase.CurrentRow("UpdDate")
            ' Same mapping as InsDate: DBNull reads back as a Nullable without a value.
            Return If(objVal Is DBNull.Value, New Nullable(Of System.DateTime)(), CType(objVal, System.DateTime))
        End Get
        Set(ByVal Value As Nullable(Of System.DateTime))
            If Value.HasValue Then
                MyBase.CurrentRow("UpdDate") = Value.Value
            Else
                MyBase.CurrentRow("UpdDate") = DBNull.Value
            End If
        End Set
    End Property

#End Region

#Region " Business Layer Fields Properties "

    ''' <summary>
    ''' An Enum of the Fields in the current business object.
    ''' </summary>
    ''' <remarks>Use this enumerator when accessing <see cref="BusinessLayer.CheckRulesOnCurrentRow" />
    ''' and <see cref="BusinessLayer.BrokenRuleAdded" /> and <see cref="BusinessLayer.BrokenRuleRemoved" />
    ''' events in the UI.</remarks>
    Public Enum PeriodBOFieldNames
        ''' <summary>
        ''' The enum members must match the entries of _fieldEnums and _propertyDescriptors one
        ''' to one.
        ''' </summary>
        ID
        PeriodNumber
        PeriodName
        Comment
        InsUser
        InsDate
        UpdUser
        UpdDate
        ''' <summary>
        ''' CUSTOM_FIELD has no column behind it; the property descriptors reject it with a
        ''' BusinessLayerException.
        ''' </summary>
        CUSTOM_FIELD
    End Enum

    ''' <summary>
    ''' Returns <b>PeriodBOFieldNames</b> as the <see cref="System.Type">Type</see> for 
    ''' this class.
    ''' </summary>
    ''' <remarks>This function is not intended to be called directly
    ''' from a Visual Basic client.</remarks>
    Public Overrides Function GetFieldEnumType() As System.Type

        ' ======================================================

        ' Implementation:

        Return GetType(PeriodBOFieldNames)

        ' ======================================================

    End Function

    ''' <summary>
    ''' Must return a <see cref="CheckFieldSecurityEventArgsBase" /> object that points
    ''' to the calling BusinessLayer's <see cref="CheckFieldSecurity" /> event.
    ''' </summary>
    ''' <param name="Field">The field to check.</param>
    Protected Overrides Function CreateNewFieldSecurityEventArgs(ByVal Field As System.Enum _
                            , ByVal CustomField As String _
                            , ByVal PermissionKey As String _
                            , ByVal Perm As PermissionInfo) As CheckFieldSecurityEventArgsBase

        ' ======================================================

        ' Implementation:

        Return New CheckFieldSecurityEventArgs(Of PeriodBOFieldNames)(Field, CustomField, PermissionKey, Perm)

        ' ======================================================

    End Function

    ''' <summary>
    ''' Raised when each field's security needs to be checked.
    ''' </summary>
    ''' <param name="sender">The source of the CheckFieldSecurity event.</param>
    ''' <param name="e">Holds the Field and the <see cref="Permission">Permission</see>
    ''' object.</param>
    ''' <remarks>When a field is initially encountered and placed in the current
    ''' <see cref="AllFieldsList">field collection</see>, this event
    ''' passes in the current <see cref="FieldPermissionKeys">permission key</see> for 
    ''' the field and a <see cref="Permission">Permission</see> object.
    ''' Change the field's permission if necessary and set the field's
    ''' <see cref="FieldPermission.VisibleOnWebPage">VisibleOnWebPage</see>
    ''' and <see cref="FieldPermission.VisibleOnWinForm">VisibleOnWinForm</see>
    ''' properties appropriately.</remarks>
    Public Event CheckFieldSecurity( _
            ByVal sender As Object _
            , ByVal e As CheckFieldSecurityEventArgs(Of PeriodBOFieldNames))

    ''' <summary>
    ''' Raises the <see cref="CheckFieldSecurity" /> event.
    ''' </summary>
    ''' <param name="e">Holds the Field and the <see cref="Permission">Permission</see>
    ''' object.</param>
    ''' <remarks>When a field is initially encountered and placed in the current
    ''' <see cref="AllFieldsList">field collection</see>, this event
    ''' passes in the current <see cref="FieldPermissionKeys">permission key</see> for 
    ''' the field and a <see cref="Permission">Permission</see> object.
    ''' Change the field's permission if necessary and set the field's
    ''' <see cref="FieldPermission.VisibleOnWebPage">VisibleOnWebPage</see>
    ''' and <see cref="FieldPermission.VisibleOnWinForm">VisibleOnWinForm</see>
    ''' properties appropriately.
    ''' 
    ''' <para>The overloaded CheckFieldSecurity(Field, CustomField)
    ''' overridable method is called after this method is executed.
    ''' </para>
    ''' </remarks>
    Protected Overrides Sub OnCheckFieldSecurity(ByVal e As CheckFieldSecurityEventArgsBase)
        ' ======================================================

        ' Implementation:

        ' Raise the CheckFieldSecurity event in the UI:
        RaiseEvent CheckFieldSecurity(Me, DirectCast(e, CheckFieldSecurityEventArgs(Of PeriodBOFieldNames)))

        ' ======================================================

    End Sub

    ' Whether the custom property descriptors have already been evaluated
    Private Shared _customDescriptorsEvaluated As Boolean = False

    ''' <summary>
    ''' When overridden in a child class, returns whether custom <see cref="System.ComponentModel.PropertyDescriptor">PropertyDescriptors</see>
    ''' have already been evaluated in <see cref="OnGetProperties(PropertyDescriptorCollection)">OnGetProperties</see>
    ''' to enable design-time binding.
    ''' </summary>
    ''' <value>A <see cref="System.Boolean">Boolean</see> value indicating
    ''' whether custom <see cref="System.ComponentModel.PropertyDescriptor">PropertyDescriptors</see>
    ''' have already been evaluated.</value>
    ''' <remarks>
    ''' <para>When overridden in a derived class, returns whether custom 
    ''' <see cref="System.ComponentModel.PropertyDescriptor">PropertyDescriptors</see>        ''' 
    ''' have already been evaluated.
    ''' </para>
    ''' <para>The <b>PeriodBO</b> class already evaluates
    ''' custom <see cref="System.ComponentModel.PropertyDescriptor">PropertyDescriptors</see>        ''' 
    ''' overridden in <see cref="BusinessLayer.OnGetProperties(PropertyDescriptorCollection)">OnGetProperties()</see>
    ''' method and does not need to be extended by derived, custom classes.
    ''' </para>
    ''' </remarks>
    Protected Overrides ReadOnly Property AreCustomDescriptorsEvaluated() As Boolean
        Get

            ' ======================================================

            ' Implementation:

            Dim previous As Boolean = _customDescriptorsEvaluated
            ' The flag is Shared, so only the very first read in the process, from any
            ' PeriodBO instance, returns False. The read also sets the flag, and every later
            ' read returns True for every instance. Reading this property therefore changes
            ' state; a debugger watch or an extra call consumes the single False.
            _customDescriptorsEvaluated = True
            ' Returning the value from before the set is what makes the first caller see False
            ' and do the evaluation once.
            Return previous

            ' ======================================================

        End Get

    End Property

    ' Field descriptors for this object
    Private Shared _propertyDescriptors As New PropertyDescriptorDictionary(13) From {
          {"ID", New PeriodBOFieldDescriptor(PeriodBOFieldNames.ID, GetType(Int16))} _
        , {"PeriodNumber", New PeriodBOFieldDescriptor(PeriodBOFieldNames.PeriodNumber, GetType(Int16))} _
        , {"PeriodName", New PeriodBOFieldDescriptor(PeriodBOFieldNames.PeriodName, GetType(System.String))} _
        , {"Comment", New PeriodBOFieldDescriptor(PeriodBOFieldNames.Comment, GetType(System.String))} _
        , {"InsUser", New PeriodBOFieldDescriptor(PeriodBOFieldNames.InsUser, GetType(System.String))} _
        , {"InsDate", New PeriodBOFieldDescriptor(PeriodBOFieldNames.InsDate, GetType(System.DateTime))} _
        , {"UpdUser", New PeriodBOFieldDescriptor(PeriodBOFieldNames.UpdUser, GetType(System.String))} _
        , {"UpdDate", New PeriodBOFieldDescriptor(PeriodBOFieldNames.UpdDate, GetType(System.DateTime))}
    }

    ''' <summary>
    ''' When overridden in a derived class, returns the <see cref="PropertyDescriptorDictionary">collection</see> of 
    ''' <see cref="System.ComponentModel.PropertyDescriptor">PropertyDescriptors</see>
    ''' that populates the Windows Form object library.
    ''' </summary>
    ''' <remarks>This property pulls up the <see cref="FieldPropertyDescriptorCollection">
    ''' collection</see>, where it is populated by 
    ''' <see cref="BusinessLayer.OnGetProperties(PropertyDescriptorcollection)">OnGetProperties</see>.
    ''' </remarks>
    Protected Overrides ReadOnly Property PropertyDescriptors() As PropertyDescriptorDictionary
        Get

            ' ======================================================

            ' Implementation:

            Return _propertyDescriptors

            ' ======================================================

        End Get
    End Property

    ''' <summary>
    ''' Provides the field property descriptors for the fields of the <see cref="PeriodBO" /> class.
    ''' </summary>
    Private Class PeriodBOFieldDescriptor
        Inherits FieldPropertyDescriptor(Of PeriodBOFieldNames)

        ''' <summary>
        ''' This is held once for all descriptors because every descriptor reports PeriodBO as
        ''' its component type.
        ''' </summary>
        Private Shared _componentType As System.Type = GetType(PeriodBO)

        Public Sub New(ByVal field As PeriodBOFieldNames, ByVal fieldType As System.Type)
            MyBase.New(field, fieldType)
        End Sub

        ''' <summary>
        ''' The component must be a PeriodBO; any other object makes the CType calls throw
        ''' InvalidCastException.
        ''' </summary>
        Public Overrides Function GetValue(ByVal component As Object) As Object
            Dim loReturn As Object

            ' Each case goes through the typed property, so the DBNull rules of those getters
            ' apply. For example, a null Comment returns String.Empty, while a null ID throws.
            Select Case MyBase.Field
                Case PeriodBOFieldNames.ID
                    loReturn = CType(component, PeriodBO).ID
                Case PeriodBOFieldNames.PeriodNumber
                    loReturn = CType(component, PeriodBO).PeriodNumber
                Case PeriodBOFieldNames.PeriodName
                    loReturn = CType(component, PeriodBO).PeriodName
                Case PeriodBOFieldNames.Comment
                    loReturn = CType(component, PeriodBO).Comment
                Case PeriodBOFieldNames.InsUser
                    loReturn = CType(component, PeriodBO).InsUser
                Case PeriodBOFieldNames.InsDate
                    loReturn = CType(component, PeriodBO).InsDate
                Case PeriodBOFieldNames.UpdUser
                    loReturn = CType(component, PeriodBO).UpdUser
                Case PeriodBOFieldNames.UpdDate
                    loReturn = CType(component, PeriodBO).UpdDate
                Case Else
                    ' Only CUSTOM_FIELD, or a value outside the enum, reaches this branch.
                    Throw New BusinessLayerException("Invalid field for the property descriptor.")
            End Select

            Return loReturn
        End Function

        Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
            ' Values are converted with the Visual Basic conversion functions before they
            ' reach the typed setters.
            Select Case MyBase.Field
                Case PeriodBOFieldNames.ID
                    ' CShort(Nothing) gives 0 and CShort("12") gives 12. A value such as 40000
                    ' is outside the Int16 range and throws OverflowException.
                    CType(component, PeriodBO).ID = CShort(value)
                Case PeriodBOFieldNames.PeriodNumber
                    CType(component, PeriodBO).PeriodNumber = CShort(value)
                Case PeriodBOFieldNames.PeriodName
                    ' CStr(Nothing) stays Nothing, which PeriodName stores without any null
                    ' mapping.
                    CType(component, PeriodBO).PeriodName = CStr(value)
                Case PeriodBOFieldNames.Comment
                    CType(component, PeriodBO).Comment = CStr(value)
                Case PeriodBOFieldNames.InsUser
                    ' A Nothing value becomes Nothing through CStr, and the InsUser setter
                    ' then stores DBNull.
                    CType(component, PeriodBO).InsUser = CStr(value)
                Case PeriodBOFieldNames.InsDate
                    ' A Nothing value converts to a Nullable without a value and is stored as
                    ' DBNull; a boxed DateTime is stored as it is.
                    CType(component, PeriodBO).InsDate = CType(value, Nullable(Of System.DateTime))
                Case PeriodBOFieldNames.UpdUser
                    CType(component, PeriodBO).UpdUser = CStr(value)
                Case PeriodBOFieldNames.UpdDate
                    CType(component, PeriodBO).UpdDate = CType(value, Nullable(Of System.DateTime))
                Case Else
                    ' The setter rejects the same fields as GetValue, so both stay symmetric.
                    Throw New BusinessLayerException("Invalid field for the property descriptor.")
            End Select
        End Sub

        ''' <summary>
        ''' Reports PeriodBO so that binding only applies these descriptors to PeriodBO
        ''' components.
        ''' </summary>
        Public Overrides ReadOnly Property ComponentType() As System.Type
            Get
                Return _componentType
            End Get
        End Property

    End Class


#End Region

#Region " DataAccessLayer Overrides "

    ''' <summary>
    ''' Sets up the event handlers for data access layer events.
    ''' </summary>
    Private Sub HookupEvents()
        ' ====================================================
        ' Implementation:

        AddHandler MyBase.CheckRulesOnCurrentRow, AddressOf CheckRulesCallback
        ' Each constructor calls HookupEvents exactly once. Calling it again would attach the
        ' handlers a second time, and each callback would then run twice per event.
        AddHandler MyBase.SetDefaultValues, AddressOf SetDefaultValuesCallback
    End Sub


    ''' <summary>
    ''' Call this procedure to fill data from the Period table, including all columns,
    ''' using the supplied period type value.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overloads Sub FillByPeriodType(ByVal type As FenlaBexPeriodTypes)
        ' ===========================================================
        ' Implementation:


        Call FillDataTable("WHERE [dbo].[Period].[PeriodType] = " & CShort(type))

    End Sub

    ''' <summary>
    ''' Filters on FenlaBexPeriodTypes.Month, as FillByPeriodType(Month) does. The
    ''' PeriodType column is used only in the WHERE clause; it is not in AllFieldNames or the
    ''' table schema, so it is never loaded into the row.
    ''' </summary>
    Public Overloads Sub FillWithMonth()
        ' ===========================================================
        ' Implementation:


        Call FillDataTable("WHERE [dbo].[Period].[PeriodType] = " & CShort(FenlaBexPeriodTypes.Month).ToString)

    End Sub


#End Region

#Region " Event Procedures Hookups "

    ''' <summary>
    ''' Evaluates common business rules on the current row before updating the data source.
    ''' </summary>
    Private Sub CheckRulesCallback(ByVal eventArgs As CheckRulesEventArgs)
        ' ===========================================================
        ' Implementation:


    End Sub

    ''' <summary>
    ''' Sets common default values for the current row when added to the business layer.
    ''' </summary>
    Private Sub SetDefaultValuesCallback()

        ' ======================================================

        ' Implementation:

    End Sub

#End Region

    ''' <summary>
    ''' The numeric values go straight into the PeriodType filter through CShort in
    ''' FillByPeriodType. For example, Quarter produces "WHERE [dbo].[Period].[PeriodType] = 1".
    ''' The order of the members is therefore part of the stored data and must match what the
    ''' table holds.
    ''' </summary>
    Enum FenlaBexPeriodTypes As Short
        Month
        Quarter
        Year
    End Enum

End Class
