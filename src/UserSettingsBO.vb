' Keeps a settings record of four columns (an integer ID and three Boolean flags) in a StrataFrame
' business object whose saves go to an XML file instead of a table. The shared constructor builds
' the field metadata once, and the base class reads it through the overridden properties, all
' keyed by the column names in CreateTableSchema. FillFromXml loads the object: it reads the file
' if it exists, or fills from the data layer and writes the file at once. Each Save and SaveByForm
' call ends in SaveToXml, which writes the table and, on success, reloads it from the file. The
' nested Field_Descriptor lets binding code get and set the four typed properties by enum value.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports FenlaBex.Base
Imports MicroFour.StrataFrame.Business
Imports MicroFour.StrataFrame.Data
Imports MicroFour.StrataFrame.Security
Imports MicroFour.StrataFrame.UI.Windows.Forms

<Serializable()> _
Public Class UserSettingsBO
    Inherits BusinessLayer

#Region " Private Fields "

    ''' <summary>
    ''' Disposed in Dispose when set; InitializeComponent leaves it unassigned, so it stays Nothing
    ''' unless other code sets it.
    ''' </summary>
    Private components As IContainer

    ''' <summary>
    ''' These shared fields are filled once by the shared constructor and returned as-is by the
    ''' overrides, so every instance sees the same collection objects and a change made through one
    ''' instance shows in all.
    ''' </summary>
    Private Shared _PrimaryKeyFields As String()
    Private Shared _AllFieldsList As List(Of String)
    Private Shared _FieldDbTypes As Dictionary(Of String, DbType)
    Private Shared _FieldEnums As BusinessLayerFieldEnumDictionary
    Private Shared _FieldLengths As Dictionary(Of String, Integer)
    Private Shared _FieldNativeDbTypes As Dictionary(Of String, Integer)
    Private Shared _FieldPermissionKeys As Dictionary(Of String, String)
    ''' <summary>
    ''' Starts False and becomes True on the first read of AreCustomDescriptorsEvaluated, for the
    ''' whole type rather than per instance.
    ''' </summary>
    Private Shared _CustomDescriptorsEvaluated As Boolean
    Private Shared _PropertyDescriptors As PropertyDescriptorDictionary

#End Region

#Region " Shared Constructor "

    ''' <summary>
    ''' Runs once before the type is first used, so the metadata is ready before any instance calls
    ''' the base class. The four column names must match CreateTableSchema and the enum, or lookups
    ''' by name in the base class will miss.
    ''' </summary>
    Shared Sub New()
        'Define all field names in string array.
        _PrimaryKeyFields = New String() {"ID"}
        _CustomDescriptorsEvaluated = False

        _PropertyDescriptors = New PropertyDescriptorDictionary(9)
        _PropertyDescriptors.Add("ID", New Field_Descriptor(UserSettingsBOFieldNames.ID, GetType(Integer)))
        _PropertyDescriptors.Add("BackupOnExit", New Field_Descriptor(UserSettingsBOFieldNames.BackupOnExit, GetType(Boolean)))
        _PropertyDescriptors.Add("InvoiceMsgDisable", New Field_Descriptor(UserSettingsBOFieldNames.InvoiceMsgDisable, GetType(Boolean)))
        _PropertyDescriptors.Add("UseAccountNames", New Field_Descriptor(UserSettingsBOFieldNames.UseAccountNames, GetType(Boolean)))

        _AllFieldsList = New List(Of String)(4)
        _AllFieldsList.Add("ID")
        _AllFieldsList.Add("BackupOnExit")
        _AllFieldsList.Add("InvoiceMsgDisable")
        _AllFieldsList.Add("UseAccountNames")

        _FieldDbTypes = New Dictionary(Of String, DbType)(4)
        _FieldDbTypes.Add("ID", DbType.Int32)
        _FieldDbTypes.Add("BackupOnExit", DbType.Boolean)
        _FieldDbTypes.Add("InvoiceMsgDisable", DbType.Boolean)
        _FieldDbTypes.Add("UseAccountNames", DbType.Boolean)

        ' Unlike the other maps, this one also holds CUSTOM_FIELD, giving five entries against
        ' four columns.
        _FieldEnums = New BusinessLayerFieldEnumDictionary(5)
        _FieldEnums.Add("ID", UserSettingsBOFieldNames.ID)
        _FieldEnums.Add("BackupOnExit", UserSettingsBOFieldNames.BackupOnExit)
        _FieldEnums.Add("InvoiceMsgDisable", UserSettingsBOFieldNames.InvoiceMsgDisable)
        _FieldEnums.Add("UseAccountNames", UserSettingsBOFieldNames.UseAccountNames)
        _FieldEnums.Add("CUSTOM_FIELD", UserSettingsBOFieldNames.CUSTOM_FIELD)

        _FieldLengths = New Dictionary(Of String, Integer)(4)
        _FieldLengths.Add("ID", 0)
        _FieldLengths.Add("BackupOnExit", 0)
        _FieldLengths.Add("InvoiceMsgDisable", 0)
        _FieldLengths.Add("UseAccountNames", 0)

        _FieldNativeDbTypes = New Dictionary(Of String, Integer)(4)
        _FieldNativeDbTypes.Add("ID", 3)
        _FieldNativeDbTypes.Add("BackupOnExit", 11)
        _FieldNativeDbTypes.Add("InvoiceMsgDisable", 11)
        _FieldNativeDbTypes.Add("UseAccountNames", 11)

        ' Left empty, so no field here has a permission key.
        _FieldPermissionKeys = New Dictionary(Of String, String)(4)
    End Sub

#End Region

#Region " Constructors "

    <DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Each constructor wires the rule handlers, so every instance has them however it was
        ' created.
        AddEventHandlers()
    End Sub

    <DebuggerNonUserCode()> _
    Public Sub New(ByVal Container As IContainer)
        MyBase.New()
        ' Registers this instance with the container, which disposes it when the container itself
        ' is disposed.
        Container.Add(Me)
        InitializeComponent()
        AddEventHandlers()
    End Sub

    ''' <summary>
    ''' Deserialization constructor required by the Serializable attribute; the base restores the
    ''' data, and handlers are wired again here.
    ''' </summary>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
        InitializeComponent()
        AddEventHandlers()
    End Sub

    <DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose, not from a finalizer.
        If disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    <DebuggerNonUserCode()> _
    Private Sub InitializeComponent()
    End Sub

#End Region

#Region " Base Class Overrides "

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Browsable(False)> _
    Public Overrides Property RequiredFields() As RequiredFieldsCollection
        Get
            Return MyBase.RequiredFields
        End Get
        Set(ByVal value As RequiredFieldsCollection)
            MyBase.RequiredFields = value
        End Set
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overrides Property ParentRelationship() As IBusinessParentRelationship
        Get
            Return MyBase.ParentRelationship
        End Get
        Set(ByVal value As IBusinessParentRelationship)
            MyBase.ParentRelationship = value
        End Set
    End Property

    Protected Overrides ReadOnly Property AllFieldNames() As String
        Get
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' This object is stored in an XML file rather than a database table. Every Save overload
    ''' goes through SaveToXml; only the defaults of a first run are read from the database.
    ''' </summary>
    Public Overrides ReadOnly Property Database() As String
        Get
            Return "FenlaBex"
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared array itself, so a caller that changes an element changes the key list
    ''' for every instance.
    ''' </summary>
    Public Overrides ReadOnly Property PrimaryKeyFields() As String()
        Get
            Return _PrimaryKeyFields
        End Get
    End Property

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return "UserSettings"
        End Get
    End Property

    Public Overrides ReadOnly Property TableSchema() As String
        Get
            Return "dbo"
        End Get
    End Property

    ''' <summary>
    ''' Column order and types here match the enum values 0 to 3 and the metadata maps in the shared
    ''' constructor.
    ''' </summary>
    Protected Overrides Function CreateTableSchema() As DataColumn()
        Return New DataColumn() {New DataColumn("ID", GetType(Integer)), _
                                 New DataColumn("BackupOnExit", GetType(Boolean)), _
                                 New DataColumn("InvoiceMsgDisable", GetType(Boolean)), _
                                 New DataColumn("UseAccountNames", GetType(Boolean))}
    End Function

    Protected Sub AddBrokenRule(Field As UserSettingsBOFieldNames, ErrorMessage As String)
        MyBase.AddBrokenRule(Field, ErrorMessage)
    End Sub

    Protected Sub AddBrokenRule(FieldName As String, ErrorMessage As String)
        MyBase.AddBrokenRule(FieldName, ErrorMessage)
    End Sub

    Protected Sub AddBrokenRuleByKey(Field As UserSettingsBOFieldNames, ErrorMessageKey As String)
        MyBase.AddBrokenRuleByKey(Field, ErrorMessageKey)
    End Sub

    Protected Sub AddBrokenRuleByKey(FieldName As String, ErrorMessageKey As String)
        MyBase.AddBrokenRuleByKey(FieldName, ErrorMessageKey)
    End Sub

    Public Overrides ReadOnly Property AllFieldsList() As List(Of String)
        Get
            Return _AllFieldsList
        End Get
    End Property

    Public Overrides ReadOnly Property FieldDbTypes() As Dictionary(Of String, DbType)
        Get
            Return _FieldDbTypes
        End Get
    End Property

    Public Overrides ReadOnly Property FieldEnums() As BusinessLayerFieldEnumDictionary
        Get
            Return _FieldEnums
        End Get
    End Property

    Public Overrides ReadOnly Property FieldLengths() As Dictionary(Of String, Integer)
        Get
            Return _FieldLengths
        End Get
    End Property

    Public Overrides ReadOnly Property FieldNativeDbTypes() As Dictionary(Of String, Integer)
        Get
            Return _FieldNativeDbTypes
        End Get
    End Property

    Public Overrides ReadOnly Property FieldPermissionKeys() As Dictionary(Of String, String)
        Get
            Return _FieldPermissionKeys
        End Get
    End Property

    ''' <summary>
    ''' Returns the value from before the call and then sets the flag, so across all instances the
    ''' first read gives False and every later read gives True. For example, two new instances
    ''' reading it in turn get False, then True.
    ''' </summary>
    Protected Overrides ReadOnly Property AreCustomDescriptorsEvaluated() As Boolean
        Get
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

#End Region

#Region " Data Fields "

    <Browsable(False), _
     BusinessFieldDisplayInEditor(), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("ID")> _
    Public Property ID() As Integer
        Get
            ' CInt and CBool throw an InvalidCastException on DBNull, so each of these getters
            ' needs a current row whose column holds a value.
            Return CInt(Me.CurrentRow.Item("ID"))
        End Get
        Set(ByVal value As Integer)
            Me.CurrentRow.Item("ID") = value
        End Set
    End Property

    <BusinessFieldDisplayInEditor(), _
     Description("BackupOnExit"), _
     Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property BackupOnExit() As Boolean
        Get
            Return CBool(Me.CurrentRow.Item("BackupOnExit"))
        End Get
        Set(ByVal value As Boolean)
            Me.CurrentRow.Item("BackupOnExit") = value
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Browsable(False), _
     BusinessFieldDisplayInEditor(), _
     Description("InvoiceMsgDisable")> _
    Public Property InvoiceMsgDisable() As Boolean
        Get
            Return CBool(Me.CurrentRow.Item("InvoiceMsgDisable"))
        End Get
        Set(ByVal value As Boolean)
            Me.CurrentRow.Item("InvoiceMsgDisable") = value
        End Set
    End Property

    <Browsable(False), _
     BusinessFieldDisplayInEditor(), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("UseAccountNames")> _
    Public Property UseAccountNames() As Boolean
        Get
            Return CBool(Me.CurrentRow.Item("UseAccountNames"))
        End Get
        Set(ByVal value As Boolean)
            Me.CurrentRow.Item("UseAccountNames") = value
        End Set
    End Property

#End Region

#Region " Custom Security Implementation "

    ''' <summary>
    ''' Lets the base class map field enum values to this object's UserSettingsBOFieldNames.
    ''' </summary>
    Public Overrides Function GetFieldEnumType() As System.Type
        Return GetType(UserSettingsBOFieldNames)
    End Function

    ''' <summary>
    ''' Builds args of the generic type for this enum. OnCheckFieldSecurity casts to that type, so
    ''' any other args type passed there would throw an InvalidCastException.
    ''' </summary>
    Protected Overrides Function CreateNewFieldSecurityEventArgs(Field As System.Enum, CustomField As String, PermissionKey As String, Perm As PermissionInfo) As CheckFieldSecurityEventArgsBase
        Return New CheckFieldSecurityEventArgs(Of UserSettingsBOFieldNames)(Field, CustomField, PermissionKey, Perm)
    End Function

    Public Event CheckFieldSecurity(sender As Object, e As CheckFieldSecurityEventArgs(Of UserSettingsBOFieldNames))

    Protected Overrides Sub OnCheckFieldSecurity(e As CheckFieldSecurityEventArgsBase)
        RaiseEvent CheckFieldSecurity(Me, CType(e, CheckFieldSecurityEventArgs(Of UserSettingsBOFieldNames)))
    End Sub

#End Region

#Region " Business Methods "

#Region "  SaveByForm "

    ''' <summary>
    ''' Both arguments are ignored; the result only reports whether SaveToXml succeeded, with 1 and
    ''' Success or 0 and Fail.
    ''' </summary>
    Public Overrides Function SaveByForm(Transactional As Boolean, TransactionKey As String) As SaveByFormResults
        'let's just save XML data
        If SaveToXml() = SaveUndoResult.Success Then
            Return New SaveByFormResults(1, SaveUndoResult.Success, Nothing)
        Else
            Return New SaveByFormResults(0, SaveUndoResult.Fail, Nothing)
        End If
    End Function

#End Region

#Region "  Save "

    ''' <summary>
    ''' Every Save overload returns SaveToXml directly, so none of them reaches the data layer.
    ''' </summary>
    Public Overrides Function Save() As SaveUndoResult
        Return SaveToXml()
    End Function

    Public Overrides Function Save(Transactional As Boolean) As SaveUndoResult
        'transactional save, TransactionKey is not valid in this context
        Return SaveToXml()
    End Function

    Public Overrides Function Save(Transactional As Boolean, TransactionKey As String) As SaveUndoResult
        'transactional save, TransactionKey is not valid in this context
        Return SaveToXml()
    End Function

#End Region

#Region "  SaveToXml "

    ''' <summary>
    ''' On success, RejectChanges drops the pending edit state of the rows, and FillFromXml then
    ''' reloads them from the file just written, so memory matches disk.
    ''' </summary>
    Private Function SaveToXml() As SaveUndoResult
        If AttemptToWrite() Then
            Me.RejectChanges()
            FillFromXml()

            Return SaveUndoResult.Success
        Else
            ' A failed write keeps the unsaved edits, so the save can be tried again.
            Return SaveUndoResult.Fail
        End If
    End Function

#End Region

#Region "  AttemptToWrite "

    ''' <summary>
    ''' Any exception from the write, such as an unwritable path, becomes False, so callers see Fail
    ''' instead of an exception.
    ''' </summary>
    Private Function AttemptToWrite() As Boolean
        'attempt to write the current datatable to XML
        Dim fileName As String = GetXmlFilePath()
        Try
            ' WriteSchema stores the column types with the data so ReadSchema in FillFromXml can
            ' restore them; the True argument also writes related child tables.
            CurrentDataTable.WriteXml(fileName, XmlWriteMode.WriteSchema, True)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

#Region "  GetXmlFilePath "

    ''' <summary>
    ''' Called before every read and write, so the folder is created again if it is removed while
    ''' the program runs.
    ''' </summary>
    Private Function GetXmlFilePath() As String
        'this logic here is so we write the file the first time out.
        Dim directoryName As String = AppSettings.AppDataFolder

        Dim fileName As String = AppSettings.UserSettingsFilePath
        If Not IO.Directory.Exists(directoryName) Then
            ' The Select has only Case Else, so the directory is created whenever it does not
            ' exist.
            Select Case directoryName
                Case Else
                    IO.Directory.CreateDirectory(directoryName)
            End Select
        End If

        Return fileName
    End Function

#End Region

#Region "  Event Rule Handlers "

    ''' <summary>
    ''' Both handlers are empty, so for now row checks add no broken rules and new rows get no
    ''' default values here.
    ''' </summary>
    Private Sub AddEventHandlers()
        AddHandler Me.CheckRulesOnCurrentRow, AddressOf UserSettings_CheckRulesOnCurrentRow
        AddHandler Me.SetDefaultValues, AddressOf UserSettings_SetDefaultValues
    End Sub

    Private Sub UserSettings_CheckRulesOnCurrentRow(e As CheckRulesEventArgs)
    End Sub

    Private Sub UserSettings_SetDefaultValues()
    End Sub

#End Region

#Region "  FillDefaults "

    ''' <summary>
    ''' Fills through the data layer, not the XML file, so any edits to the file are not reflected
    ''' here.
    ''' </summary>
    Public Sub FillDefaults()
        FillDataTable("")
    End Sub

#End Region

#Region "  FillFromXml "

    'the primary fill method when using XML data
    Public Sub FillFromXml()
        ' A fresh DataSet is used so the schema read from the file does not touch this object's
        ' own table until CopyDataFrom.
        Dim tempDataSet As New DataSet

        Dim fileName As String = GetXmlFilePath()

        If IO.File.Exists(fileName) Then
            'file exists, populate this object from the data.
            Dim results As XmlReadMode = tempDataSet.ReadXml(fileName, XmlReadMode.ReadSchema)
            Me.CopyDataFrom(tempDataSet.Tables(0))     'just populate from the first table
            tempDataSet.Dispose()
        Else
            ' With no file yet, the data layer supplies the first values and they are written at
            ' once, so the next call takes the file branch. This write is outside any Try, so an
            ' exception from it reaches the caller.
            Me.FillDataTable("")
            Me.CurrentDataTable.WriteXml(fileName, XmlWriteMode.WriteSchema, True)
        End If
    End Sub

#End Region

#End Region

#Region " Field Descriptor "

    ''' <summary>
    ''' Property descriptor registered for each column in the shared constructor, so binding code
    ''' can read and write fields through the typed properties rather than the row.
    ''' </summary>
    Private Class Field_Descriptor
        Inherits FieldPropertyDescriptor(Of UserSettingsBOFieldNames)

        Private Shared _ComponentType As Type = GetType(UserSettingsBO)

        Public Sub New(ByVal FieldName As UserSettingsBOFieldNames, ByVal FieldType As Type)
            MyBase.New(FieldName, FieldType)
        End Sub

        Public Overrides Function GetValue(ByVal component As Object) As Object
            ' Case Else catches CUSTOM_FIELD and any other value, and throws, since only the four
            ' columns have properties.
            Select Case Me.Field
                Case UserSettingsBOFieldNames.ID
                    Return CType(component, UserSettingsBO).ID
                Case UserSettingsBOFieldNames.BackupOnExit
                    Return CType(component, UserSettingsBO).BackupOnExit
                Case UserSettingsBOFieldNames.InvoiceMsgDisable
                    Return CType(component, UserSettingsBO).InvoiceMsgDisable
                Case UserSettingsBOFieldNames.UseAccountNames
                    Return CType(component, UserSettingsBO).UseAccountNames
                Case Else
                    Throw New BusinessLayerException("")
            End Select
        End Function

        ''' <summary>
        ''' The value is converted with CInt or CBool before assignment, so for example the string
        ''' "True" sets a flag to True, while an unconvertible value throws an InvalidCastException.
        ''' </summary>
        Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
            Select Case Me.Field
                Case UserSettingsBOFieldNames.ID
                    CType(component, UserSettingsBO).ID = CInt(value)
                Case UserSettingsBOFieldNames.BackupOnExit
                    CType(component, UserSettingsBO).BackupOnExit = CBool(value)
                Case UserSettingsBOFieldNames.InvoiceMsgDisable
                    CType(component, UserSettingsBO).InvoiceMsgDisable = CBool(value)
                Case UserSettingsBOFieldNames.UseAccountNames
                    CType(component, UserSettingsBO).UseAccountNames = CBool(value)
                Case Else
                    Throw New BusinessLayerException("")
            End Select
        End Sub

        Public Overrides ReadOnly Property ComponentType() As Type
            Get
                Return _ComponentType
            End Get
        End Property
    End Class

#End Region

#Region " Field Names "

    ''' <summary>
    ''' Values 0 to 3 follow the column order; CUSTOM_FIELD (4) appears only in _FieldEnums and has
    ''' no descriptor or column.
    ''' </summary>
    Public Enum UserSettingsBOFieldNames As Integer
        ID = 0
        BackupOnExit = 1
        InvoiceMsgDisable = 2
        UseAccountNames = 3
        CUSTOM_FIELD = 4
    End Enum

#End Region

End Class
