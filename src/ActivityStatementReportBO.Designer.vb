Imports MicroFour.StrataFrame.Business
Imports MicroFour.StrataFrame.Security
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Collections.Generic

Partial Public Class ActivityStatementReportBO
    Inherits MicroFour.StrataFrame.Business.BusinessLayer

    'The Windows Form Designer requires the following
    'procedures. Do not delete, move or rename requested
    'procedures. You can modify the contents of
    'procedures or add new procedures to the business object

#Region " Component Designer generated code "

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        InitializeComponentLogic()

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyBase.New()

        'Required for Windows.Forms Class Composition Designer support
        Container.Add(Me)

        'This call is required by the Component Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        InitializeComponentLogic()

    End Sub


    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)

        'This call is required by the Component Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        InitializeComponentLogic()

    End Sub


    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'Component overrides dispose to clean up the component's resource management
    'and calls dispose on any child components when it is itself disposed.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub InitializeComponent()
    End Sub

#End Region

#Region " Overriden Properties and Methods "

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overrides Property RequiredFields() As MicroFour.StrataFrame.Business.RequiredFieldsCollection
        Get
            Return MyBase.RequiredFields
        End Get
        Set(ByVal value As MicroFour.StrataFrame.Business.RequiredFieldsCollection)
            MyBase.RequiredFields = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overrides Property ParentRelationship() As MicroFour.StrataFrame.Business.IBusinessParentRelationship
        Get
            Return MyBase.ParentRelationship
        End Get
        Set(ByVal value As MicroFour.StrataFrame.Business.IBusinessParentRelationship)
            MyBase.ParentRelationship = value
        End Set
    End Property

#End Region

#Region "BusinessLayer overridden members"

    Protected Overrides ReadOnly Property AllFieldNames() As String
        Get
            Return "PeriodOption, PeriodStart, PeriodEnd, Lodged, G1, G2, G3, G4, G5, G6, G7, G8, G" & _
                "9, G10, G11, G12, G13, G14, G15, G16, G17, G18, G19, G20"
        End Get
    End Property

    Public Overrides ReadOnly Property Database() As String
        Get
            Return "FenlaBex"
        End Get
    End Property

    Private Shared cs_primaryKeyFields As String() = New String() {"PeriodOption"}

    Public Overrides ReadOnly Property PrimaryKeyFields() As String()
        Get
            Return cs_primaryKeyFields
        End Get
    End Property

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return "tmp_ActivityStatementReport"
        End Get
    End Property

    Public Overrides ReadOnly Property TableSchema() As String
        Get
            Return "dbo"
        End Get
    End Property


    Protected Overrides Function CreateTableSchema() As System.Data.DataColumn()
        Return New System.Data.DataColumn() { _
                New System.Data.DataColumn("PeriodOption", GetType(Short)), _
                New System.Data.DataColumn("PeriodStart", GetType(Date)), _
                New System.Data.DataColumn("PeriodEnd", GetType(Date)), _
                New System.Data.DataColumn("Lodged", GetType(Boolean)), _
                New System.Data.DataColumn("G1", GetType(Double)), _
                New System.Data.DataColumn("G2", GetType(Double)), _
                New System.Data.DataColumn("G3", GetType(Double)), _
                New System.Data.DataColumn("G4", GetType(Double)), _
                New System.Data.DataColumn("G5", GetType(Double)), _
                New System.Data.DataColumn("G6", GetType(Double)), _
                New System.Data.DataColumn("G7", GetType(Double)), _
                New System.Data.DataColumn("G8", GetType(Double)), _
                New System.Data.DataColumn("G9", GetType(Double)), _
                New System.Data.DataColumn("G10", GetType(Double)), _
                New System.Data.DataColumn("G11", GetType(Double)), _
                New System.Data.DataColumn("G12", GetType(Double)), _
                New System.Data.DataColumn("G13", GetType(Double)), _
                New System.Data.DataColumn("G14", GetType(Double)), _
                New System.Data.DataColumn("G15", GetType(Double)), _
                New System.Data.DataColumn("G16", GetType(Double)), _
                New System.Data.DataColumn("G17", GetType(Double)), _
                New System.Data.DataColumn("G18", GetType(Double)), _
                New System.Data.DataColumn("G19", GetType(Double)), _
                New System.Data.DataColumn("G20", GetType(Double)) _
            }
    End Function

#Region " BrokenRule Overrides "
    'UserComment[All, "Put business layer one check rules can go in this region"]

    'Define one "AddBrokenRule" quick overload for each of the textblocks
    ' added with the AddOneRuleSupport
    'NOTE: Please use the resourced version of the AddBrokenRuleByKey
    '       Don't foget to define a constant like the following in the
    '       class level "MESSAGE KEY CONSTANTS"
    '		region so that your key isn't hard coded into your code.
    '       Const HOURS_FIELD_RANGE_KEY As String = "HoursFieldRangeMessage"

    Protected Overloads Sub AddBrokenRule(ByVal Field As ActivityStatementReportBOFieldNames, ByVal ErrorMessage As String)
        Call Me.AddBrokenRule(CType(Field, System.Enum), ErrorMessage)
    End Sub

    Protected Overloads Sub AddBrokenRule(ByVal FieldName As String, ByVal ErrorMessage As String)
        Call MyBase.AddBrokenRule(FieldName, ErrorMessage)
    End Sub

    Protected Overloads Sub AddBrokenRuleByKey(ByVal Field As ActivityStatementReportBOFieldNames, ByVal ErrorMessageKey As String)
        Call Me.AddBrokenRuleByKey(CType(Field, System.Enum), ErrorMessageKey)
    End Sub

    Protected Overloads Sub AddBrokenRuleByKey(ByVal FieldName As String, ByVal ErrorMessageKey As String)
        Call MyBase.AddBrokenRuleByKey(FieldName, ErrorMessageKey)
    End Sub


#End Region

#End Region

#Region " BusinessLayer Partial Method Implementation "

    Private Shared cs_allFieldsList As List(Of String) = New List(Of String)(24) From { _
        "PeriodOption", "PeriodStart", "PeriodEnd", "Lodged", _
        "G1", "G2", "G3", "G4", "G5", "G6", "G7", "G8", "G9", "G10", _
        "G11", "G12", "G13", "G14", "G15", "G16", "G17", "G18", "G19", "G20"}

    Public Overrides ReadOnly Property AllFieldsList() As System.Collections.Generic.List(Of System.String)
        Get
            Return cs_allFieldsList
        End Get
    End Property

    Private Shared cs_fieldDbTypes As System.Collections.Generic.Dictionary(Of System.String, System.Data.DbType) = New Dictionary(Of String, DbType)(24) From { _
        {"PeriodOption", DbType.Int16}, {"PeriodStart", DbType.DateTime}, {"PeriodEnd", DbType.DateTime}, {"Lodged", DbType.Boolean}, _
        {"G1", DbType.Double}, {"G2", DbType.Double}, {"G3", DbType.Double}, {"G4", DbType.Double}, {"G5", DbType.Double}, _
        {"G6", DbType.Double}, {"G7", DbType.Double}, {"G8", DbType.Double}, {"G9", DbType.Double}, {"G10", DbType.Double}, _
        {"G11", DbType.Double}, {"G12", DbType.Double}, {"G13", DbType.Double}, {"G14", DbType.Double}, {"G15", DbType.Double}, _
        {"G16", DbType.Double}, {"G17", DbType.Double}, {"G18", DbType.Double}, {"G19", DbType.Double}, {"G20", DbType.Double}}

    Public Overrides ReadOnly Property FieldDbTypes() As System.Collections.Generic.Dictionary(Of System.String, System.Data.DbType)
        Get
            Return cs_fieldDbTypes
        End Get
    End Property

    Private Shared cs_fieldEnumDictionary As BusinessLayerFieldEnumDictionary = New BusinessLayerFieldEnumDictionary(25) From { _
        {"PeriodOption", ActivityStatementReportBOFieldNames.PeriodOption}, _
        {"PeriodStart", ActivityStatementReportBOFieldNames.PeriodStart}, _
        {"PeriodEnd", ActivityStatementReportBOFieldNames.PeriodEnd}, _
        {"Lodged", ActivityStatementReportBOFieldNames.Lodged}, _
        {"G1", ActivityStatementReportBOFieldNames.G1}, _
        {"G2", ActivityStatementReportBOFieldNames.G2}, _
        {"G3", ActivityStatementReportBOFieldNames.G3}, _
        {"G4", ActivityStatementReportBOFieldNames.G4}, _
        {"G5", ActivityStatementReportBOFieldNames.G5}, _
        {"G6", ActivityStatementReportBOFieldNames.G6}, _
        {"G7", ActivityStatementReportBOFieldNames.G7}, _
        {"G8", ActivityStatementReportBOFieldNames.G8}, _
        {"G9", ActivityStatementReportBOFieldNames.G9}, _
        {"G10", ActivityStatementReportBOFieldNames.G10}, _
        {"G11", ActivityStatementReportBOFieldNames.G11}, _
        {"G12", ActivityStatementReportBOFieldNames.G12}, _
        {"G13", ActivityStatementReportBOFieldNames.G13}, _
        {"G14", ActivityStatementReportBOFieldNames.G14}, _
        {"G15", ActivityStatementReportBOFieldNames.G15}, _
        {"G16", ActivityStatementReportBOFieldNames.G16}, _
        {"G17", ActivityStatementReportBOFieldNames.G17}, _
        {"G18", ActivityStatementReportBOFieldNames.G18}, _
        {"G19", ActivityStatementReportBOFieldNames.G19}, _
        {"G20", ActivityStatementReportBOFieldNames.G20}, _
        {"CustomField", ActivityStatementReportBOFieldNames.CUSTOM_FIELD}}

    Public Overrides ReadOnly Property FieldEnums() As BusinessLayerFieldEnumDictionary
        Get
            Return cs_fieldEnumDictionary
        End Get
    End Property

    Private Shared cs_fieldLengths As System.Collections.Generic.Dictionary(Of System.String, System.Int32) = New Dictionary(Of String, Integer)(24) From { _
        {"PeriodOption", 0}, {"PeriodStart", 0}, {"PeriodEnd", 0}, {"Lodged", 0}, _
        {"G1", 0}, {"G2", 0}, {"G3", 0}, {"G4", 0}, {"G5", 0}, {"G6", 0}, {"G7", 0}, {"G8", 0}, {"G9", 0}, {"G10", 0}, _
        {"G11", 0}, {"G12", 0}, {"G13", 0}, {"G14", 0}, {"G15", 0}, {"G16", 0}, {"G17", 0}, {"G18", 0}, {"G19", 0}, {"G20", 0}}

    Public Overrides ReadOnly Property FieldLengths() As System.Collections.Generic.Dictionary(Of System.String, System.Int32)
        Get
            Return cs_fieldLengths
        End Get
    End Property

    Private Shared cs_fieldNativeDbTypes As System.Collections.Generic.Dictionary(Of System.String, Integer) = New Dictionary(Of String, Integer)(24) From { _
        {"PeriodOption", 2}, {"PeriodStart", 7}, {"PeriodEnd", 7}, {"Lodged", 11}, _
        {"G1", 5}, {"G2", 5}, {"G3", 5}, {"G4", 5}, {"G5", 5}, {"G6", 5}, {"G7", 5}, {"G8", 5}, {"G9", 5}, {"G10", 5}, _
        {"G11", 5}, {"G12", 5}, {"G13", 5}, {"G14", 5}, {"G15", 5}, {"G16", 5}, {"G17", 5}, {"G18", 5}, {"G19", 5}, {"G20", 5}}

    Public Overrides ReadOnly Property FieldNativeDbTypes() As System.Collections.Generic.Dictionary(Of System.String, Integer)
        Get
            Return cs_fieldNativeDbTypes
        End Get
    End Property

    Private Shared cs_fieldPermissionKeys As System.Collections.Generic.Dictionary(Of System.String, System.String) = New Dictionary(Of String, String)(24)

    Public Overrides ReadOnly Property FieldPermissionKeys() As System.Collections.Generic.Dictionary(Of System.String, System.String)
        Get
            Return cs_fieldPermissionKeys
        End Get
    End Property

    ''' <summary>
    ''' Defines a property to access the PeriodOption column for the current row
    ''' </summary>
    <System.ComponentModel.Description("PeriodOption"), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    Public ReadOnly Property PeriodOption() As Short
        Get
            Return Me.CurrentRow.Item("PeriodOption")
        End Get
    End Property

    ''' <summary>
    ''' Defines a property to access the PeriodStart column for the current row
    ''' </summary>
    <System.ComponentModel.Description("PeriodStart"), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    Public ReadOnly Property PeriodStart() As Date
        Get
            Return Me.CurrentRow.Item("PeriodStart")
        End Get
    End Property

    ''' <summary>
    ''' Defines a property to access the PeriodEnd column for the current row
    ''' </summary>
    <System.ComponentModel.Description("PeriodEnd"), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    Public ReadOnly Property PeriodEnd() As Date
        Get
            Return Me.CurrentRow.Item("PeriodEnd")
        End Get
    End Property

    ''' <summary>
    ''' Defines a property to access the Lodged column for the current row
    ''' </summary>
    <System.ComponentModel.Description("Lodged"), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    Public ReadOnly Property Lodged() As Boolean
        Get
            Return Me.CurrentRow.Item("Lodged")
        End Get
    End Property

    ''' <summary>
    ''' Defines a property to access the G1 column for the current row
    ''' </summary>
    <System.ComponentModel.Description("G1"), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    Public ReadOnly Property G1() As Double
        Get
            Return Me.CurrentRow.Item("G1")
        End Get
    End Property

    ''' <summary>
    ''' Defines a property to access the G2 column for the current row
    ''' </summary>
    <System.ComponentModel.Description("G2"), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    Public ReadOnly Property G2() As Double
        Get
            Return Me.CurrentRow.Item("G2")
        End Get
    End Property

    ''' <summary>
    ''' Defines a property to access the G3 column for the current row
    ''' </summary>
    <System.ComponentModel.Description("G3"), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    Public ReadOnly Property G3() As Double
        Get
            Return Me.CurrentRow.Item("G3")
        End Get
    End Property

    ''' <summary>
    ''' Defines a property to access the G4 column for the current row
    ''' </summary>
    <System.ComponentModel.Description("G4"), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    Public ReadOnly Property G4() As Double
        Get
            Return Me.CurrentRow.Item("G4")
        End Get
    End Property

    ''' <summary>
    ''' Defines a property to access the G5 column for the current row
    ''' </summary>
    <System.ComponentModel.Description("G5"), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    Public ReadOnly Property G5() As Double
        Get
            Return Me.CurrentRow.Item("G5")
        End Get
    End Property

    ''' <summary>
    ''' Defines a property to access the G6 column for the current row
    ''' </summary>
    <System.ComponentModel.Description("G6"), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    Public ReadOnly Property G6() As Double
        Get
            Return Me.CurrentRow.Item("G6")
        End Get
    End Property

    ''' <summary>
    ''' Defines a property to access the G7 column for the current row
    ''' </summary>
    <System.ComponentModel.Description("G7"), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    Public ReadOnly Property G7() As Double
        Get
            Return Me.CurrentRow.Item("G7")
        End Get
    End Property

    ''' <summary>
    ''' Defines a property to access the G8 column for the current row
    ''' </summary>
    <System.ComponentModel.Description("G8"), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    Public ReadOnly Property G8() As Double
        Get
            Return Me.CurrentRow.Item("G8")
        End Get
    End Property

    ''' <summary>
    ''' Defines a property to access the G9 column for the current row
    ''' </summary>
    <System.ComponentModel.Description("G9"), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    Public ReadOnly Property G9() As Double
        Get
            Return Me.CurrentRow.Item("G9")
        End Get
    End Property

    ''' <summary>
    ''' Defines a property to access the G10 column for the current row
    ''' </summary>
    <System.ComponentModel.Description("G10"), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    Public ReadOnly Property G10() As Double
        Get
            Return Me.CurrentRow.Item("G10")
        End Get
    End Property

    ''' <summary>
    ''' Defines a property to access the G11 column for the current row
    ''' </summary>
    <System.ComponentModel.Description("G11"), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    Public ReadOnly Property G11() As Double
        Get
            Return Me.CurrentRow.Item("G11")
        End Get
    End Property

    ''' <summary>
    ''' Defines a property to access the G12 column for the current row
    ''' </summary>
    <System.ComponentModel.Description("G12"), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    Public ReadOnly Property G12() As Double
        Get
            Return Me.CurrentRow.Item("G12")
        End Get
    End Property

    ''' <summary>
    ''' Defines a property to access the G13 column for the current row
    ''' </summary>
    <System.ComponentModel.Description("G13"), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    Public ReadOnly Property G13() As Double
        Get
            Return Me.CurrentRow.Item("G13")
        End Get
    End Property

    ''' <summary>
    ''' Defines a property to access the G14 column for the current row
    ''' </summary>
    <System.ComponentModel.Description("G14"), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    Public ReadOnly Property G14() As Double
        Get
            Return Me.CurrentRow.Item("G14")
        End Get
    End Property

    ''' <summary>
    ''' Defines a property to access the G15 column for the current row
    ''' </summary>
    <System.ComponentModel.Description("G15"), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    Public ReadOnly Property G15() As Double
        Get
            Return Me.CurrentRow.Item("G15")
        End Get
    End Property

    ''' <summary>
    ''' Defines a property to access the G16 column for the current row
    ''' </summary>
    <System.ComponentModel.Description("G16"), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    Public ReadOnly Property G16() As Double
        Get
            Return Me.CurrentRow.Item("G16")
        End Get
    End Property

    ''' <summary>
    ''' Defines a property to access the G17 column for the current row
    ''' </summary>
    <System.ComponentModel.Description("G17"), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    Public ReadOnly Property G17() As Double
        Get
            Return Me.CurrentRow.Item("G17")
        End Get
    End Property

    ''' <summary>
    ''' Defines a property to access the G18 column for the current row
    ''' </summary>
    <System.ComponentModel.Description("G18"), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    Public ReadOnly Property G18() As Double
        Get
            Return Me.CurrentRow.Item("G18")
        End Get
    End Property

    ''' <summary>
    ''' Defines a property to access the G19 column for the current row
    ''' </summary>
    <System.ComponentModel.Description("G19"), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    Public ReadOnly Property G19() As Double
        Get
            Return Me.CurrentRow.Item("G19")
        End Get
    End Property

    ''' <summary>
    ''' Defines a property to access the G20 column for the current row
    ''' </summary>
    <System.ComponentModel.Description("G20"), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    Public ReadOnly Property G20() As Double
        Get
            Return Me.CurrentRow.Item("G20")
        End Get
    End Property

    ''' <summary>
    ''' Defines a property that needs to be implemented by GeneratedCode part of the class
    ''' to return the actual <see cref="T:System.Type">Type</see> of the enum used with your field names
    ''' </summary>
    Public Overrides Function GetFieldEnumType() As System.Type
        Return GetType(ActivityStatementReportBOFieldNames)
    End Function


    Protected Overrides Function CreateNewFieldSecurityEventArgs(ByVal Field As System.Enum, ByVal CustomField As String, ByVal PermissionKey As String, ByVal Perm As MicroFour.StrataFrame.Security.PermissionInfo) As MicroFour.StrataFrame.Business.CheckFieldSecurityEventArgsBase

        Return New CheckFieldSecurityEventArgs(Of ActivityStatementReportBOFieldNames)(Field, CustomField, PermissionKey, Perm)

    End Function

    Protected Overrides ReadOnly Property AreCustomDescriptorsEvaluated() As Boolean
        Get
            Dim result As Boolean = s_customDescriptorsEvaluated
            s_customDescriptorsEvaluated = True
            Return result
        End Get
    End Property

    Private Shared s_customDescriptorsEvaluated As Boolean = False

    Private Shared cs_propertyDescriptors As PropertyDescriptorDictionary = New PropertyDescriptorDictionary(29) From { _
        {"PeriodOption", New FieldDescriptor(ActivityStatementReportBOFieldNames.PeriodOption, GetType(Short))}, _
        {"PeriodStart", New FieldDescriptor(ActivityStatementReportBOFieldNames.PeriodStart, GetType(Date))}, _
        {"PeriodEnd", New FieldDescriptor(ActivityStatementReportBOFieldNames.PeriodEnd, GetType(Date))}, _
        {"Lodged", New FieldDescriptor(ActivityStatementReportBOFieldNames.Lodged, GetType(Boolean))}, _
        {"G1", New FieldDescriptor(ActivityStatementReportBOFieldNames.G1, GetType(Double))}, _
        {"G2", New FieldDescriptor(ActivityStatementReportBOFieldNames.G2, GetType(Double))}, _
        {"G3", New FieldDescriptor(ActivityStatementReportBOFieldNames.G3, GetType(Double))}, _
        {"G4", New FieldDescriptor(ActivityStatementReportBOFieldNames.G4, GetType(Double))}, _
        {"G5", New FieldDescriptor(ActivityStatementReportBOFieldNames.G5, GetType(Double))}, _
        {"G6", New FieldDescriptor(ActivityStatementReportBOFieldNames.G6, GetType(Double))}, _
        {"G7", New FieldDescriptor(ActivityStatementReportBOFieldNames.G7, GetType(Double))}, _
        {"G8", New FieldDescriptor(ActivityStatementReportBOFieldNames.G8, GetType(Double))}, _
        {"G9", New FieldDescriptor(ActivityStatementReportBOFieldNames.G9, GetType(Double))}, _
        {"G10", New FieldDescriptor(ActivityStatementReportBOFieldNames.G10, GetType(Double))}, _
        {"G11", New FieldDescriptor(ActivityStatementReportBOFieldNames.G11, GetType(Double))}, _
        {"G12", New FieldDescriptor(ActivityStatementReportBOFieldNames.G12, GetType(Double))}, _
        {"G13", New FieldDescriptor(ActivityStatementReportBOFieldNames.G13, GetType(Double))}, _
        {"G14", New FieldDescriptor(ActivityStatementReportBOFieldNames.G14, GetType(Double))}, _
        {"G15", New FieldDescriptor(ActivityStatementReportBOFieldNames.G15, GetType(Double))}, _
        {"G16", New FieldDescriptor(ActivityStatementReportBOFieldNames.G16, GetType(Double))}, _
        {"G17", New FieldDescriptor(ActivityStatementReportBOFieldNames.G17, GetType(Double))}, _
        {"G18", New FieldDescriptor(ActivityStatementReportBOFieldNames.G18, GetType(Double))}, _
        {"G19", New FieldDescriptor(ActivityStatementReportBOFieldNames.G19, GetType(Double))}, _
        {"G20", New FieldDescriptor(ActivityStatementReportBOFieldNames.G20, GetType(Double))}}

    Protected Overrides ReadOnly Property PropertyDescriptors() As MicroFour.StrataFrame.Business.PropertyDescriptorDictionary
        Get
            Return cs_propertyDescriptors
        End Get
    End Property

    Private Class FieldDescriptor
        Inherits MicroFour.StrataFrame.Business.FieldPropertyDescriptor(Of ActivityStatementReportBOFieldNames)

        Private Shared s_componentType As System.Type = GetType(ActivityStatementReportBO)

        Public Sub New(ByVal fieldName As ActivityStatementReportBOFieldNames, ByVal fieldType As System.Type)
            MyBase.New(fieldName, fieldType)
        End Sub

        Public Overrides Function GetValue(ByVal component As Object) As Object
            Dim result As Object
            Select Case Me.Field
                Case ActivityStatementReportBOFieldNames.PeriodOption
                    result = CType(component, ActivityStatementReportBO).PeriodOption
                Case ActivityStatementReportBOFieldNames.PeriodStart
                    result = CType(component, ActivityStatementReportBO).PeriodStart
                Case ActivityStatementReportBOFieldNames.PeriodEnd
                    result = CType(component, ActivityStatementReportBO).PeriodEnd
                Case ActivityStatementReportBOFieldNames.Lodged
                    result = CType(component, ActivityStatementReportBO).Lodged
                Case ActivityStatementReportBOFieldNames.G1
                    result = CType(component, ActivityStatementReportBO).G1
                Case ActivityStatementReportBOFieldNames.G2
                    result = CType(component, ActivityStatementReportBO).G2
                Case ActivityStatementReportBOFieldNames.G3
                    result = CType(component, ActivityStatementReportBO).G3
                Case ActivityStatementReportBOFieldNames.G4
                    result = CType(component, ActivityStatementReportBO).G4
                Case ActivityStatementReportBOFieldNames.G5
                    result = CType(component, ActivityStatementReportBO).G5
                Case ActivityStatementReportBOFieldNames.G6
                    result = CType(component, ActivityStatementReportBO).G6
                Case ActivityStatementReportBOFieldNames.G7
                    result = CType(component, ActivityStatementReportBO).G7
                Case ActivityStatementReportBOFieldNames.G8
                    result = CType(component, ActivityStatementReportBO).G8
                Case ActivityStatementReportBOFieldNames.G9
                    result = CType(component, ActivityStatementReportBO).G9
                Case ActivityStatementReportBOFieldNames.G10
                    result = CType(component, ActivityStatementReportBO).G10
                Case ActivityStatementReportBOFieldNames.G11
                    result = CType(component, ActivityStatementReportBO).G11
                Case ActivityStatementReportBOFieldNames.G12
                    result = CType(component, ActivityStatementReportBO).G12
                Case ActivityStatementReportBOFieldNames.G13
                    result = CType(component, ActivityStatementReportBO).G13
                Case ActivityStatementReportBOFieldNames.G14
                    result = CType(component, ActivityStatementReportBO).G14
                Case ActivityStatementReportBOFieldNames.G15
                    result = CType(component, ActivityStatementReportBO).G15
                Case ActivityStatementReportBOFieldNames.G16
                    result = CType(component, ActivityStatementReportBO).G16
                Case ActivityStatementReportBOFieldNames.G17
                    result = CType(component, ActivityStatementReportBO).G17
                Case ActivityStatementReportBOFieldNames.G18
                    result = CType(component, ActivityStatementReportBO).G18
                Case ActivityStatementReportBOFieldNames.G19
                    result = CType(component, ActivityStatementReportBO).G19
                Case ActivityStatementReportBOFieldNames.G20
                    result = CType(component, ActivityStatementReportBO).G20
                Case Else
                    Throw New MicroFour.StrataFrame.Business.BusinessLayerException("Invalid field for this property descriptor.")
            End Select
            Return result
        End Function

        Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
            Select Case Me.Field
                Case ActivityStatementReportBOFieldNames.PeriodOption, _
                     ActivityStatementReportBOFieldNames.PeriodStart, _
                     ActivityStatementReportBOFieldNames.PeriodEnd, _
                     ActivityStatementReportBOFieldNames.Lodged, _
                     ActivityStatementReportBOFieldNames.G1, _
                     ActivityStatementReportBOFieldNames.G2, _
                     ActivityStatementReportBOFieldNames.G3, _
                     ActivityStatementReportBOFieldNames.G4, _
                     ActivityStatementReportBOFieldNames.G5, _
                     ActivityStatementReportBOFieldNames.G6, _
                     ActivityStatementReportBOFieldNames.G7, _
                     ActivityStatementReportBOFieldNames.G8, _
                     ActivityStatementReportBOFieldNames.G9, _
                     ActivityStatementReportBOFieldNames.G10, _
                     ActivityStatementReportBOFieldNames.G11, _
                     ActivityStatementReportBOFieldNames.G12, _
                     ActivityStatementReportBOFieldNames.G13, _
                     ActivityStatementReportBOFieldNames.G14, _
                     ActivityStatementReportBOFieldNames.G15, _
                     ActivityStatementReportBOFieldNames.G16, _
                     ActivityStatementReportBOFieldNames.G17, _
                     ActivityStatementReportBOFieldNames.G18, _
                     ActivityStatementReportBOFieldNames.G19, _
                     ActivityStatementReportBOFieldNames.G20
                    Return
                Case Else
                    Throw New MicroFour.StrataFrame.Business.BusinessLayerException("Invalid field for this property descriptor.")
            End Select
        End Sub

        Public Overrides ReadOnly Property ComponentType() As System.Type
            Get
                Return s_componentType
            End Get
        End Property

    End Class

#End Region

End Class
