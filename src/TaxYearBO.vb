Imports System.ComponentModel
Imports System.Security.Permissions
Imports MicroFour.StrataFrame
Imports MicroFour.StrataFrame.Data
Imports MicroFour.StrataFrame.Business
Imports MicroFour.StrataFrame.Resources
Imports MicroFour.StrataFrame.UI.Windows.Forms
Imports FenlaBex.Base
Imports GTS.Library
''' <summary>
''' TaxYear
''' </summary>
<System.Serializable()> _
Public Class TaxYearBO
    Inherits MicroFour.StrataFrame.Business.BusinessLayer

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' The handlers are attached after InitializeComponent, on every construction path.
        AddEventHandlers()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyBase.New()
        ' The business object is added to the given container so the container tracks it. A
        ' Nothing container throws here.
        Container.Add(Me)
        InitializeComponent()
        AddEventHandlers()
    End Sub

    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' Deserialized objects also go through InitializeComponent and AddEventHandlers, so they
        ' get the same handlers as new ones.
        MyBase.New(info, context)
        InitializeComponent()
        AddEventHandlers()
    End Sub

    ''' <summary>
    ''' Overrides Dispose(Boolean)
    ''' </summary>
    ''' <param name="disposing">True to release managed resources.</param>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' Nothing in this file assigns components, so this check skips the call while it is
            ' Nothing.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base class is always called, whether disposing is True or False.
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub InitializeComponent()
    End Sub

    ''' <summary>
    ''' Represents the method that handles the <see cref="CheckFieldSecurity" /> event.
    ''' </summary>
    Public Delegate Sub CheckFieldSecurityEventHandler(ByVal sender As Object, ByVal e As CheckFieldSecurityEventArgs(Of TaxYearBOFieldNames))


#Region " Field Enum "

    ''' <summary>
    ''' Enum that reflects all of the fields in TaxYear.
    ''' </summary>
    Public Enum TaxYearBOFieldNames
        TaxYear
        TaxYearDesc
        StartDate
        EndDate
        InsUser
        InsDate
        UpdUser
        UpdDate
        CUSTOM_FIELD
    End Enum

#End Region

#Region " Required Fields "

    ''' <summary>
    ''' Gets and sets collection of required fields for this BO.
    ''' </summary>
    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overrides Property RequiredFields() As RequiredFieldsCollection
        Get
            Return MyBase.RequiredFields
        End Get
        Set(ByVal value As RequiredFieldsCollection)
            MyBase.RequiredFields = value
        End Set
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overrides Property ParentRelationship() As MicroFour.StrataFrame.Business.IBusinessParentRelationship
        Get
            Return MyBase.ParentRelationship
        End Get
        Set(ByVal value As MicroFour.StrataFrame.Business.IBusinessParentRelationship)
            MyBase.ParentRelationship = value
        End Set
    End Property
#End Region

#Region " Table/Database Attributes "

    ''' <summary>
    ''' The key is the single column TaxYear. This array is shared by every instance and
    ''' PrimaryKeyFields hands it out directly, so a caller that writes into it changes the key for
    ''' all of them.
    ''' </summary>
    Private Shared mPrimaryKeyFields As String() = New String() {"TaxYear"}

    ''' <summary>
    ''' Gets the name of all of the fields in the associated database table.
    ''' </summary>
    Protected Overrides ReadOnly Property AllFieldNames() As String
        Get
            ' This list must name the same eight columns, in the same order, as CreateTableSchema,
            ' mAllFields and the other dictionaries. A name added in one place only leaves
            ' the lists out of step.
            Return "TaxYear,TaxYearDesc,StartDate,EndDate,InsUser,InsDate,UpdUser,UpdDate"
        End Get
    End Property
    ''' <summary>
    ''' Gets the name of the database that this business object belongs to.
    ''' </summary>
    ''' <value>Database</value>
    ''' <returns>String</returns>
    Public Overrides ReadOnly Property Database() As String
        Get
            ' This is the key of the database connection, not a database name.
            Return "default"
        End Get
    End Property
    ''' <summary>
    ''' Gets the field(s) that make up the primary key for this table.
    ''' </summary>
    ''' <value>PrimaryKeyFields</value>
    ''' <returns>String()</returns>
    Public Overrides ReadOnly Property PrimaryKeyFields() As String()
        Get
            ' The shared array is returned as is, not as a copy.
            Return mPrimaryKeyFields
        End Get
    End Property

    ''' <summary>
    ''' Gets the name of the database table that corresponds to this business object.
    ''' </summary>
    ''' <value>TableName</value>
    ''' <returns>String</returns>
    Public Overrides Readonly Property TableName() As String
        Get
            Return "TaxYear"
        End Get
    End Property


    ''' <summary>
    ''' Gets the name of the table schema.
    ''' </summary>
    Public Overrides ReadOnly Property TableSchema() As String
        Get
            Return "dbo"
        End Get
    End Property
    ''' <summary>
    ''' Creates the table schema.
    ''' </summary>
    Protected Overrides Function CreateTableSchema() As System.Data.DataColumn()
        ' An upper bound of 7 gives eight slots, indexes 0 to 7, one for each column in
        ' AllFieldNames.
        Dim results(7) As System.Data.DataColumn
        With results
            ' TaxYear is Int16 here, Short in its property, DbType.Int16 in the dictionaries and
            ' GetType(Int16) in its descriptor. A change of type must be made in all four places.
            .SetValue(New System.Data.DataColumn("TaxYear", GetType(System.Int16)), 0)
            .SetValue(New System.Data.DataColumn("TaxYearDesc", GetType(System.String)), 1)
            .SetValue(New System.Data.DataColumn("StartDate", GetType(System.DateTime)), 2)
            .SetValue(New System.Data.DataColumn("EndDate", GetType(System.DateTime)), 3)
            .SetValue(New System.Data.DataColumn("InsUser", GetType(System.String)), 4)
            .SetValue(New System.Data.DataColumn("InsDate", GetType(System.DateTime)), 5)
            .SetValue(New System.Data.DataColumn("UpdUser", GetType(System.String)), 6)
            .SetValue(New System.Data.DataColumn("UpdDate", GetType(System.DateTime)), 7)
        End With
        Return results
    End Function
#End Region

#Region " Custom Methods "

    ''' <summary>
    ''' Adds a broken business rule.  The method is typically called from the OnCheckingRules.
    ''' </summary>
    Protected Sub AddBrokenRule(ByVal Field As TaxYearBOFieldNames, ByVal ErrorMessage As String)
        ' The cast to System.Enum selects the base overload that takes an enum, keeping the typed
        ' field rather than a string name.
        MyBase.AddBrokenRule(CType(Field, System.Enum), ErrorMessage)
    End Sub
    ''' <summary>
    ''' Adds a broken business rule.  The method is typically called from the OnCheckingRules.
    ''' </summary>
    Protected Sub AddBrokenRule(ByVal FieldName As String, ByVal ErrorMessage As String)
        MyBase.AddBrokenRule(FieldName, ErrorMessage)
    End Sub

    ''' <summary>
    ''' Adds a broken business rule using a text message stored in the database referenced by the key 'ErrorMessageKey'.  The method is typically called from the OnCheckingRules.
    ''' </summary>
    Protected Sub AddBrokenRuleByKey(ByVal Field As TaxYearBOFieldNames, ByVal ErrorMessageKey As String)
        MyBase.AddBrokenRuleByKey(CType(Field, System.Enum), ErrorMessageKey)
    End Sub
    ''' <summary>
    ''' Adds a broken business rule using a text message stored in the database referenced by the key 'ErrorMessageKey'.  The method is typically called from the OnCheckingRules.
    ''' </summary>
    Protected Sub AddBrokenRuleByKey(ByVal FieldName As String, ByVal ErrorMessageKey As String)
        MyBase.AddBrokenRuleByKey(FieldName, ErrorMessageKey)
    End Sub
#End Region

#Region " Dictionaries "

    Private Shared mAllFields As List(Of String)
    Private Shared mFieldDbTypes As System.Collections.Generic.Dictionary(Of String, System.Data.DbType)
    Private Shared mFieldEnums As BusinessLayerFieldEnumDictionary
    Private Shared mFieldLengths As System.Collections.Generic.Dictionary(Of String, Integer)
    Private Shared mFieldNativeDbTypes As System.Collections.Generic.Dictionary(Of String, Integer)
    Private Shared mFieldPermissionKeys As System.Collections.Generic.Dictionary(Of String, String)

    ''' <summary>
    ''' Gets the full list of all of the fields.
    ''' </summary>
    Public Overrides ReadOnly Property AllFieldsList() As List(Of String)
        Get
            Return mAllFields
        End Get
    End Property

    ''' <summary>
    ''' Gets the generic DbType of each field where the field name is the key and the DbType is the value.
    ''' </summary>
    Public Overrides ReadOnly Property FieldDbTypes() As System.Collections.Generic.Dictionary(Of String, System.Data.DbType)
        Get
            Return mFieldDbTypes
        End Get
    End Property

    ''' <summary>
    ''' Gets the fields enum type of each field where the name is the key and the TaxYearBOFieldNames is the value.
    ''' </summary>
    Public Overrides ReadOnly Property FieldEnums() As BusinessLayerFieldEnumDictionary
        Get
            Return mFieldEnums
        End Get
    End Property

    ''' <summary>
    ''' Gets the size of each field where field name is the key and the maximum length is the value.
    ''' </summary>
    Public Overrides ReadOnly Property FieldLengths() As System.Collections.Generic.Dictionary(Of String, Integer)
        Get
            Return mFieldLengths
        End Get
    End Property

    ''' <summary>
    ''' Gets the specific native database type of each field where the field name is the key and the native type is the value.
    ''' </summary>
    Public Overrides ReadOnly Property FieldNativeDbTypes() As System.Collections.Generic.Dictionary(Of String, Integer)
        Get
            Return mFieldNativeDbTypes
        End Get
    End Property

    ''' <summary>
    ''' Gets the base permission names of each field where field name is the key.
    ''' </summary>
    Public Overrides ReadOnly Property FieldPermissionKeys() As System.Collections.Generic.Dictionary(Of String, String)
        Get
            Return mFieldPermissionKeys
        End Get
    End Property
#End Region

#Region " Field Properties "

    ''' <summary>
    ''' Gets or sets TaxYear.
    ''' </summary>
    ''' <value>TaxYear</value>
    ''' <returns>Short</returns>
    <BusinessFieldDisplayInEditor()> _
    <Description("TaxYear")> _
    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property TaxYear() As Short
        Get
            ' TaxYear is not nullable. If the cell still holds DBNull, as on a new row before it
            ' is assigned, this cast throws.
            Return CType(CurrentRow.Item("TaxYear"), Short)
        End Get
        Set(ByVal value As Short)
            CurrentRow.Item("TaxYear") = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or sets TaxYearDesc.  Nullable.
    ''' </summary>
    ''' <value>TaxYearDesc</value>
    ''' <returns>String</returns>
    <Description("TaxYearDesc")> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Browsable(False)> _
    <BusinessFieldDisplayInEditor()> _
    Public Property TaxYearDesc() As String
        Get
            Dim value As Object = CurrentRow.Item("TaxYearDesc")
            If value Is System.DBNull.Value Then
                Return String.Empty
            Else
                Return CType(value, String)
            End If
        End Get
        Set(ByVal value As String)
            ' VB string comparison treats Nothing as equal to String.Empty, so both Nothing and ""
            ' store DBNull. The getter turns DBNull back into String.Empty, so "" round-trips as
            ' "".
            If (value <> String.Empty) Then
                CurrentRow.Item("TaxYearDesc") = value
            Else
                CurrentRow.Item("TaxYearDesc") = DBNull.Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Gets or sets StartDate.  Nullable.
    ''' </summary>
    ''' <value>StartDate</value>
    ''' <returns>DateTime</returns>
    <Description("StartDate")> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Browsable(False)> _
    <BusinessFieldDisplayInEditor()> _
    Public Property StartDate() As System.Nullable(Of DateTime)
        Get
            Dim value As Object = CurrentRow.Item("StartDate")
            If value Is System.DBNull.Value Then
                ' Returning Nothing from a Nullable(Of DateTime) yields a value with HasValue
                ' False, so a DBNull cell reads as no date.
                Return Nothing
            Else
                Return CType(value, DateTime)
            End If
        End Get
        Set(ByVal value As System.Nullable(Of DateTime))
            ' A Nullable value with no value is written as DBNull, so the getter returns no date
            ' for it again.
            If value.HasValue() Then
                CurrentRow.Item("StartDate") = value.Value
            Else
                CurrentRow.Item("StartDate") = DBNull.Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Gets or sets EndDate.  Nullable.
    ''' </summary>
    ''' <value>EndDate</value>
    ''' <returns>DateTime</returns>
    <Description("EndDate")> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Browsable(False)> _
    <BusinessFieldDisplayInEditor()> _
    Public Property EndDate() As System.Nullable(Of DateTime)
        Get
            Dim value As Object = CurrentRow.Item("EndDate")
            If value Is System.DBNull.Value Then
                Return Nothing
            Else
                Return CType(value, DateTime)
            End If
        End Get
        Set(ByVal value As System.Nullable(Of DateTime))
            If value.HasValue() Then
                CurrentRow.Item("EndDate") = value.Value
            Else
                CurrentRow.Item("EndDate") = DBNull.Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Gets or sets InsUser.  Nullable.
    ''' </summary>
    ''' <value>InsUser</value>
    ''' <returns>String</returns>
    <Description("InsUser")> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Browsable(False)> _
    <BusinessFieldDisplayInEditor()> _
    Public Property InsUser() As String
        Get
            Dim value As Object = CurrentRow.Item("InsUser")
            If value Is System.DBNull.Value Then
                Return String.Empty
            Else
                Return CType(value, String)
            End If
        End Get
        Set(ByVal value As String)
            ' The same rule as TaxYearDesc applies: Nothing or "" is stored as DBNull and read
            ' back as String.Empty.
            If (value <> String.Empty) Then
                CurrentRow.Item("InsUser") = value
            Else
                CurrentRow.Item("InsUser") = DBNull.Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Gets or sets InsDate.  Nullable.
    ''' </summary>
    ''' <value>InsDate</value>
    ''' <returns>DateTime</returns>
    <Description("InsDate")> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Browsable(False)> _
    <BusinessFieldDisplayInEditor()> _
    Public Property InsDate() As System.Nullable(Of DateTime)
        Get
            Dim value As Object = CurrentRow.Item("InsDate")
            If value Is System.DBNull.Value Then
                Return Nothing
            Else
                Return CType(value, DateTime)
            End If
        End Get
        Set(ByVal value As System.Nullable(Of DateTime))
            If value.HasValue() Then
                CurrentRow.Item("InsDate") = value.Value
            Else
                CurrentRow.Item("InsDate") = DBNull.Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Gets or sets UpdUser.  Nullable.
    ''' </summary>
    ''' <value>UpdUser</value>
    ''' <returns>String</returns>
    <Description("UpdUser")> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Browsable(False)> _
    <BusinessFieldDisplayInEditor()> _
    Public Property UpdUser() As String
        Get
            Dim value As Object = CurrentRow.Item("UpdUser")
            If value Is System.DBNull.Value Then
                Return String.Empty
            Else
                Return CType(value, String)
            End If
        End Get
        Set(ByVal value As String)
            ' The same rule as TaxYearDesc applies: Nothing or "" is stored as DBNull and read
            ' back as String.Empty.
            If (value <> String.Empty) Then
                CurrentRow.Item("UpdUser") = value
            Else
                CurrentRow.Item("UpdUser") = DBNull.Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Gets or sets UpdDate.  Nullable.
    ''' </summary>
    ''' <value>UpdDate</value>
    ''' <returns>DateTime</returns>
    <Description("UpdDate")> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Browsable(False)> _
    <BusinessFieldDisplayInEditor()> _
    Public Property UpdDate() As System.Nullable(Of DateTime)
        Get
            Dim value As Object = CurrentRow.Item("UpdDate")
            If value Is System.DBNull.Value Then
                Return Nothing
            Else
                Return CType(value, DateTime)
            End If
        End Get
        Set(ByVal value As System.Nullable(Of DateTime))
            If value.HasValue() Then
                CurrentRow.Item("UpdDate") = value.Value
            Else
                CurrentRow.Item("UpdDate") = DBNull.Value
            End If
        End Set
    End Property
#End Region

#Region " Field Security "

    ''' <summary>
    ''' Gets the business object's enumerator type for fields.
    ''' </summary>
    Public Overrides Function GetFieldEnumType() As System.Type
        Return GetType(TaxYearBOFieldNames)
    End Function

    ''' <summary>
    ''' Creates a new instance of <see cref="CheckFieldSecurityEventArgs(Of TaxYearBOFieldNames)" />.
    ''' </summary>
    ''' <param name="Field">Instance of the enum that represents the field.</param>
    ''' <param name="PermissionKey">The base permission key to be used.</param>
    ''' <param name="Perm">Reference to the permission.</param>
    ''' <returns>CheckFieldSecurityEventArgs(Of TaxYearBOFieldNames)</returns>
    Protected Overrides Function CreateNewFieldSecurityEventArgs(ByVal Field As System.Enum, ByVal CustomField As String, ByVal PermissionKey As String, ByVal Perm As MicroFour.StrataFrame.Security.PermissionInfo) As MicroFour.StrataFrame.Business.CheckFieldSecurityEventArgsBase
        ' The args are always built with this class's enum, which is what lets
        ' OnCheckFieldSecurity cast them back without failing.
        Return New CheckFieldSecurityEventArgs(Of TaxYearBOFieldNames)(Field, CustomField, PermissionKey, Perm)
    End Function

    ''' <summary>
    ''' Occurs when field-level security is checked for <see cref="TaxYearBO" />.
    ''' </summary>
    Public Shadows Event CheckFieldSecurity As CheckFieldSecurityEventHandler

    ''' <summary>
    ''' Overrides OnCheckFieldSecurity(CheckFieldSecurityEventArgs(Of TaxYearBOFieldNames))
    ''' </summary>
    ''' <param name="e">Instance of <see cref="CheckFieldSecurityEventArgs(Of TaxYearBOFieldNames)" /> information.</param>
    Protected Overrides Sub OnCheckFieldSecurity(ByVal e As MicroFour.StrataFrame.Business.CheckFieldSecurityEventArgsBase)
        ' The cast holds only for args made by CreateNewFieldSecurityEventArgs. Args of any other
        ' type would throw here.
        RaiseEvent CheckFieldSecurity(Me, CType(e, CheckFieldSecurityEventArgs(Of TaxYearBOFieldNames)))
    End Sub
#End Region

#Region " Descriptors "

    Private Shared mCustomDescriptorsEvaluated As Boolean = False

    ''' <remarks>
    ''' This is just a flag to notify the system that the custom descriptors have already been evaluated.
    ''' </remarks>
    Protected Overrides ReadOnly Property AreCustomDescriptorsEvaluated() As Boolean
        Get
            ' This reads and sets the flag in one step. The first call in the process returns
            ' False and every later call returns True. The flag is Shared, so this holds across
            ' all instances, not per object.
            Dim evaluated As Boolean = mCustomDescriptorsEvaluated
            mCustomDescriptorsEvaluated = True
            Return evaluated
        End Get
    End Property

    ''' <summary>
    ''' The dictionary is created with room for 13 entries, but the shared constructor adds only
    ''' eight.
    ''' </summary>
    Private Shared mDescriptors As PropertyDescriptorDictionary = New PropertyDescriptorDictionary(13)

    ''' <summary>
    ''' Holds the property descriptors.
    ''' </summary>
    Protected Overrides ReadOnly Property PropertyDescriptors() As MicroFour.StrataFrame.Business.PropertyDescriptorDictionary
        Get
            Return mDescriptors
        End Get
    End Property

    ''' <summary>
    ''' This runs once per process, before the type is first used, and fills every shared
    ''' dictionary. The instance properties return these same objects, so a change made through one
    ''' instance is seen by all.
    ''' </summary>
    Shared Sub New()
        mDescriptors.Add("TaxYear", New FieldDescriptor(TaxYearBOFieldNames.TaxYear, GetType(Int16)))
        mDescriptors.Add("TaxYearDesc", New FieldDescriptor(TaxYearBOFieldNames.TaxYearDesc, GetType(String)))
        mDescriptors.Add("StartDate", New FieldDescriptor(TaxYearBOFieldNames.StartDate, GetType(DateTime)))
        mDescriptors.Add("EndDate", New FieldDescriptor(TaxYearBOFieldNames.EndDate, GetType(DateTime)))
        mDescriptors.Add("InsUser", New FieldDescriptor(TaxYearBOFieldNames.InsUser, GetType(String)))
        mDescriptors.Add("InsDate", New FieldDescriptor(TaxYearBOFieldNames.InsDate, GetType(DateTime)))
        mDescriptors.Add("UpdUser", New FieldDescriptor(TaxYearBOFieldNames.UpdUser, GetType(String)))
        mDescriptors.Add("UpdDate", New FieldDescriptor(TaxYearBOFieldNames.UpdDate, GetType(DateTime)))

        ' The capacity of 8 matches the eight table columns.
        mAllFields = New List(Of String)(8)
        mAllFields.Add("TaxYear")
        mAllFields.Add("TaxYearDesc")
        mAllFields.Add("StartDate")
        mAllFields.Add("EndDate")
        mAllFields.Add("InsUser")
        mAllFields.Add("InsDate")
        mAllFields.Add("UpdUser")
        mAllFields.Add("UpdDate")

        mFieldDbTypes = New System.Collections.Generic.Dictionary(Of String, System.Data.DbType)(8)
        mFieldDbTypes.Add("TaxYear", System.Data.DbType.Int16)
        mFieldDbTypes.Add("TaxYearDesc", System.Data.DbType.String)
        mFieldDbTypes.Add("StartDate", System.Data.DbType.DateTime)
        mFieldDbTypes.Add("EndDate", System.Data.DbType.DateTime)
        mFieldDbTypes.Add("InsUser", System.Data.DbType.String)
        mFieldDbTypes.Add("InsDate", System.Data.DbType.DateTime)
        mFieldDbTypes.Add("UpdUser", System.Data.DbType.String)
        mFieldDbTypes.Add("UpdDate", System.Data.DbType.DateTime)

        ' This map has nine entries, one more than the others, because CUSTOM_FIELD is included.
        ' CUSTOM_FIELD has no column, no descriptor and no property, and the descriptor's GetValue
        ' and SetValue throw for it.
        mFieldEnums = New BusinessLayerFieldEnumDictionary(9)
        mFieldEnums.Add("TaxYear", TaxYearBOFieldNames.TaxYear)
        mFieldEnums.Add("TaxYearDesc", TaxYearBOFieldNames.TaxYearDesc)
        mFieldEnums.Add("StartDate", TaxYearBOFieldNames.StartDate)
        mFieldEnums.Add("EndDate", TaxYearBOFieldNames.EndDate)
        mFieldEnums.Add("InsUser", TaxYearBOFieldNames.InsUser)
        mFieldEnums.Add("InsDate", TaxYearBOFieldNames.InsDate)
        mFieldEnums.Add("UpdUser", TaxYearBOFieldNames.UpdUser)
        mFieldEnums.Add("UpdDate", TaxYearBOFieldNames.UpdDate)
        mFieldEnums.Add("CUSTOM_FIELD", TaxYearBOFieldNames.CUSTOM_FIELD)

        ' Only the text columns carry a length: 50 for TaxYearDesc and 20 for each user column.
        ' Every non-text column is given 0.
        mFieldLengths = New System.Collections.Generic.Dictionary(Of String, Integer)(8)
        mFieldLengths.Add("TaxYear", 0)
        mFieldLengths.Add("TaxYearDesc", 50)
        mFieldLengths.Add("StartDate", 0)
        mFieldLengths.Add("EndDate", 0)
        mFieldLengths.Add("InsUser", 20)
        mFieldLengths.Add("InsDate", 0)
        mFieldLengths.Add("UpdUser", 20)
        mFieldLengths.Add("UpdDate", 0)

        ' Each column of the same .NET type is given the same code here: every DateTime column
        ' shares one value and every String column shares another.
        mFieldNativeDbTypes = New System.Collections.Generic.Dictionary(Of String, Integer)(8)
        mFieldNativeDbTypes.Add("TaxYear", 2)
        mFieldNativeDbTypes.Add("TaxYearDesc", 203)
        mFieldNativeDbTypes.Add("StartDate", 7)
        mFieldNativeDbTypes.Add("EndDate", 7)
        mFieldNativeDbTypes.Add("InsUser", 203)
        mFieldNativeDbTypes.Add("InsDate", 7)
        mFieldNativeDbTypes.Add("UpdUser", 203)
        mFieldNativeDbTypes.Add("UpdDate", 7)

        ' This dictionary is created but stays empty, so no field name has a permission key in it.
        mFieldPermissionKeys = New System.Collections.Generic.Dictionary(Of String, String)(8)
    End Sub

    ''' <summary>
    ''' Derived from MicroFour.StrataFrame.Business.FieldPropertyDescriptor
    ''' </summary>
    Private Class FieldDescriptor
        Inherits FieldPropertyDescriptor(Of TaxYearBOFieldNames)

        ''' <summary>
        ''' This is Shared, so every descriptor reports TaxYearBO as its component type.
        ''' </summary>
        Private Shared mComponentType As Type = GetType(TaxYearBO)

        Public Sub New(ByVal field As TaxYearBOFieldNames, ByVal type As Type)
            MyBase.New(field, type)
        End Sub

        Public Overrides Function GetValue(ByVal component As Object) As Object
            ' The component is cast to TaxYearBO, so any other object throws InvalidCastException.
            ' A field without a case below, such as CUSTOM_FIELD, reaches Case Else and throws.
            Select Case Me.Field
                Case TaxYearBOFieldNames.TaxYear
                    Return CType(component, TaxYearBO).TaxYear
                Case TaxYearBOFieldNames.TaxYearDesc
                    Return CType(component, TaxYearBO).TaxYearDesc
                Case TaxYearBOFieldNames.StartDate
                    Return CType(component, TaxYearBO).StartDate
                Case TaxYearBOFieldNames.EndDate
                    Return CType(component, TaxYearBO).EndDate
                Case TaxYearBOFieldNames.InsUser
                    Return CType(component, TaxYearBO).InsUser
                Case TaxYearBOFieldNames.InsDate
                    Return CType(component, TaxYearBO).InsDate
                Case TaxYearBOFieldNames.UpdUser
                    Return CType(component, TaxYearBO).UpdUser
                Case TaxYearBOFieldNames.UpdDate
                    Return CType(component, TaxYearBO).UpdDate
                Case Else
                    Throw New BusinessLayerException("CodeWasntPreparedToDealWithThis")
            End Select
        End Function

        Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
            Select Case Me.Field
                Case TaxYearBOFieldNames.TaxYear
                    ' CType(Nothing, Int16) gives 0, so passing Nothing through the descriptor
                    ' stores year 0 rather than DBNull.
                    CType(component, TaxYearBO).TaxYear = CType(value, Int16)
                    Exit Sub
                Case TaxYearBOFieldNames.TaxYearDesc
                    CType(component, TaxYearBO).TaxYearDesc = CType(value, String)
                    Exit Sub
                Case TaxYearBOFieldNames.StartDate
                    ' CType(Nothing, Nullable(Of DateTime)) gives no value, which the property
                    ' setter stores as DBNull.
                    CType(component, TaxYearBO).StartDate = CType(value, System.Nullable(Of DateTime))
                    Exit Sub
                Case TaxYearBOFieldNames.EndDate
                    CType(component, TaxYearBO).EndDate = CType(value, System.Nullable(Of DateTime))
                    Exit Sub
                Case TaxYearBOFieldNames.InsUser
                    CType(component, TaxYearBO).InsUser = CType(value, String)
                    Exit Sub
                Case TaxYearBOFieldNames.InsDate
                    CType(component, TaxYearBO).InsDate = CType(value, System.Nullable(Of DateTime))
                    Exit Sub
                Case TaxYearBOFieldNames.UpdUser
                    CType(component, TaxYearBO).UpdUser = CType(value, String)
                    Exit Sub
                Case TaxYearBOFieldNames.UpdDate
                    CType(component, TaxYearBO).UpdDate = CType(value, System.Nullable(Of DateTime))
                    Exit Sub
                Case Else
                    Throw New BusinessLayerException("CodeWasntPreparedToDealWithThis")
            End Select
        End Sub

        ''' <summary>
        ''' Represents the type of top level parent as a <see cref="System.Type" />.
        ''' </summary>
        Public Overrides ReadOnly Property ComponentType() As System.Type
            Get
                Return mComponentType
            End Get
        End Property
    End Class
#End Region

#Region " Fill All Records "

    ''' <summary>
    ''' Retrieves all records from the TaxYear table in the database.
    ''' </summary>
    Public Sub FillAll()
        ' This loads whatever rows the named command returns. No filter or parameter is passed.
        Me.FillDataTable("GATEKEEPER_f_TaxYear_Sel_DDL")
    End Sub

#End Region

#Region " BO Events "

    Private Sub AddEventHandlers()
        ' Each constructor calls this once, so every instance gets one rule handler and one
        ' default-values handler. OnCheckingRules adds no broken rules, so a row passes the checks
        ' at this level.
        AddHandler Me.CheckRulesOnCurrentRow, AddressOf OnCheckingRules
        AddHandler Me.SetDefaultValues, AddressOf OnSetDefaultValues
    End Sub

    ''' <summary>
    ''' Derived from MicroFour.StrataFrame.Business.BusinessLayer
    ''' </summary>
    Private Sub OnCheckingRules(ByVal e As MicroFour.StrataFrame.Business.CheckRulesEventArgs)

    End Sub

    ''' <summary>
    ''' Derived from MicroFour.StrataFrame.Business.BusinessLayer
    ''' </summary>
    Private Sub OnSetDefaultValues()

        ' A new row starts with every nullable column set to DBNull, so dates read as no value and
        ' user names read as String.Empty. TaxYear is not set here, so it must be assigned before
        ' it is read.
        CurrentRow("UpdDate") = DBNull.Value
        CurrentRow("InsDate") = DBNull.Value
        CurrentRow("StartDate") = DBNull.Value
        CurrentRow("EndDate") = DBNull.Value
        CurrentRow("InsUser") = DBNull.Value
        CurrentRow("UpdUser") = DBNull.Value

    End Sub

#End Region


End Class
