' Holds the per-class metadata and per-instance state of a StrataFrame business object. The shared
' fields cache field names, database types, lengths, descriptions and property descriptors once
' for the class. InitializeComponent copies the shared auto-increment flag onto each instance,
' then hooks data-annotation events.
#Region " Imports "

Imports MicroFour.StrataFrame.Business
Imports System.ComponentModel

#End Region

<Serializable()>
Partial Public Class TransactionBO
    Inherits BusinessLayer

#Region " Class Member Declarations "

    Private components As IContainer

    ''' <summary>
    ''' Shared fields belong to the class rather than to an instance, so changing any of them
    ''' affects every TransactionBO.
    ''' </summary>
    Private Shared _allFieldNames As String()
    Private Shared _primaryKeyFieldNames As List(Of String)
    Private Shared _fieldDbTypes As Dictionary(Of String, DbType)
    Private Shared _fieldEnums As BusinessLayerFieldEnumDictionary
    Private Shared _fieldLengths As Dictionary(Of String, Integer)
    Private Shared _fieldNativeTypes As Dictionary(Of String, Integer)
    Private Shared _fieldDescriptions As Dictionary(Of String, String)
    Private Shared _fieldInfoInitialized As Boolean
    Private Shared _propertyDescriptors As PropertyDescriptorDictionary

    ''' <summary>
    ''' The maps that the shared constructor fills (TransactionBO.FieldMaps.vb); the field information
    ''' overrides return these.
    ''' </summary>
    Private Shared statProperties As PropertyDescriptorDictionary
    Private Shared _PrimaryKeyFields As String()
    Private Shared _PrimaryKeyIsAutoInc As Boolean
    Private Shared _BusinessFieldNames As List(Of String)
    Private Shared _FieldNativeDbTypes As Dictionary(Of String, Integer)
    Private Shared _FieldAliases As Dictionary(Of String, String)

    Private Const Constant1 As Integer = 2
    Private Const Constant2 As Integer = 2
    Private Const Constant3 As Integer = 2
    Private Const Constant4 As Integer = 2
    Private Const Constant5 As Integer = 2

    ''' <summary>
    ''' Each TransactionBO holds its own tax-code and account objects, unlike the shared metadata
    ''' above.
    ''' </summary>
    Private _taxCodes As TaxCodeBO
    Private _accountCodes As AccountBO

#End Region

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub InitializeComponent()
        Me.PrimaryKeyIsAutoIncremented = _PrimaryKeyIsAutoInc
        AddDataAnnotationEvents()
    End Sub

    ''' <summary>The transactions' table under the name that the fills' SQL reads.</summary>
    Private ReadOnly Property MemberTableName() As String
        Get
            ' A literal, so renaming the class leaves this table name unchanged.
            Return "TransactionBO"
        End Get
    End Property

#Region " Business Rules "

    Public Event CheckFieldSecurity As CheckFieldSecurityEventHandler

    ''' <summary>
    ''' Per instance, and False until set, since Boolean fields default to False.
    ''' </summary>
    Private _deleteChildrenConfirmed As Boolean

#End Region

End Class
