Option Strict On
Option Explicit On
Option Infer Off

Imports MicroFour.StrataFrame
Imports MicroFour.StrataFrame.Business
Imports MicroFour.StrataFrame.UI.Windows.Forms


<Serializable()> _
Partial Public Class TransactionDetailsReportBO
    Inherits BusinessLayer

    ' Note: the IContainer component is necessary to support the Component Designer.
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        InitializeEventHandlers()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyBase.New()
        Container.Add(Me)
        InitializeComponent()
        InitializeEventHandlers()
    End Sub

    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
        InitializeComponent()
        InitializeEventHandlers()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ' Required by the Component Designer
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub InitializeComponent()
        ' Do not modify this method with the code editor, as it is re-generated 
        ' automatically
    End Sub

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.Browsable(False)> _
    Public Overrides Property RequiredFields() As MicroFour.StrataFrame.Business.RequiredFieldsCollection
        Get
            Return MyBase.RequiredFields
        End Get
        Set(ByVal Value As MicroFour.StrataFrame.Business.RequiredFieldsCollection)
            MyBase.RequiredFields = Value
        End Set
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.Browsable(False)> _
    Public Overrides Property ParentRelationship() As MicroFour.StrataFrame.Business.IBusinessParentRelationship
        Get
            Return MyBase.ParentRelationship
        End Get
        Set(ByVal Value As MicroFour.StrataFrame.Business.IBusinessParentRelationship)
            MyBase.ParentRelationship = Value
        End Set
    End Property

#Region "Constants"
    Private Const ReservedValue1 As Integer = 2
    Private Const ReservedValue2 As Integer = 2
    Private Const ReservedValue3 As Integer = 2
    Private Const ReservedValue4 As Integer = 2
    Private Const ReservedValue5 As Integer = 2
#End Region

#Region "Datasource Implementation"

    Protected Overrides Function CreateTableSchema() As DataColumn()
        Return New DataColumn() _
            { _
            New DataColumn(TransactionDetailsReportBOFieldNames.TransactionID.ToString, GetType(Int32)) _
            ,New DataColumn(TransactionDetailsReportBOFieldNames.ParentId.ToString, GetType(Int32)) _
            ,New DataColumn(TransactionDetailsReportBOFieldNames.RecordType.ToString, GetType(String)) _
            ,New DataColumn(TransactionDetailsReportBOFieldNames.TransactionDate.ToString, GetType(DateTime)) _
            ,New DataColumn(TransactionDetailsReportBOFieldNames.AccountGroup.ToString, GetType(String)) _
            ,New DataColumn(TransactionDetailsReportBOFieldNames.AccountCode.ToString, GetType(String)) _
            ,New DataColumn(TransactionDetailsReportBOFieldNames.TransactionDesc.ToString, GetType(String)) _
            ,New DataColumn(TransactionDetailsReportBOFieldNames.Ref.ToString, GetType(String)) _
            ,New DataColumn(TransactionDetailsReportBOFieldNames.InvoiceNumber.ToString, GetType(String)) _
            ,New DataColumn(TransactionDetailsReportBOFieldNames.InvoiceDate.ToString, GetType(DateTime)) _
            ,New DataColumn(TransactionDetailsReportBOFieldNames.CustomerID.ToString, GetType(Int32)) _
            ,New DataColumn(TransactionDetailsReportBOFieldNames.CustomerName.ToString, GetType(String)) _
            ,New DataColumn(TransactionDetailsReportBOFieldNames.ContactName.ToString, GetType(String)) _
            ,New DataColumn(TransactionDetailsReportBOFieldNames.ContactTitle.ToString, GetType(String)) _
            ,New DataColumn(TransactionDetailsReportBOFieldNames.Address.ToString, GetType(String)) _
            ,New DataColumn(TransactionDetailsReportBOFieldNames.City.ToString, GetType(String)) _
            ,New DataColumn(TransactionDetailsReportBOFieldNames.State.ToString, GetType(String)) _
            ,New DataColumn(TransactionDetailsReportBOFieldNames.PostCode.ToString, GetType(String)) _
            ,New DataColumn(TransactionDetailsReportBOFieldNames.Capital.ToString, GetType(Boolean)) _
            ,New DataColumn(TransactionDetailsReportBOFieldNames.Export.ToString, GetType(Boolean)) _
            ,New DataColumn(TransactionDetailsReportBOFieldNames.SplitTotalAmt.ToString, GetType(Double)) _
            ,New DataColumn(TransactionDetailsReportBOFieldNames.GrossAmt.ToString, GetType(Double)) _
            ,New DataColumn(TransactionDetailsReportBOFieldNames.GrossAmtBusiness.ToString, GetType(Double)) _
            ,New DataColumn(TransactionDetailsReportBOFieldNames.GrossAmtPrivate.ToString, GetType(Double)) _
            ,New DataColumn(TransactionDetailsReportBOFieldNames.BusinessPercent.ToString, GetType(Double)) _
            ,New DataColumn(TransactionDetailsReportBOFieldNames.TaxCode.ToString, GetType(String)) _
            ,New DataColumn(TransactionDetailsReportBOFieldNames.TaxPercent.ToString, GetType(Double)) _
            ,New DataColumn(TransactionDetailsReportBOFieldNames.TaxAmt.ToString, GetType(Double)) _
            ,New DataColumn(TransactionDetailsReportBOFieldNames.TaxAmtPrivate.ToString, GetType(Double)) _
            ,New DataColumn(TransactionDetailsReportBOFieldNames.TaxAmtBusiness.ToString, GetType(Double)) _
            ,New DataColumn(TransactionDetailsReportBOFieldNames.NetAmtPrivate.ToString, GetType(Double)) _
            ,New DataColumn(TransactionDetailsReportBOFieldNames.NetAmtBusiness.ToString, GetType(Double)) _
            ,New DataColumn(TransactionDetailsReportBOFieldNames.NetAmt.ToString, GetType(Double)) _
            ,New DataColumn(TransactionDetailsReportBOFieldNames.Notes.ToString, GetType(String)) _
            ,New DataColumn(TransactionDetailsReportBOFieldNames.ItemCode.ToString, GetType(String)) _
            ,New DataColumn(TransactionDetailsReportBOFieldNames.Qty.ToString, GetType(Double)) _
            ,New DataColumn(TransactionDetailsReportBOFieldNames.UnitPrice.ToString, GetType(Double)) _
            ,New DataColumn(TransactionDetailsReportBOFieldNames.InsUser.ToString, GetType(String)) _
            ,New DataColumn(TransactionDetailsReportBOFieldNames.InsDate.ToString, GetType(DateTime)) _
            ,New DataColumn(TransactionDetailsReportBOFieldNames.UpdUser.ToString, GetType(String)) _
            ,New DataColumn(TransactionDetailsReportBOFieldNames.UpdDate.ToString, GetType(DateTime)) _
            }
    End Function
#End Region

#Region "Hook for Derived Class"

#Region "Accessing BrokenRules Collection"
    Protected Sub AddBrokenRule(ByVal Field As TransactionDetailsReportBOFieldNames, ByVal ErrorMessage As String)
        MyBase.AddBrokenRule(CType(Field, System.Enum), ErrorMessage)
    End Sub

    Protected Sub AddBrokenRule(ByVal FieldName As String, ByVal ErrorMessage As String)
        MyBase.AddBrokenRule(FieldName, ErrorMessage)
    End Sub

    Protected Sub AddBrokenRuleByKey(ByVal Field As TransactionDetailsReportBOFieldNames, ByVal ErrorMessageKey As String)
        MyBase.AddBrokenRuleByKey(CType(Field, System.Enum), ErrorMessageKey)
    End Sub

    Protected Sub AddBrokenRuleByKey(ByVal FieldName As String, ByVal ErrorMessageKey As String)
        MyBase.AddBrokenRuleByKey(FieldName, ErrorMessageKey)
    End Sub
#End Region

#End Region

End Class ' End Class Definition
    Partial Public Class TransactionDetailsReportBO


#Region "Reserved Code"

#Region "Property Declarations"
    ' specifies the default table name
    Public Overrides ReadOnly Property TableName() As String
        Get
            Return "xx_SHD_TransactionDetails"
        End Get
    End Property

    Public Overrides ReadOnly Property TableSchema() As String
        Get
            Return TABLE_SCHEMA
        End Get
    End Property

    Public Overrides ReadOnly Property Database() As String
        Get
            Return DATABASE_NAME
        End Get
    End Property

    Protected Overrides ReadOnly Property AllFieldNames() As String
        Get
            Return ""
        End Get
    End Property

    Public Overrides ReadOnly Property PrimaryKeyFields() As String()
        Get
            Return mPrimaryKeyFields
        End Get
    End Property
#End Region

#Region "Enums"
    Public Enum TransactionDetailsReportBOFieldNames
        TransactionID
        ParentId
        RecordType
        TransactionDate
        AccountGroup
        AccountCode
        TransactionDesc
        Ref
        InvoiceNumber
        InvoiceDate
        CustomerID
        CustomerName
        ContactName
        ContactTitle
        Address
        City
        State
        PostCode
        Capital
        Export
        SplitTotalAmt
        GrossAmt
        GrossAmtBusiness
        GrossAmtPrivate
        BusinessPercent
        TaxCode
        TaxPercent
        TaxAmt
        TaxAmtPrivate
        TaxAmtBusiness
        NetAmtPrivate
        NetAmtBusiness
        NetAmt
        Notes
        ItemCode
        Qty
        UnitPrice
        InsUser
        InsDate
        UpdUser
        UpdDate
        CUSTOM_FIELD
    End Enum

#End Region

#Region "Delegate Declatations"
    Public Delegate Sub CheckFieldSecurityEventHandler(ByVal sender As Object, ByVal e As MicroFour.StrataFrame.Business.CheckFieldSecurityEventArgs(Of TransactionDetailsReportBOFieldNames))
#End Region

#Region "Event Declations"
    Public Shadows Event CheckFieldSecurity As CheckFieldSecurityEventHandler
#End Region

#Region "Implementation"
#Region "IBusinessObjectInfo"

    Public Overrides Function GetFieldEnumType() As System.Type
        Return GetType(TransactionDetailsReportBOFieldNames)
    End Function

    Protected Overrides Function CreateNewFieldSecurityEventArgs(ByVal Field As System.Enum, ByVal CustomField As String, ByVal PermissionKey As String, ByVal Perm As MicroFour.StrataFrame.Security.PermissionInfo) As MicroFour.StrataFrame.Business.CheckFieldSecurityEventArgsBase
        Return New MicroFour.StrataFrame.Business.CheckFieldSecurityEventArgs(Of TransactionDetailsReportBOFieldNames)(Field, CustomField, PermissionKey, Perm)
    End Function

    Protected Overrides Sub OnCheckFieldSecurity(ByVal e As MicroFour.StrataFrame.Business.CheckFieldSecurityEventArgsBase)
        RaiseEvent CheckFieldSecurity(Me, CType(e, MicroFour.StrataFrame.Business.CheckFieldSecurityEventArgs(Of TransactionDetailsReportBOFieldNames)))
    End Sub

    Protected Overrides ReadOnly Property AreCustomDescriptorsEvaluated() As Boolean
        Get
            Dim vValue As Boolean = mCustomDescriptorsEvaluated
            mCustomDescriptorsEvaluated = True
            Return vValue
        End Get
    End Property

    Protected Overrides ReadOnly Property PropertyDescriptors() As MicroFour.StrataFrame.Business.PropertyDescriptorDictionary
        Get
            Return mPropertyDescriptors
        End Get
    End Property

#End Region

#Region "Field Attributes"

    Private Const TABLE_SCHEMA As String = "dbo"
    Private Const DATABASE_NAME As String = "FenlaBex"
    Private Shared mPrimaryKeyFields As String()
    Private Shared mAllFieldsList As List(Of String)
    Private Shared mFieldDbTypes As Dictionary(Of String, System.Data.DbType)
    Private Shared mFieldEnums As BusinessLayerFieldEnumDictionary
    Private Shared mFieldLengths As Dictionary(Of String, Integer)
    Private Shared mFieldNativeDbTypes As Dictionary(Of String, Integer)
    Private Shared mFieldPermissionKeys As Dictionary(Of String, String)
    Private Shared mCustomDescriptorsEvaluated As Boolean
    Private Shared mPropertyDescriptors As MicroFour.StrataFrame.Business.PropertyDescriptorDictionary

    Shared Sub New()
        mPrimaryKeyFields = New String() {TransactionDetailsReportBOFieldNames.TransactionID.ToString}
        mCustomDescriptorsEvaluated = False

        mPropertyDescriptors = New MicroFour.StrataFrame.Business.PropertyDescriptorDictionary(46)
        mPropertyDescriptors.Add(TransactionDetailsReportBOFieldNames.TransactionID.ToString, New FieldDescriptor(TransactionDetailsReportBOFieldNames.TransactionID, GetType(Int32)))
        mPropertyDescriptors.Add(TransactionDetailsReportBOFieldNames.ParentId.ToString, New FieldDescriptor(TransactionDetailsReportBOFieldNames.ParentId, GetType(Int32)))
        mPropertyDescriptors.Add(TransactionDetailsReportBOFieldNames.RecordType.ToString, New FieldDescriptor(TransactionDetailsReportBOFieldNames.RecordType, GetType(String)))
        mPropertyDescriptors.Add(TransactionDetailsReportBOFieldNames.TransactionDate.ToString, New FieldDescriptor(TransactionDetailsReportBOFieldNames.TransactionDate, GetType(DateTime)))
        mPropertyDescriptors.Add(TransactionDetailsReportBOFieldNames.AccountGroup.ToString, New FieldDescriptor(TransactionDetailsReportBOFieldNames.AccountGroup, GetType(String)))
        mPropertyDescriptors.Add(TransactionDetailsReportBOFieldNames.AccountCode.ToString, New FieldDescriptor(TransactionDetailsReportBOFieldNames.AccountCode, GetType(String)))
        mPropertyDescriptors.Add(TransactionDetailsReportBOFieldNames.TransactionDesc.ToString, New FieldDescriptor(TransactionDetailsReportBOFieldNames.TransactionDesc, GetType(String)))
        mPropertyDescriptors.Add(TransactionDetailsReportBOFieldNames.Ref.ToString, New FieldDescriptor(TransactionDetailsReportBOFieldNames.Ref, GetType(String)))
        mPropertyDescriptors.Add(TransactionDetailsReportBOFieldNames.InvoiceNumber.ToString, New FieldDescriptor(TransactionDetailsReportBOFieldNames.InvoiceNumber, GetType(String)))
        mPropertyDescriptors.Add(TransactionDetailsReportBOFieldNames.InvoiceDate.ToString, New FieldDescriptor(TransactionDetailsReportBOFieldNames.InvoiceDate, GetType(DateTime)))
        mPropertyDescriptors.Add(TransactionDetailsReportBOFieldNames.CustomerID.ToString, New FieldDescriptor(TransactionDetailsReportBOFieldNames.CustomerID, GetType(Int32)))
        mPropertyDescriptors.Add(TransactionDetailsReportBOFieldNames.CustomerName.ToString, New FieldDescriptor(TransactionDetailsReportBOFieldNames.CustomerName, GetType(String)))
        mPropertyDescriptors.Add(TransactionDetailsReportBOFieldNames.ContactName.ToString, New FieldDescriptor(TransactionDetailsReportBOFieldNames.ContactName, GetType(String)))
        mPropertyDescriptors.Add(TransactionDetailsReportBOFieldNames.ContactTitle.ToString, New FieldDescriptor(TransactionDetailsReportBOFieldNames.ContactTitle, GetType(String)))
        mPropertyDescriptors.Add(TransactionDetailsReportBOFieldNames.Address.ToString, New FieldDescriptor(TransactionDetailsReportBOFieldNames.Address, GetType(String)))
        mPropertyDescriptors.Add(TransactionDetailsReportBOFieldNames.City.ToString, New FieldDescriptor(TransactionDetailsReportBOFieldNames.City, GetType(String)))
        mPropertyDescriptors.Add(TransactionDetailsReportBOFieldNames.State.ToString, New FieldDescriptor(TransactionDetailsReportBOFieldNames.State, GetType(String)))
        mPropertyDescriptors.Add(TransactionDetailsReportBOFieldNames.PostCode.ToString, New FieldDescriptor(TransactionDetailsReportBOFieldNames.PostCode, GetType(String)))
        mPropertyDescriptors.Add(TransactionDetailsReportBOFieldNames.Capital.ToString, New FieldDescriptor(TransactionDetailsReportBOFieldNames.Capital, GetType(Boolean)))
        mPropertyDescriptors.Add(TransactionDetailsReportBOFieldNames.Export.ToString, New FieldDescriptor(TransactionDetailsReportBOFieldNames.Export, GetType(Boolean)))
        mPropertyDescriptors.Add(TransactionDetailsReportBOFieldNames.SplitTotalAmt.ToString, New FieldDescriptor(TransactionDetailsReportBOFieldNames.SplitTotalAmt, GetType(Double)))
        mPropertyDescriptors.Add(TransactionDetailsReportBOFieldNames.GrossAmt.ToString, New FieldDescriptor(TransactionDetailsReportBOFieldNames.GrossAmt, GetType(Double)))
        mPropertyDescriptors.Add(TransactionDetailsReportBOFieldNames.GrossAmtBusiness.ToString, New FieldDescriptor(TransactionDetailsReportBOFieldNames.GrossAmtBusiness, GetType(Double)))
        mPropertyDescriptors.Add(TransactionDetailsReportBOFieldNames.GrossAmtPrivate.ToString, New FieldDescriptor(TransactionDetailsReportBOFieldNames.GrossAmtPrivate, GetType(Double)))
        mPropertyDescriptors.Add(TransactionDetailsReportBOFieldNames.BusinessPercent.ToString, New FieldDescriptor(TransactionDetailsReportBOFieldNames.BusinessPercent, GetType(Double)))
        mPropertyDescriptors.Add(TransactionDetailsReportBOFieldNames.TaxCode.ToString, New FieldDescriptor(TransactionDetailsReportBOFieldNames.TaxCode, GetType(String)))
        mPropertyDescriptors.Add(TransactionDetailsReportBOFieldNames.TaxPercent.ToString, New FieldDescriptor(TransactionDetailsReportBOFieldNames.TaxPercent, GetType(Double)))
        mPropertyDescriptors.Add(TransactionDetailsReportBOFieldNames.TaxAmt.ToString, New FieldDescriptor(TransactionDetailsReportBOFieldNames.TaxAmt, GetType(Double)))
        mPropertyDescriptors.Add(TransactionDetailsReportBOFieldNames.TaxAmtPrivate.ToString, New FieldDescriptor(TransactionDetailsReportBOFieldNames.TaxAmtPrivate, GetType(Double)))
        mPropertyDescriptors.Add(TransactionDetailsReportBOFieldNames.TaxAmtBusiness.ToString, New FieldDescriptor(TransactionDetailsReportBOFieldNames.TaxAmtBusiness, GetType(Double)))
        mPropertyDescriptors.Add(TransactionDetailsReportBOFieldNames.NetAmtPrivate.ToString, New FieldDescriptor(TransactionDetailsReportBOFieldNames.NetAmtPrivate, GetType(Double)))
        mPropertyDescriptors.Add(TransactionDetailsReportBOFieldNames.NetAmtBusiness.ToString, New FieldDescriptor(TransactionDetailsReportBOFieldNames.NetAmtBusiness, GetType(Double)))
        mPropertyDescriptors.Add(TransactionDetailsReportBOFieldNames.NetAmt.ToString, New FieldDescriptor(TransactionDetailsReportBOFieldNames.NetAmt, GetType(Double)))
        mPropertyDescriptors.Add(TransactionDetailsReportBOFieldNames.Notes.ToString, New FieldDescriptor(TransactionDetailsReportBOFieldNames.Notes, GetType(String)))
        mPropertyDescriptors.Add(TransactionDetailsReportBOFieldNames.ItemCode.ToString, New FieldDescriptor(TransactionDetailsReportBOFieldNames.ItemCode, GetType(String)))
        mPropertyDescriptors.Add(TransactionDetailsReportBOFieldNames.Qty.ToString, New FieldDescriptor(TransactionDetailsReportBOFieldNames.Qty, GetType(Double)))
        mPropertyDescriptors.Add(TransactionDetailsReportBOFieldNames.UnitPrice.ToString, New FieldDescriptor(TransactionDetailsReportBOFieldNames.UnitPrice, GetType(Double)))
        mPropertyDescriptors.Add(TransactionDetailsReportBOFieldNames.InsUser.ToString, New FieldDescriptor(TransactionDetailsReportBOFieldNames.InsUser, GetType(String)))
        mPropertyDescriptors.Add(TransactionDetailsReportBOFieldNames.InsDate.ToString, New FieldDescriptor(TransactionDetailsReportBOFieldNames.InsDate, GetType(DateTime)))
        mPropertyDescriptors.Add(TransactionDetailsReportBOFieldNames.UpdUser.ToString, New FieldDescriptor(TransactionDetailsReportBOFieldNames.UpdUser, GetType(String)))
        mPropertyDescriptors.Add(TransactionDetailsReportBOFieldNames.UpdDate.ToString, New FieldDescriptor(TransactionDetailsReportBOFieldNames.UpdDate, GetType(DateTime)))

        mAllFieldsList = New List(Of String)(41)
        mAllFieldsList.Add(TransactionDetailsReportBOFieldNames.TransactionID.ToString)
        mAllFieldsList.Add(TransactionDetailsReportBOFieldNames.ParentId.ToString)
        mAllFieldsList.Add(TransactionDetailsReportBOFieldNames.RecordType.ToString)
        mAllFieldsList.Add(TransactionDetailsReportBOFieldNames.TransactionDate.ToString)
        mAllFieldsList.Add(TransactionDetailsReportBOFieldNames.AccountGroup.ToString)
        mAllFieldsList.Add(TransactionDetailsReportBOFieldNames.AccountCode.ToString)
        mAllFieldsList.Add(TransactionDetailsReportBOFieldNames.TransactionDesc.ToString)
        mAllFieldsList.Add(TransactionDetailsReportBOFieldNames.Ref.ToString)
        mAllFieldsList.Add(TransactionDetailsReportBOFieldNames.InvoiceNumber.ToString)
        mAllFieldsList.Add(TransactionDetailsReportBOFieldNames.InvoiceDate.ToString)
        mAllFieldsList.Add(TransactionDetailsReportBOFieldNames.CustomerID.ToString)
        mAllFieldsList.Add(TransactionDetailsReportBOFieldNames.CustomerName.ToString)
        mAllFieldsList.Add(TransactionDetailsReportBOFieldNames.ContactName.ToString)
        mAllFieldsList.Add(TransactionDetailsReportBOFieldNames.ContactTitle.ToString)
        mAllFieldsList.Add(TransactionDetailsReportBOFieldNames.Address.ToString)
        mAllFieldsList.Add(TransactionDetailsReportBOFieldNames.City.ToString)
        mAllFieldsList.Add(TransactionDetailsReportBOFieldNames.State.ToString)
        mAllFieldsList.Add(TransactionDetailsReportBOFieldNames.PostCode.ToString)
        mAllFieldsList.Add(TransactionDetailsReportBOFieldNames.Capital.ToString)
        mAllFieldsList.Add(TransactionDetailsReportBOFieldNames.Export.ToString)
        mAllFieldsList.Add(TransactionDetailsReportBOFieldNames.SplitTotalAmt.ToString)
        mAllFieldsList.Add(TransactionDetailsReportBOFieldNames.GrossAmt.ToString)
        mAllFieldsList.Add(TransactionDetailsReportBOFieldNames.GrossAmtBusiness.ToString)
        mAllFieldsList.Add(TransactionDetailsReportBOFieldNames.GrossAmtPrivate.ToString)
        mAllFieldsList.Add(TransactionDetailsReportBOFieldNames.BusinessPercent.ToString)
        mAllFieldsList.Add(TransactionDetailsReportBOFieldNames.TaxCode.ToString)
        mAllFieldsList.Add(TransactionDetailsReportBOFieldNames.TaxPercent.ToString)
        mAllFieldsList.Add(TransactionDetailsReportBOFieldNames.TaxAmt.ToString)
        mAllFieldsList.Add(TransactionDetailsReportBOFieldNames.TaxAmtPrivate.ToString)
        mAllFieldsList.Add(TransactionDetailsReportBOFieldNames.TaxAmtBusiness.ToString)
        mAllFieldsList.Add(TransactionDetailsReportBOFieldNames.NetAmtPrivate.ToString)
        mAllFieldsList.Add(TransactionDetailsReportBOFieldNames.NetAmtBusiness.ToString)
        mAllFieldsList.Add(TransactionDetailsReportBOFieldNames.NetAmt.ToString)
        mAllFieldsList.Add(TransactionDetailsReportBOFieldNames.Notes.ToString)
        mAllFieldsList.Add(TransactionDetailsReportBOFieldNames.ItemCode.ToString)
        mAllFieldsList.Add(TransactionDetailsReportBOFieldNames.Qty.ToString)
        mAllFieldsList.Add(TransactionDetailsReportBOFieldNames.UnitPrice.ToString)
        mAllFieldsList.Add(TransactionDetailsReportBOFieldNames.InsUser.ToString)
        mAllFieldsList.Add(TransactionDetailsReportBOFieldNames.InsDate.ToString)
        mAllFieldsList.Add(TransactionDetailsReportBOFieldNames.UpdUser.ToString)
        mAllFieldsList.Add(TransactionDetailsReportBOFieldNames.UpdDate.ToString)

        mFieldDbTypes = New Dictionary(Of String, System.Data.DbType)(41)
        mFieldDbTypes.Add(TransactionDetailsReportBOFieldNames.TransactionID.ToString, System.Data.DbType.Int32)
        mFieldDbTypes.Add(TransactionDetailsReportBOFieldNames.ParentId.ToString, System.Data.DbType.Int32)
        mFieldDbTypes.Add(TransactionDetailsReportBOFieldNames.RecordType.ToString, System.Data.DbType.String)
        mFieldDbTypes.Add(TransactionDetailsReportBOFieldNames.TransactionDate.ToString, System.Data.DbType.DateTime)
        mFieldDbTypes.Add(TransactionDetailsReportBOFieldNames.AccountGroup.ToString, System.Data.DbType.String)
        mFieldDbTypes.Add(TransactionDetailsReportBOFieldNames.AccountCode.ToString, System.Data.DbType.String)
        mFieldDbTypes.Add(TransactionDetailsReportBOFieldNames.TransactionDesc.ToString, System.Data.DbType.String)
        mFieldDbTypes.Add(TransactionDetailsReportBOFieldNames.Ref.ToString, System.Data.DbType.String)
        mFieldDbTypes.Add(TransactionDetailsReportBOFieldNames.InvoiceNumber.ToString, System.Data.DbType.String)
        mFieldDbTypes.Add(TransactionDetailsReportBOFieldNames.InvoiceDate.ToString, System.Data.DbType.DateTime)
        mFieldDbTypes.Add(TransactionDetailsReportBOFieldNames.CustomerID.ToString, System.Data.DbType.Int32)
        mFieldDbTypes.Add(TransactionDetailsReportBOFieldNames.CustomerName.ToString, System.Data.DbType.String)
        mFieldDbTypes.Add(TransactionDetailsReportBOFieldNames.ContactName.ToString, System.Data.DbType.String)
        mFieldDbTypes.Add(TransactionDetailsReportBOFieldNames.ContactTitle.ToString, System.Data.DbType.String)
        mFieldDbTypes.Add(TransactionDetailsReportBOFieldNames.Address.ToString, System.Data.DbType.String)
        mFieldDbTypes.Add(TransactionDetailsReportBOFieldNames.City.ToString, System.Data.DbType.String)
        mFieldDbTypes.Add(TransactionDetailsReportBOFieldNames.State.ToString, System.Data.DbType.String)
        mFieldDbTypes.Add(TransactionDetailsReportBOFieldNames.PostCode.ToString, System.Data.DbType.String)
        mFieldDbTypes.Add(TransactionDetailsReportBOFieldNames.Capital.ToString, System.Data.DbType.Boolean)
        mFieldDbTypes.Add(TransactionDetailsReportBOFieldNames.Export.ToString, System.Data.DbType.Boolean)
        mFieldDbTypes.Add(TransactionDetailsReportBOFieldNames.SplitTotalAmt.ToString, System.Data.DbType.Double)
        mFieldDbTypes.Add(TransactionDetailsReportBOFieldNames.GrossAmt.ToString, System.Data.DbType.Double)
        mFieldDbTypes.Add(TransactionDetailsReportBOFieldNames.GrossAmtBusiness.ToString, System.Data.DbType.Double)
        mFieldDbTypes.Add(TransactionDetailsReportBOFieldNames.GrossAmtPrivate.ToString, System.Data.DbType.Double)
        mFieldDbTypes.Add(TransactionDetailsReportBOFieldNames.BusinessPercent.ToString, System.Data.DbType.Double)
        mFieldDbTypes.Add(TransactionDetailsReportBOFieldNames.TaxCode.ToString, System.Data.DbType.String)
        mFieldDbTypes.Add(TransactionDetailsReportBOFieldNames.TaxPercent.ToString, System.Data.DbType.Double)
        mFieldDbTypes.Add(TransactionDetailsReportBOFieldNames.TaxAmt.ToString, System.Data.DbType.Double)
        mFieldDbTypes.Add(TransactionDetailsReportBOFieldNames.TaxAmtPrivate.ToString, System.Data.DbType.Double)
        mFieldDbTypes.Add(TransactionDetailsReportBOFieldNames.TaxAmtBusiness.ToString, System.Data.DbType.Double)
        mFieldDbTypes.Add(TransactionDetailsReportBOFieldNames.NetAmtPrivate.ToString, System.Data.DbType.Double)
        mFieldDbTypes.Add(TransactionDetailsReportBOFieldNames.NetAmtBusiness.ToString, System.Data.DbType.Double)
        mFieldDbTypes.Add(TransactionDetailsReportBOFieldNames.NetAmt.ToString, System.Data.DbType.Double)
        mFieldDbTypes.Add(TransactionDetailsReportBOFieldNames.Notes.ToString, System.Data.DbType.String)
        mFieldDbTypes.Add(TransactionDetailsReportBOFieldNames.ItemCode.ToString, System.Data.DbType.String)
        mFieldDbTypes.Add(TransactionDetailsReportBOFieldNames.Qty.ToString, System.Data.DbType.Double)
        mFieldDbTypes.Add(TransactionDetailsReportBOFieldNames.UnitPrice.ToString, System.Data.DbType.Double)
        mFieldDbTypes.Add(TransactionDetailsReportBOFieldNames.InsUser.ToString, System.Data.DbType.String)
        mFieldDbTypes.Add(TransactionDetailsReportBOFieldNames.InsDate.ToString, System.Data.DbType.DateTime)
        mFieldDbTypes.Add(TransactionDetailsReportBOFieldNames.UpdUser.ToString, System.Data.DbType.String)
        mFieldDbTypes.Add(TransactionDetailsReportBOFieldNames.UpdDate.ToString, System.Data.DbType.DateTime)

        mFieldEnums = New BusinessLayerFieldEnumDictionary(42)
        mFieldEnums.Add(TransactionDetailsReportBOFieldNames.TransactionID.ToString, TransactionDetailsReportBOFieldNames.TransactionID)
        mFieldEnums.Add(TransactionDetailsReportBOFieldNames.ParentId.ToString, TransactionDetailsReportBOFieldNames.ParentId)
        mFieldEnums.Add(TransactionDetailsReportBOFieldNames.RecordType.ToString, TransactionDetailsReportBOFieldNames.RecordType)
        mFieldEnums.Add(TransactionDetailsReportBOFieldNames.TransactionDate.ToString, TransactionDetailsReportBOFieldNames.TransactionDate)
        mFieldEnums.Add(TransactionDetailsReportBOFieldNames.AccountGroup.ToString, TransactionDetailsReportBOFieldNames.AccountGroup)
        mFieldEnums.Add(TransactionDetailsReportBOFieldNames.AccountCode.ToString, TransactionDetailsReportBOFieldNames.AccountCode)
        mFieldEnums.Add(TransactionDetailsReportBOFieldNames.TransactionDesc.ToString, TransactionDetailsReportBOFieldNames.TransactionDesc)
        mFieldEnums.Add(TransactionDetailsReportBOFieldNames.Ref.ToString, TransactionDetailsReportBOFieldNames.Ref)
        mFieldEnums.Add(TransactionDetailsReportBOFieldNames.InvoiceNumber.ToString, TransactionDetailsReportBOFieldNames.InvoiceNumber)
        mFieldEnums.Add(TransactionDetailsReportBOFieldNames.InvoiceDate.ToString, TransactionDetailsReportBOFieldNames.InvoiceDate)
        mFieldEnums.Add(TransactionDetailsReportBOFieldNames.CustomerID.ToString, TransactionDetailsReportBOFieldNames.CustomerID)
        mFieldEnums.Add(TransactionDetailsReportBOFieldNames.CustomerName.ToString, TransactionDetailsReportBOFieldNames.CustomerName)
        mFieldEnums.Add(TransactionDetailsReportBOFieldNames.ContactName.ToString, TransactionDetailsReportBOFieldNames.ContactName)
        mFieldEnums.Add(TransactionDetailsReportBOFieldNames.ContactTitle.ToString, TransactionDetailsReportBOFieldNames.ContactTitle)
        mFieldEnums.Add(TransactionDetailsReportBOFieldNames.Address.ToString, TransactionDetailsReportBOFieldNames.Address)
        mFieldEnums.Add(TransactionDetailsReportBOFieldNames.City.ToString, TransactionDetailsReportBOFieldNames.City)
        mFieldEnums.Add(TransactionDetailsReportBOFieldNames.State.ToString, TransactionDetailsReportBOFieldNames.State)
        mFieldEnums.Add(TransactionDetailsReportBOFieldNames.PostCode.ToString, TransactionDetailsReportBOFieldNames.PostCode)
        mFieldEnums.Add(TransactionDetailsReportBOFieldNames.Capital.ToString, TransactionDetailsReportBOFieldNames.Capital)
        mFieldEnums.Add(TransactionDetailsReportBOFieldNames.Export.ToString, TransactionDetailsReportBOFieldNames.Export)
        mFieldEnums.Add(TransactionDetailsReportBOFieldNames.SplitTotalAmt.ToString, TransactionDetailsReportBOFieldNames.SplitTotalAmt)
        mFieldEnums.Add(TransactionDetailsReportBOFieldNames.GrossAmt.ToString, TransactionDetailsReportBOFieldNames.GrossAmt)
        mFieldEnums.Add(TransactionDetailsReportBOFieldNames.GrossAmtBusiness.ToString, TransactionDetailsReportBOFieldNames.GrossAmtBusiness)
        mFieldEnums.Add(TransactionDetailsReportBOFieldNames.GrossAmtPrivate.ToString, TransactionDetailsReportBOFieldNames.GrossAmtPrivate)
        mFieldEnums.Add(TransactionDetailsReportBOFieldNames.BusinessPercent.ToString, TransactionDetailsReportBOFieldNames.BusinessPercent)
        mFieldEnums.Add(TransactionDetailsReportBOFieldNames.TaxCode.ToString, TransactionDetailsReportBOFieldNames.TaxCode)
        mFieldEnums.Add(TransactionDetailsReportBOFieldNames.TaxPercent.ToString, TransactionDetailsReportBOFieldNames.TaxPercent)
        mFieldEnums.Add(TransactionDetailsReportBOFieldNames.TaxAmt.ToString, TransactionDetailsReportBOFieldNames.TaxAmt)
        mFieldEnums.Add(TransactionDetailsReportBOFieldNames.TaxAmtPrivate.ToString, TransactionDetailsReportBOFieldNames.TaxAmtPrivate)
        mFieldEnums.Add(TransactionDetailsReportBOFieldNames.TaxAmtBusiness.ToString, TransactionDetailsReportBOFieldNames.TaxAmtBusiness)
        mFieldEnums.Add(TransactionDetailsReportBOFieldNames.NetAmtPrivate.ToString, TransactionDetailsReportBOFieldNames.NetAmtPrivate)
        mFieldEnums.Add(TransactionDetailsReportBOFieldNames.NetAmtBusiness.ToString, TransactionDetailsReportBOFieldNames.NetAmtBusiness)
        mFieldEnums.Add(TransactionDetailsReportBOFieldNames.NetAmt.ToString, TransactionDetailsReportBOFieldNames.NetAmt)
        mFieldEnums.Add(TransactionDetailsReportBOFieldNames.Notes.ToString, TransactionDetailsReportBOFieldNames.Notes)
        mFieldEnums.Add(TransactionDetailsReportBOFieldNames.ItemCode.ToString, TransactionDetailsReportBOFieldNames.ItemCode)
        mFieldEnums.Add(TransactionDetailsReportBOFieldNames.Qty.ToString, TransactionDetailsReportBOFieldNames.Qty)
        mFieldEnums.Add(TransactionDetailsReportBOFieldNames.UnitPrice.ToString, TransactionDetailsReportBOFieldNames.UnitPrice)
        mFieldEnums.Add(TransactionDetailsReportBOFieldNames.InsUser.ToString, TransactionDetailsReportBOFieldNames.InsUser)
        mFieldEnums.Add(TransactionDetailsReportBOFieldNames.InsDate.ToString, TransactionDetailsReportBOFieldNames.InsDate)
        mFieldEnums.Add(TransactionDetailsReportBOFieldNames.UpdUser.ToString, TransactionDetailsReportBOFieldNames.UpdUser)
        mFieldEnums.Add(TransactionDetailsReportBOFieldNames.UpdDate.ToString, TransactionDetailsReportBOFieldNames.UpdDate)
        mFieldEnums.Add(TransactionDetailsReportBOFieldNames.CUSTOM_FIELD.ToString, TransactionDetailsReportBOFieldNames.CUSTOM_FIELD)

        mFieldLengths = New Dictionary(Of String, Integer)(41)
        mFieldLengths.Add(TransactionDetailsReportBOFieldNames.TransactionID.ToString, 0)
        mFieldLengths.Add(TransactionDetailsReportBOFieldNames.ParentId.ToString, 0)
        mFieldLengths.Add(TransactionDetailsReportBOFieldNames.RecordType.ToString, 1)
        mFieldLengths.Add(TransactionDetailsReportBOFieldNames.TransactionDate.ToString, 0)
        mFieldLengths.Add(TransactionDetailsReportBOFieldNames.AccountGroup.ToString, 1)
        mFieldLengths.Add(TransactionDetailsReportBOFieldNames.AccountCode.ToString, 15)
        mFieldLengths.Add(TransactionDetailsReportBOFieldNames.TransactionDesc.ToString, 50)
        mFieldLengths.Add(TransactionDetailsReportBOFieldNames.Ref.ToString, 50)
        mFieldLengths.Add(TransactionDetailsReportBOFieldNames.InvoiceNumber.ToString, 6)
        mFieldLengths.Add(TransactionDetailsReportBOFieldNames.InvoiceDate.ToString, 0)
        mFieldLengths.Add(TransactionDetailsReportBOFieldNames.CustomerID.ToString, 0)
        mFieldLengths.Add(TransactionDetailsReportBOFieldNames.CustomerName.ToString, 40)
        mFieldLengths.Add(TransactionDetailsReportBOFieldNames.ContactName.ToString, 30)
        mFieldLengths.Add(TransactionDetailsReportBOFieldNames.ContactTitle.ToString, 50)
        mFieldLengths.Add(TransactionDetailsReportBOFieldNames.Address.ToString, 60)
        mFieldLengths.Add(TransactionDetailsReportBOFieldNames.City.ToString, 20)
        mFieldLengths.Add(TransactionDetailsReportBOFieldNames.State.ToString, 15)
        mFieldLengths.Add(TransactionDetailsReportBOFieldNames.PostCode.ToString, 10)
        mFieldLengths.Add(TransactionDetailsReportBOFieldNames.Capital.ToString, 0)
        mFieldLengths.Add(TransactionDetailsReportBOFieldNames.Export.ToString, 0)
        mFieldLengths.Add(TransactionDetailsReportBOFieldNames.SplitTotalAmt.ToString, 0)
        mFieldLengths.Add(TransactionDetailsReportBOFieldNames.GrossAmt.ToString, 0)
        mFieldLengths.Add(TransactionDetailsReportBOFieldNames.GrossAmtBusiness.ToString, 0)
        mFieldLengths.Add(TransactionDetailsReportBOFieldNames.GrossAmtPrivate.ToString, 0)
        mFieldLengths.Add(TransactionDetailsReportBOFieldNames.BusinessPercent.ToString, 0)
        mFieldLengths.Add(TransactionDetailsReportBOFieldNames.TaxCode.ToString, 3)
        mFieldLengths.Add(TransactionDetailsReportBOFieldNames.TaxPercent.ToString, 0)
        mFieldLengths.Add(TransactionDetailsReportBOFieldNames.TaxAmt.ToString, 0)
        mFieldLengths.Add(TransactionDetailsReportBOFieldNames.TaxAmtPrivate.ToString, 0)
        mFieldLengths.Add(TransactionDetailsReportBOFieldNames.TaxAmtBusiness.ToString, 0)
        mFieldLengths.Add(TransactionDetailsReportBOFieldNames.NetAmtPrivate.ToString, 0)
        mFieldLengths.Add(TransactionDetailsReportBOFieldNames.NetAmtBusiness.ToString, 0)
        mFieldLengths.Add(TransactionDetailsReportBOFieldNames.NetAmt.ToString, 0)
        mFieldLengths.Add(TransactionDetailsReportBOFieldNames.Notes.ToString, 255)
        mFieldLengths.Add(TransactionDetailsReportBOFieldNames.ItemCode.ToString, 15)
        mFieldLengths.Add(TransactionDetailsReportBOFieldNames.Qty.ToString, 0)
        mFieldLengths.Add(TransactionDetailsReportBOFieldNames.UnitPrice.ToString, 0)
        mFieldLengths.Add(TransactionDetailsReportBOFieldNames.InsUser.ToString, 20)
        mFieldLengths.Add(TransactionDetailsReportBOFieldNames.InsDate.ToString, 0)
        mFieldLengths.Add(TransactionDetailsReportBOFieldNames.UpdUser.ToString, 20)
        mFieldLengths.Add(TransactionDetailsReportBOFieldNames.UpdDate.ToString, 0)

        mFieldNativeDbTypes = New Dictionary(Of String, Integer)(41)
        mFieldNativeDbTypes.Add(TransactionDetailsReportBOFieldNames.TransactionID.ToString, 3)
        mFieldNativeDbTypes.Add(TransactionDetailsReportBOFieldNames.ParentId.ToString, 3)
        mFieldNativeDbTypes.Add(TransactionDetailsReportBOFieldNames.RecordType.ToString, 203)
        mFieldNativeDbTypes.Add(TransactionDetailsReportBOFieldNames.TransactionDate.ToString, 7)
        mFieldNativeDbTypes.Add(TransactionDetailsReportBOFieldNames.AccountGroup.ToString, 203)
        mFieldNativeDbTypes.Add(TransactionDetailsReportBOFieldNames.AccountCode.ToString, 203)
        mFieldNativeDbTypes.Add(TransactionDetailsReportBOFieldNames.TransactionDesc.ToString, 203)
        mFieldNativeDbTypes.Add(TransactionDetailsReportBOFieldNames.Ref.ToString, 203)
        mFieldNativeDbTypes.Add(TransactionDetailsReportBOFieldNames.InvoiceNumber.ToString, 203)
        mFieldNativeDbTypes.Add(TransactionDetailsReportBOFieldNames.InvoiceDate.ToString, 7)
        mFieldNativeDbTypes.Add(TransactionDetailsReportBOFieldNames.CustomerID.ToString, 3)
        mFieldNativeDbTypes.Add(TransactionDetailsReportBOFieldNames.CustomerName.ToString, 203)
        mFieldNativeDbTypes.Add(TransactionDetailsReportBOFieldNames.ContactName.ToString, 203)
        mFieldNativeDbTypes.Add(TransactionDetailsReportBOFieldNames.ContactTitle.ToString, 203)
        mFieldNativeDbTypes.Add(TransactionDetailsReportBOFieldNames.Address.ToString, 203)
        mFieldNativeDbTypes.Add(TransactionDetailsReportBOFieldNames.City.ToString, 203)
        mFieldNativeDbTypes.Add(TransactionDetailsReportBOFieldNames.State.ToString, 203)
        mFieldNativeDbTypes.Add(TransactionDetailsReportBOFieldNames.PostCode.ToString, 203)
        mFieldNativeDbTypes.Add(TransactionDetailsReportBOFieldNames.Capital.ToString, 11)
        mFieldNativeDbTypes.Add(TransactionDetailsReportBOFieldNames.Export.ToString, 11)
        mFieldNativeDbTypes.Add(TransactionDetailsReportBOFieldNames.SplitTotalAmt.ToString, 5)
        mFieldNativeDbTypes.Add(TransactionDetailsReportBOFieldNames.GrossAmt.ToString, 5)
        mFieldNativeDbTypes.Add(TransactionDetailsReportBOFieldNames.GrossAmtBusiness.ToString, 5)
        mFieldNativeDbTypes.Add(TransactionDetailsReportBOFieldNames.GrossAmtPrivate.ToString, 5)
        mFieldNativeDbTypes.Add(TransactionDetailsReportBOFieldNames.BusinessPercent.ToString, 5)
        mFieldNativeDbTypes.Add(TransactionDetailsReportBOFieldNames.TaxCode.ToString, 203)
        mFieldNativeDbTypes.Add(TransactionDetailsReportBOFieldNames.TaxPercent.ToString, 5)
        mFieldNativeDbTypes.Add(TransactionDetailsReportBOFieldNames.TaxAmt.ToString, 5)
        mFieldNativeDbTypes.Add(TransactionDetailsReportBOFieldNames.TaxAmtPrivate.ToString, 5)
        mFieldNativeDbTypes.Add(TransactionDetailsReportBOFieldNames.TaxAmtBusiness.ToString, 5)
        mFieldNativeDbTypes.Add(TransactionDetailsReportBOFieldNames.NetAmtPrivate.ToString, 5)
        mFieldNativeDbTypes.Add(TransactionDetailsReportBOFieldNames.NetAmtBusiness.ToString, 5)
        mFieldNativeDbTypes.Add(TransactionDetailsReportBOFieldNames.NetAmt.ToString, 5)
        mFieldNativeDbTypes.Add(TransactionDetailsReportBOFieldNames.Notes.ToString, 203)
        mFieldNativeDbTypes.Add(TransactionDetailsReportBOFieldNames.ItemCode.ToString, 203)
        mFieldNativeDbTypes.Add(TransactionDetailsReportBOFieldNames.Qty.ToString, 5)
        mFieldNativeDbTypes.Add(TransactionDetailsReportBOFieldNames.UnitPrice.ToString, 5)
        mFieldNativeDbTypes.Add(TransactionDetailsReportBOFieldNames.InsUser.ToString, 203)
        mFieldNativeDbTypes.Add(TransactionDetailsReportBOFieldNames.InsDate.ToString, 7)
        mFieldNativeDbTypes.Add(TransactionDetailsReportBOFieldNames.UpdUser.ToString, 203)
        mFieldNativeDbTypes.Add(TransactionDetailsReportBOFieldNames.UpdDate.ToString, 7)

        mFieldPermissionKeys = New Dictionary(Of String, String)(41)
    End Sub

    Public Overrides ReadOnly Property AllFieldsList() As System.Collections.Generic.List(Of String)
        Get
            Return mAllFieldsList
        End Get
    End Property

    Public Overrides ReadOnly Property FieldDbTypes() As System.Collections.Generic.Dictionary(Of String, System.Data.DbType)
        Get
            Return mFieldDbTypes
        End Get
    End Property

    Public Overrides ReadOnly Property FieldEnums() As MicroFour.StrataFrame.Business.BusinessLayerFieldEnumDictionary
        Get
            Return mFieldEnums
        End Get
    End Property

    Public Overrides ReadOnly Property FieldLengths() As System.Collections.Generic.Dictionary(Of String, Integer)
        Get
            Return mFieldLengths
        End Get
    End Property

    Public Overrides ReadOnly Property FieldNativeDbTypes() As System.Collections.Generic.Dictionary(Of String, Integer)
        Get
            Return mFieldNativeDbTypes
        End Get
    End Property

    Public Overrides ReadOnly Property FieldPermissionKeys() As Dictionary(Of String, String)
        Get
            Return mFieldPermissionKeys
        End Get
    End Property


#End Region

#Region "Field Properties"
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.Browsable(False), _
    BusinessFieldDisplayInEditor(), _
    System.ComponentModel.Description("TransactionID")> _
    Public ReadOnly Property TransactionID() As Nullable(Of System.Int32)
        Get
            Dim vValue As Object = CurrentRow(TransactionDetailsReportBOFieldNames.TransactionID.ToString)
            If vValue Is System.DBNull.Value Then
                Return Nothing
            Else
                Return CType(vValue, Int32)
            End If
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.Browsable(False), _
    BusinessFieldDisplayInEditor(), _
    System.ComponentModel.Description("ParentId")> _
    Public Property ParentId() As Nullable(Of System.Int32)
        Get
            Dim vValue As Object = CurrentRow(TransactionDetailsReportBOFieldNames.ParentId.ToString)
            If vValue Is System.DBNull.Value Then
                Return Nothing
            Else
                Return CType(vValue, Int32)
            End If
        End Get
        Set(ByVal Value As Nullable(Of System.Int32))
            If Value.HasValue Then
                CurrentRow(TransactionDetailsReportBOFieldNames.ParentId.ToString) = Value.Value
            Else
                CurrentRow(TransactionDetailsReportBOFieldNames.ParentId.ToString) = System.DBNull.Value
            End If
        End Set
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.Browsable(False), _
    BusinessFieldDisplayInEditor(), _
    System.ComponentModel.Description("RecordType")> _
    Public ReadOnly Property RecordType() As String
        Get
            Dim vValue As Object = CurrentRow(TransactionDetailsReportBOFieldNames.RecordType.ToString)

            If vValue Is System.DBNull.Value Then
                Return String.Empty
            Else
                Return CType(vValue, String)
            End If
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.Browsable(False), _
    BusinessFieldDisplayInEditor(), _
    System.ComponentModel.Description("TransactionDate")> _
    Public ReadOnly Property TransactionDate() As Nullable(Of System.DateTime)
        Get
            Dim vValue As Object = CurrentRow(TransactionDetailsReportBOFieldNames.TransactionDate.ToString)
            If vValue Is System.DBNull.Value Then
                Return Nothing
            Else
                Return CType(vValue, DateTime)
            End If
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.Browsable(False), _
    BusinessFieldDisplayInEditor(), _
    System.ComponentModel.Description("AccountGroup")> _
    Public ReadOnly Property AccountGroup() As String
        Get
            Dim vValue As Object = CurrentRow(TransactionDetailsReportBOFieldNames.AccountGroup.ToString)

            If vValue Is System.DBNull.Value Then
                Return String.Empty
            Else
                Return CType(vValue, String)
            End If
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.Browsable(False), _
    BusinessFieldDisplayInEditor(), _
    System.ComponentModel.Description("AccountCode")> _
    Public ReadOnly Property AccountCode() As String
        Get
            Dim vValue As Object = CurrentRow(TransactionDetailsReportBOFieldNames.AccountCode.ToString)

            If vValue Is System.DBNull.Value Then
                Return String.Empty
            Else
                Return CType(vValue, String)
            End If
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.Browsable(False), _
    BusinessFieldDisplayInEditor(), _
    System.ComponentModel.Description("TransactionDesc")> _
    Public ReadOnly Property TransactionDesc() As String
        Get
            Dim vValue As Object = CurrentRow(TransactionDetailsReportBOFieldNames.TransactionDesc.ToString)

            If vValue Is System.DBNull.Value Then
                Return String.Empty
            Else
                Return CType(vValue, String)
            End If
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.Browsable(False), _
    BusinessFieldDisplayInEditor(), _
    System.ComponentModel.Description("Ref")> _
    Public ReadOnly Property Ref() As String
        Get
            Dim vValue As Object = CurrentRow(TransactionDetailsReportBOFieldNames.Ref.ToString)

            If vValue Is System.DBNull.Value Then
                Return String.Empty
            Else
                Return CType(vValue, String)
            End If
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.Browsable(False), _
    BusinessFieldDisplayInEditor(), _
    System.ComponentModel.Description("InvoiceNumber")> _
    Public ReadOnly Property InvoiceNumber() As String
        Get
            Dim vValue As Object = CurrentRow(TransactionDetailsReportBOFieldNames.InvoiceNumber.ToString)

            If vValue Is System.DBNull.Value Then
                Return String.Empty
            Else
                Return CType(vValue, String)
            End If
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.Browsable(False), _
    BusinessFieldDisplayInEditor(), _
    System.ComponentModel.Description("InvoiceDate")> _
    Public ReadOnly Property InvoiceDate() As Nullable(Of System.DateTime)
        Get
            Dim vValue As Object = CurrentRow(TransactionDetailsReportBOFieldNames.InvoiceDate.ToString)
            If vValue Is System.DBNull.Value Then
                Return Nothing
            Else
                Return CType(vValue, DateTime)
            End If
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.Browsable(False), _
    BusinessFieldDisplayInEditor(), _
    System.ComponentModel.Description("CustomerID")> _
    Public ReadOnly Property CustomerID() As Nullable(Of System.Int32)
        Get
            Dim vValue As Object = CurrentRow(TransactionDetailsReportBOFieldNames.CustomerID.ToString)
            If vValue Is System.DBNull.Value Then
                Return Nothing
            Else
                Return CType(vValue, Int32)
            End If
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.Browsable(False), _
    BusinessFieldDisplayInEditor(), _
    System.ComponentModel.Description("CustomerName")> _
    Public ReadOnly Property CustomerName() As String
        Get
            Dim vValue As Object = CurrentRow(TransactionDetailsReportBOFieldNames.CustomerName.ToString)

            If vValue Is System.DBNull.Value Then
                Return String.Empty
            Else
                Return CType(vValue, String)
            End If
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.Browsable(False), _
    BusinessFieldDisplayInEditor(), _
    System.ComponentModel.Description("ContactName")> _
    Public ReadOnly Property ContactName() As String
        Get
            Dim vValue As Object = CurrentRow(TransactionDetailsReportBOFieldNames.ContactName.ToString)

            If vValue Is System.DBNull.Value Then
                Return String.Empty
            Else
                Return CType(vValue, String)
            End If
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.Browsable(False), _
    BusinessFieldDisplayInEditor(), _
    System.ComponentModel.Description("ContactTitle")> _
    Public ReadOnly Property ContactTitle() As String
        Get
            Dim vValue As Object = CurrentRow(TransactionDetailsReportBOFieldNames.ContactTitle.ToString)

            If vValue Is System.DBNull.Value Then
                Return String.Empty
            Else
                Return CType(vValue, String)
            End If
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.Browsable(False), _
    BusinessFieldDisplayInEditor(), _
    System.ComponentModel.Description("Address")> _
    Public ReadOnly Property Address() As String
        Get
            Dim vValue As Object = CurrentRow(TransactionDetailsReportBOFieldNames.Address.ToString)

            If vValue Is System.DBNull.Value Then
                Return String.Empty
            Else
                Return CType(vValue, String)
            End If
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.Browsable(False), _
    BusinessFieldDisplayInEditor(), _
    System.ComponentModel.Description("City")> _
    Public ReadOnly Property City() As String
        Get
            Dim vValue As Object = CurrentRow(TransactionDetailsReportBOFieldNames.City.ToString)

            If vValue Is System.DBNull.Value Then
                Return String.Empty
            Else
                Return CType(vValue, String)
            End If
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.Browsable(False), _
    BusinessFieldDisplayInEditor(), _
    System.ComponentModel.Description("State")> _
    Public ReadOnly Property State() As String
        Get
            Dim vValue As Object = CurrentRow(TransactionDetailsReportBOFieldNames.State.ToString)

            If vValue Is System.DBNull.Value Then
                Return String.Empty
            Else
                Return CType(vValue, String)
            End If
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.Browsable(False), _
    BusinessFieldDisplayInEditor(), _
    System.ComponentModel.Description("PostCode")> _
    Public ReadOnly Property PostCode() As String
        Get
            Dim vValue As Object = CurrentRow(TransactionDetailsReportBOFieldNames.PostCode.ToString)

            If vValue Is System.DBNull.Value Then
                Return String.Empty
            Else
                Return CType(vValue, String)
            End If
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.Browsable(False), _
    BusinessFieldDisplayInEditor(), _
    System.ComponentModel.Description("Capital")> _
    Public ReadOnly Property Capital() As Nullable(Of System.Boolean)
        Get
            Dim vValue As Object = CurrentRow(TransactionDetailsReportBOFieldNames.Capital.ToString)
            If vValue Is System.DBNull.Value Then
                Return Nothing
            Else
                Return CType(vValue, Boolean)
            End If
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.Browsable(False), _
    BusinessFieldDisplayInEditor(), _
    System.ComponentModel.Description("Export")> _
    Public ReadOnly Property Export() As Nullable(Of System.Boolean)
        Get
            Dim vValue As Object = CurrentRow(TransactionDetailsReportBOFieldNames.Export.ToString)
            If vValue Is System.DBNull.Value Then
                Return Nothing
            Else
                Return CType(vValue, Boolean)
            End If
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.Browsable(False), _
    BusinessFieldDisplayInEditor(), _
    System.ComponentModel.Description("SplitTotalAmt")> _
    Public ReadOnly Property SplitTotalAmt() As Nullable(Of System.Double)
        Get
            Dim vValue As Object = CurrentRow(TransactionDetailsReportBOFieldNames.SplitTotalAmt.ToString)
            If vValue Is System.DBNull.Value Then
                Return Nothing
            Else
                Return CType(vValue, Double)
            End If
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.Browsable(False), _
    BusinessFieldDisplayInEditor(), _
    System.ComponentModel.Description("GrossAmt")> _
    Public ReadOnly Property GrossAmt() As Nullable(Of System.Double)
        Get
            Dim vValue As Object = CurrentRow(TransactionDetailsReportBOFieldNames.GrossAmt.ToString)
            If vValue Is System.DBNull.Value Then
                Return Nothing
            Else
                Return CType(vValue, Double)
            End If
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.Browsable(False), _
    BusinessFieldDisplayInEditor(), _
    System.ComponentModel.Description("GrossAmtBusiness")> _
    Public ReadOnly Property GrossAmtBusiness() As Nullable(Of System.Double)
        Get
            Dim vValue As Object = CurrentRow(TransactionDetailsReportBOFieldNames.GrossAmtBusiness.ToString)
            If vValue Is System.DBNull.Value Then
                Return Nothing
            Else
                Return CType(vValue, Double)
            End If
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.Browsable(False), _
    BusinessFieldDisplayInEditor(), _
    System.ComponentModel.Description("GrossAmtPrivate")> _
    Public ReadOnly Property GrossAmtPrivate() As Nullable(Of System.Double)
        Get
            Dim vValue As Object = CurrentRow(TransactionDetailsReportBOFieldNames.GrossAmtPrivate.ToString)
            If vValue Is System.DBNull.Value Then
                Return Nothing
            Else
                Return CType(vValue, Double)
            End If
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.Browsable(False), _
    BusinessFieldDisplayInEditor(), _
    System.ComponentModel.Description("BusinessPercent")> _
    Public ReadOnly Property BusinessPercent() As Nullable(Of System.Double)
        Get
            Dim vValue As Object = CurrentRow(TransactionDetailsReportBOFieldNames.BusinessPercent.ToString)
            If vValue Is System.DBNull.Value Then
                Return Nothing
            Else
                Return CType(vValue, Double)
            End If
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.Browsable(False), _
    BusinessFieldDisplayInEditor(), _
    System.ComponentModel.Description("TaxCode")> _
    Public ReadOnly Property TaxCode() As String
        Get
            Dim vValue As Object = CurrentRow(TransactionDetailsReportBOFieldNames.TaxCode.ToString)

            If vValue Is System.DBNull.Value Then
                Return String.Empty
            Else
                Return CType(vValue, String)
            End If
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.Browsable(False), _
    BusinessFieldDisplayInEditor(), _
    System.ComponentModel.Description("TaxPercent")> _
    Public ReadOnly Property TaxPercent() As Nullable(Of System.Double)
        Get
            Dim vValue As Object = CurrentRow(TransactionDetailsReportBOFieldNames.TaxPercent.ToString)
            If vValue Is System.DBNull.Value Then
                Return Nothing
            Else
                Return CType(vValue, Double)
            End If
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.Browsable(False), _
    BusinessFieldDisplayInEditor(), _
    System.ComponentModel.Description("TaxAmt")> _
    Public ReadOnly Property TaxAmt() As Nullable(Of System.Double)
        Get
            Dim vValue As Object = CurrentRow(TransactionDetailsReportBOFieldNames.TaxAmt.ToString)
            If vValue Is System.DBNull.Value Then
                Return Nothing
            Else
                Return CType(vValue, Double)
            End If
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.Browsable(False), _
    BusinessFieldDisplayInEditor(), _
    System.ComponentModel.Description("TaxAmtPrivate")> _
    Public ReadOnly Property TaxAmtPrivate() As Nullable(Of System.Double)
        Get
            Dim vValue As Object = CurrentRow(TransactionDetailsReportBOFieldNames.TaxAmtPrivate.ToString)
            If vValue Is System.DBNull.Value Then
                Return Nothing
            Else
                Return CType(vValue, Double)
            End If
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.Browsable(False), _
    BusinessFieldDisplayInEditor(), _
    System.ComponentModel.Description("TaxAmtBusiness")> _
    Public ReadOnly Property TaxAmtBusiness() As Nullable(Of System.Double)
        Get
            Dim vValue As Object = CurrentRow(TransactionDetailsReportBOFieldNames.TaxAmtBusiness.ToString)
            If vValue Is System.DBNull.Value Then
                Return Nothing
            Else
                Return CType(vValue, Double)
            End If
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.Browsable(False), _
    BusinessFieldDisplayInEditor(), _
    System.ComponentModel.Description("NetAmtPrivate")> _
    Public ReadOnly Property NetAmtPrivate() As Nullable(Of System.Double)
        Get
            Dim vValue As Object = CurrentRow(TransactionDetailsReportBOFieldNames.NetAmtPrivate.ToString)
            If vValue Is System.DBNull.Value Then
                Return Nothing
            Else
                Return CType(vValue, Double)
            End If
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.Browsable(False), _
    BusinessFieldDisplayInEditor(), _
    System.ComponentModel.Description("NetAmtBusiness")> _
    Public ReadOnly Property NetAmtBusiness() As Nullable(Of System.Double)
        Get
            Dim vValue As Object = CurrentRow(TransactionDetailsReportBOFieldNames.NetAmtBusiness.ToString)
            If vValue Is System.DBNull.Value Then
                Return Nothing
            Else
                Return CType(vValue, Double)
            End If
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.Browsable(False), _
    BusinessFieldDisplayInEditor(), _
    System.ComponentModel.Description("NetAmt")> _
    Public ReadOnly Property NetAmt() As Nullable(Of System.Double)
        Get
            Dim vValue As Object = CurrentRow(TransactionDetailsReportBOFieldNames.NetAmt.ToString)
            If vValue Is System.DBNull.Value Then
                Return Nothing
            Else
                Return CType(vValue, Double)
            End If
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.Browsable(False), _
    BusinessFieldDisplayInEditor(), _
    System.ComponentModel.Description("Notes")> _
    Public ReadOnly Property Notes() As String
        Get
            Dim vValue As Object = CurrentRow(TransactionDetailsReportBOFieldNames.Notes.ToString)

            If vValue Is System.DBNull.Value Then
                Return String.Empty
            Else
                Return CType(vValue, String)
            End If
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.Browsable(False), _
    BusinessFieldDisplayInEditor(), _
    System.ComponentModel.Description("ItemCode")> _
    Public ReadOnly Property ItemCode() As String
        Get
            Dim vValue As Object = CurrentRow(TransactionDetailsReportBOFieldNames.ItemCode.ToString)

            If vValue Is System.DBNull.Value Then
                Return String.Empty
            Else
                Return CType(vValue, String)
            End If
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.Browsable(False), _
    BusinessFieldDisplayInEditor(), _
    System.ComponentModel.Description("Qty")> _
    Public ReadOnly Property Qty() As Nullable(Of System.Double)
        Get
            Dim vValue As Object = CurrentRow(TransactionDetailsReportBOFieldNames.Qty.ToString)
            If vValue Is System.DBNull.Value Then
                Return Nothing
            Else
                Return CType(vValue, Double)
            End If
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.Browsable(False), _
    BusinessFieldDisplayInEditor(), _
    System.ComponentModel.Description("UnitPrice")> _
    Public ReadOnly Property UnitPrice() As Nullable(Of System.Double)
        Get
            Dim vValue As Object = CurrentRow(TransactionDetailsReportBOFieldNames.UnitPrice.ToString)
            If vValue Is System.DBNull.Value Then
                Return Nothing
            Else
                Return CType(vValue, Double)
            End If
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.Browsable(False), _
    BusinessFieldDisplayInEditor(), _
    System.ComponentModel.Description("InsUser")> _
    Public ReadOnly Property InsUser() As String
        Get
            Dim vValue As Object = CurrentRow(TransactionDetailsReportBOFieldNames.InsUser.ToString)

            If vValue Is System.DBNull.Value Then
                Return String.Empty
            Else
                Return CType(vValue, String)
            End If
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.Browsable(False), _
    BusinessFieldDisplayInEditor(), _
    System.ComponentModel.Description("InsDate")> _
    Public ReadOnly Property InsDate() As Nullable(Of System.DateTime)
        Get
            Dim vValue As Object = CurrentRow(TransactionDetailsReportBOFieldNames.InsDate.ToString)
            If vValue Is System.DBNull.Value Then
                Return Nothing
            Else
                Return CType(vValue, DateTime)
            End If
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.Browsable(False), _
    BusinessFieldDisplayInEditor(), _
    System.ComponentModel.Description("UpdUser")> _
    Public ReadOnly Property UpdUser() As String
        Get
            Dim vValue As Object = CurrentRow(TransactionDetailsReportBOFieldNames.UpdUser.ToString)

            If vValue Is System.DBNull.Value Then
                Return String.Empty
            Else
                Return CType(vValue, String)
            End If
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.Browsable(False), _
    BusinessFieldDisplayInEditor(), _
    System.ComponentModel.Description("UpdDate")> _
    Public ReadOnly Property UpdDate() As Nullable(Of System.DateTime)
        Get
            Dim vValue As Object = CurrentRow(TransactionDetailsReportBOFieldNames.UpdDate.ToString)
            If vValue Is System.DBNull.Value Then
                Return Nothing
            Else
                Return CType(vValue, DateTime)
            End If
        End Get
    End Property

#End Region

#Region "Field Descriptor"
    Private Class FieldDescriptor
        Inherits MicroFour.StrataFrame.Business.FieldPropertyDescriptor(Of TransactionDetailsReportBOFieldNames)

        Private Shared mComponentType As System.Type = GetType(TransactionDetailsReportBO)

        Public Sub New(ByVal fieldValue As TransactionDetailsReportBOFieldNames, ByVal propertyType As System.Type)
            MyBase.New(fieldValue, propertyType)
        End Sub

        Public Overrides Function GetValue(ByVal component As Object) As Object
            Select Case MyBase.Field
                Case TransactionDetailsReportBOFieldNames.TransactionID
                    Return CType(component, TransactionDetailsReportBO).TransactionID
                Case TransactionDetailsReportBOFieldNames.ParentId
                    Return CType(component, TransactionDetailsReportBO).ParentId
                Case TransactionDetailsReportBOFieldNames.RecordType
                    Return CType(component, TransactionDetailsReportBO).RecordType
                Case TransactionDetailsReportBOFieldNames.TransactionDate
                    Return CType(component, TransactionDetailsReportBO).TransactionDate
                Case TransactionDetailsReportBOFieldNames.AccountGroup
                    Return CType(component, TransactionDetailsReportBO).AccountGroup
                Case TransactionDetailsReportBOFieldNames.AccountCode
                    Return CType(component, TransactionDetailsReportBO).AccountCode
                Case TransactionDetailsReportBOFieldNames.TransactionDesc
                    Return CType(component, TransactionDetailsReportBO).TransactionDesc
                Case TransactionDetailsReportBOFieldNames.Ref
                    Return CType(component, TransactionDetailsReportBO).Ref
                Case TransactionDetailsReportBOFieldNames.InvoiceNumber
                    Return CType(component, TransactionDetailsReportBO).InvoiceNumber
                Case TransactionDetailsReportBOFieldNames.InvoiceDate
                    Return CType(component, TransactionDetailsReportBO).InvoiceDate
                Case TransactionDetailsReportBOFieldNames.CustomerID
                    Return CType(component, TransactionDetailsReportBO).CustomerID
                Case TransactionDetailsReportBOFieldNames.CustomerName
                    Return CType(component, TransactionDetailsReportBO).CustomerName
                Case TransactionDetailsReportBOFieldNames.ContactName
                    Return CType(component, TransactionDetailsReportBO).ContactName
                Case TransactionDetailsReportBOFieldNames.ContactTitle
                    Return CType(component, TransactionDetailsReportBO).ContactTitle
                Case TransactionDetailsReportBOFieldNames.Address
                    Return CType(component, TransactionDetailsReportBO).Address
                Case TransactionDetailsReportBOFieldNames.City
                    Return CType(component, TransactionDetailsReportBO).City
                Case TransactionDetailsReportBOFieldNames.State
                    Return CType(component, TransactionDetailsReportBO).State
                Case TransactionDetailsReportBOFieldNames.PostCode
                    Return CType(component, TransactionDetailsReportBO).PostCode
                Case TransactionDetailsReportBOFieldNames.Capital
                    Return CType(component, TransactionDetailsReportBO).Capital
                Case TransactionDetailsReportBOFieldNames.Export
                    Return CType(component, TransactionDetailsReportBO).Export
                Case TransactionDetailsReportBOFieldNames.SplitTotalAmt
                    Return CType(component, TransactionDetailsReportBO).SplitTotalAmt
                Case TransactionDetailsReportBOFieldNames.GrossAmt
                    Return CType(component, TransactionDetailsReportBO).GrossAmt
                Case TransactionDetailsReportBOFieldNames.GrossAmtBusiness
                    Return CType(component, TransactionDetailsReportBO).GrossAmtBusiness
                Case TransactionDetailsReportBOFieldNames.GrossAmtPrivate
                    Return CType(component, TransactionDetailsReportBO).GrossAmtPrivate
                Case TransactionDetailsReportBOFieldNames.BusinessPercent
                    Return CType(component, TransactionDetailsReportBO).BusinessPercent
                Case TransactionDetailsReportBOFieldNames.TaxCode
                    Return CType(component, TransactionDetailsReportBO).TaxCode
                Case TransactionDetailsReportBOFieldNames.TaxPercent
                    Return CType(component, TransactionDetailsReportBO).TaxPercent
                Case TransactionDetailsReportBOFieldNames.TaxAmt
                    Return CType(component, TransactionDetailsReportBO).TaxAmt
                Case TransactionDetailsReportBOFieldNames.TaxAmtPrivate
                    Return CType(component, TransactionDetailsReportBO).TaxAmtPrivate
                Case TransactionDetailsReportBOFieldNames.TaxAmtBusiness
                    Return CType(component, TransactionDetailsReportBO).TaxAmtBusiness
                Case TransactionDetailsReportBOFieldNames.NetAmtPrivate
                    Return CType(component, TransactionDetailsReportBO).NetAmtPrivate
                Case TransactionDetailsReportBOFieldNames.NetAmtBusiness
                    Return CType(component, TransactionDetailsReportBO).NetAmtBusiness
                Case TransactionDetailsReportBOFieldNames.NetAmt
                    Return CType(component, TransactionDetailsReportBO).NetAmt
                Case TransactionDetailsReportBOFieldNames.Notes
                    Return CType(component, TransactionDetailsReportBO).Notes
                Case TransactionDetailsReportBOFieldNames.ItemCode
                    Return CType(component, TransactionDetailsReportBO).ItemCode
                Case TransactionDetailsReportBOFieldNames.Qty
                    Return CType(component, TransactionDetailsReportBO).Qty
                Case TransactionDetailsReportBOFieldNames.UnitPrice
                    Return CType(component, TransactionDetailsReportBO).UnitPrice
                Case TransactionDetailsReportBOFieldNames.InsUser
                    Return CType(component, TransactionDetailsReportBO).InsUser
                Case TransactionDetailsReportBOFieldNames.InsDate
                    Return CType(component, TransactionDetailsReportBO).InsDate
                Case TransactionDetailsReportBOFieldNames.UpdUser
                    Return CType(component, TransactionDetailsReportBO).UpdUser
                Case TransactionDetailsReportBOFieldNames.UpdDate
                    Return CType(component, TransactionDetailsReportBO).UpdDate
                Case Else
                    Throw New MicroFour.StrataFrame.Business.BusinessLayerException("")
            End Select
        End Function

        Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
            Select Case MyBase.Field
                Case TransactionDetailsReportBOFieldNames.ParentId
                    CType(component, TransactionDetailsReportBO).ParentId = CType(value, Nullable(Of System.Int32))
                Case TransactionDetailsReportBOFieldNames.TransactionID, _
                     TransactionDetailsReportBOFieldNames.RecordType, _
                     TransactionDetailsReportBOFieldNames.TransactionDate, _
                     TransactionDetailsReportBOFieldNames.AccountGroup, _
                     TransactionDetailsReportBOFieldNames.AccountCode, _
                     TransactionDetailsReportBOFieldNames.TransactionDesc, _
                     TransactionDetailsReportBOFieldNames.Ref, _
                     TransactionDetailsReportBOFieldNames.InvoiceNumber, _
                     TransactionDetailsReportBOFieldNames.InvoiceDate, _
                     TransactionDetailsReportBOFieldNames.CustomerID, _
                     TransactionDetailsReportBOFieldNames.CustomerName, _
                     TransactionDetailsReportBOFieldNames.ContactName, _
                     TransactionDetailsReportBOFieldNames.ContactTitle, _
                     TransactionDetailsReportBOFieldNames.Address, _
                     TransactionDetailsReportBOFieldNames.City, _
                     TransactionDetailsReportBOFieldNames.State, _
                     TransactionDetailsReportBOFieldNames.PostCode, _
                     TransactionDetailsReportBOFieldNames.Capital, _
                     TransactionDetailsReportBOFieldNames.Export, _
                     TransactionDetailsReportBOFieldNames.SplitTotalAmt, _
                     TransactionDetailsReportBOFieldNames.GrossAmt, _
                     TransactionDetailsReportBOFieldNames.GrossAmtBusiness, _
                     TransactionDetailsReportBOFieldNames.GrossAmtPrivate, _
                     TransactionDetailsReportBOFieldNames.BusinessPercent, _
                     TransactionDetailsReportBOFieldNames.TaxCode, _
                     TransactionDetailsReportBOFieldNames.TaxPercent, _
                     TransactionDetailsReportBOFieldNames.TaxAmt, _
                     TransactionDetailsReportBOFieldNames.TaxAmtPrivate, _
                     TransactionDetailsReportBOFieldNames.TaxAmtBusiness, _
                     TransactionDetailsReportBOFieldNames.NetAmtPrivate, _
                     TransactionDetailsReportBOFieldNames.NetAmtBusiness, _
                     TransactionDetailsReportBOFieldNames.NetAmt, _
                     TransactionDetailsReportBOFieldNames.Notes, _
                     TransactionDetailsReportBOFieldNames.ItemCode, _
                     TransactionDetailsReportBOFieldNames.Qty, _
                     TransactionDetailsReportBOFieldNames.UnitPrice, _
                     TransactionDetailsReportBOFieldNames.InsUser, _
                     TransactionDetailsReportBOFieldNames.InsDate, _
                     TransactionDetailsReportBOFieldNames.UpdUser, _
                     TransactionDetailsReportBOFieldNames.UpdDate
                    Return
                Case Else
                    Throw New MicroFour.StrataFrame.Business.BusinessLayerException("")
            End Select
        End Sub

        Public Overrides ReadOnly Property ComponentType() As System.Type
            Get
                Return mComponentType
            End Get
        End Property
    End Class
#End Region

#End Region

#End Region

End Class
