<System.Serializable()> _
Partial Public Class AccountBO
    Inherits MicroFour.StrataFrame.Business.BusinessLayer

    Private components As System.ComponentModel.IContainer

    Shared Sub New()
        ' Create the property descriptors.
        _PropertyDescriptors.Add(AccountBOFieldNames.AccountGroup.ToString(), New FieldPropertyDescriptor(AccountBOFieldNames.AccountGroup, GetType(System.String)))
        _PropertyDescriptors.Add(AccountBOFieldNames.AccountCode.ToString(), New FieldPropertyDescriptor(AccountBOFieldNames.AccountCode, GetType(System.String)))
        _PropertyDescriptors.Add(AccountBOFieldNames.Description.ToString(), New FieldPropertyDescriptor(AccountBOFieldNames.Description, GetType(System.String)))
        _PropertyDescriptors.Add(AccountBOFieldNames.DefaultBusinessPercent.ToString(), New FieldPropertyDescriptor(AccountBOFieldNames.DefaultBusinessPercent, GetType(System.Single)))
        _PropertyDescriptors.Add(AccountBOFieldNames.InsUser.ToString(), New FieldPropertyDescriptor(AccountBOFieldNames.InsUser, GetType(System.String)))
        _PropertyDescriptors.Add(AccountBOFieldNames.InsDate.ToString(), New FieldPropertyDescriptor(AccountBOFieldNames.InsDate, GetType(System.DateTime)))
        _PropertyDescriptors.Add(AccountBOFieldNames.UpdUser.ToString(), New FieldPropertyDescriptor(AccountBOFieldNames.UpdUser, GetType(System.String)))
        _PropertyDescriptors.Add(AccountBOFieldNames.UpdDate.ToString(), New FieldPropertyDescriptor(AccountBOFieldNames.UpdDate, GetType(System.DateTime)))

        ' Define the database types of the fields.
        _FieldDbTypes.Add(AccountBOFieldNames.AccountGroup.ToString(), System.Data.DbType.String)
        _FieldDbTypes.Add(AccountBOFieldNames.AccountCode.ToString(), System.Data.DbType.String)
        _FieldDbTypes.Add(AccountBOFieldNames.Description.ToString(), System.Data.DbType.String)
        _FieldDbTypes.Add(AccountBOFieldNames.DefaultBusinessPercent.ToString(), System.Data.DbType.Single)
        _FieldDbTypes.Add(AccountBOFieldNames.InsUser.ToString(), System.Data.DbType.String)
        _FieldDbTypes.Add(AccountBOFieldNames.InsDate.ToString(), System.Data.DbType.DateTime)
        _FieldDbTypes.Add(AccountBOFieldNames.UpdUser.ToString(), System.Data.DbType.String)
        _FieldDbTypes.Add(AccountBOFieldNames.UpdDate.ToString(), System.Data.DbType.DateTime)

        ' Map the field names to the field enum.
        _FieldEnums.Add(AccountBOFieldNames.AccountGroup.ToString(), AccountBOFieldNames.AccountGroup)
        _FieldEnums.Add(AccountBOFieldNames.AccountCode.ToString(), AccountBOFieldNames.AccountCode)
        _FieldEnums.Add(AccountBOFieldNames.Description.ToString(), AccountBOFieldNames.Description)
        _FieldEnums.Add(AccountBOFieldNames.DefaultBusinessPercent.ToString(), AccountBOFieldNames.DefaultBusinessPercent)
        _FieldEnums.Add(AccountBOFieldNames.InsUser.ToString(), AccountBOFieldNames.InsUser)
        _FieldEnums.Add(AccountBOFieldNames.InsDate.ToString(), AccountBOFieldNames.InsDate)
        _FieldEnums.Add(AccountBOFieldNames.UpdUser.ToString(), AccountBOFieldNames.UpdUser)
        _FieldEnums.Add(AccountBOFieldNames.UpdDate.ToString(), AccountBOFieldNames.UpdDate)
        _FieldEnums.Add(AccountBOFieldNames.CUSTOM_FIELD.ToString(), AccountBOFieldNames.CUSTOM_FIELD)

        ' Define the field lengths.
        _FieldLengths.Add(AccountBOFieldNames.AccountGroup.ToString(), 1)
        _FieldLengths.Add(AccountBOFieldNames.AccountCode.ToString(), 15)
        _FieldLengths.Add(AccountBOFieldNames.Description.ToString(), 40)
        _FieldLengths.Add(AccountBOFieldNames.DefaultBusinessPercent.ToString(), 0)
        _FieldLengths.Add(AccountBOFieldNames.InsUser.ToString(), 20)
        _FieldLengths.Add(AccountBOFieldNames.InsDate.ToString(), 0)
        _FieldLengths.Add(AccountBOFieldNames.UpdUser.ToString(), 20)
        _FieldLengths.Add(AccountBOFieldNames.UpdDate.ToString(), 0)

        ' Define the native database types of the fields.
        _FieldNativeDbTypes.Add(AccountBOFieldNames.AccountGroup.ToString(), 203)
        _FieldNativeDbTypes.Add(AccountBOFieldNames.AccountCode.ToString(), 203)
        _FieldNativeDbTypes.Add(AccountBOFieldNames.Description.ToString(), 203)
        _FieldNativeDbTypes.Add(AccountBOFieldNames.DefaultBusinessPercent.ToString(), 4)
        _FieldNativeDbTypes.Add(AccountBOFieldNames.InsUser.ToString(), 203)
        _FieldNativeDbTypes.Add(AccountBOFieldNames.InsDate.ToString(), 7)
        _FieldNativeDbTypes.Add(AccountBOFieldNames.UpdUser.ToString(), 203)
        _FieldNativeDbTypes.Add(AccountBOFieldNames.UpdDate.ToString(), 7)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeObject()
        InitializeClass()
    End Sub
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyBase.New()

        'Required for Windows.Forms Class Composition Designer support
        Container.Add(Me)
        InitializeObject()
        InitializeClass()
    End Sub
    ''' <summary>
    ''' Special constructor needed to prevent infinite recursion.
    ''' </summary>
    ''' <param name="info"></param>
    ''' <param name="context"></param>
    ''' <remarks></remarks>
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
        InitializeObject()
        InitializeClass()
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

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub InitializeObject()

        'Set base class properties
        Me.PrimaryKeyIsAutoIncremented = False
        Me.PrimaryKeyIsUpdatable = True

    End Sub
    <System.ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden), System.ComponentModel.Browsable(False)> _
    Public Overrides Property RequiredFields() As MicroFour.StrataFrame.Business.RequiredFieldsCollection
        Get
            Return MyBase.RequiredFields
        End Get
        Set(ByVal Value As MicroFour.StrataFrame.Business.RequiredFieldsCollection)
            MyBase.RequiredFields = Value
        End Set
    End Property
    <System.ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden), System.ComponentModel.Browsable(False)> _
    Public Overrides Property ParentRelationship() As MicroFour.StrataFrame.Business.IBusinessParentRelationship
        Get
            Return MyBase.ParentRelationship
        End Get
        Set(ByVal Value As MicroFour.StrataFrame.Business.IBusinessParentRelationship)
            MyBase.ParentRelationship = Value
        End Set
    End Property
    Protected Overrides ReadOnly Property AllFieldNames() As String
        Get
            Return "AccountGroup, AccountCode, Description, DefaultBusinessPercent, InsUser, InsDate, UpdUser, UpdDate"
        End Get
    End Property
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
    Private Shared _PrimaryKeyFields() As String = {AccountBOFieldNames.AccountGroup.ToString(), _
                                                AccountBOFieldNames.AccountCode.ToString()}
    Public Overrides ReadOnly Property TableName() As String
        Get
            Return "Account"
        End Get
    End Property
    Public Overrides ReadOnly Property TableSchema() As String
        Get
            Return "dbo"
        End Get
    End Property

    Protected Overrides Function CreateTableSchema() As System.Data.DataColumn()

        ' Create an array for DataColumn objects.
        Dim cols(7) As System.Data.DataColumn

        ' Define the AccountGroup column.
        cols(0) = New System.Data.DataColumn(AccountBOFieldNames.AccountGroup.ToString(), GetType(System.String))


        ' Define the AccountCode column.
        cols(1) = New System.Data.DataColumn(AccountBOFieldNames.AccountCode.ToString(), GetType(System.String))


        ' Define the Description column.
        cols(2) = New System.Data.DataColumn(AccountBOFieldNames.Description.ToString(), GetType(System.String))


        ' Define the DefaultBusinessPercent column.
        cols(3) = New System.Data.DataColumn(AccountBOFieldNames.DefaultBusinessPercent.ToString(), GetType(System.Single))


        ' Define the InsUser column.
        cols(4) = New System.Data.DataColumn(AccountBOFieldNames.InsUser.ToString(), GetType(System.String))


        ' Define the InsDate column.
        cols(5) = New System.Data.DataColumn(AccountBOFieldNames.InsDate.ToString(), GetType(System.DateTime))


        ' Define the UpdUser column.
        cols(6) = New System.Data.DataColumn(AccountBOFieldNames.UpdUser.ToString(), GetType(System.String))


        ' Define the UpdDate column.
        cols(7) = New System.Data.DataColumn(AccountBOFieldNames.UpdDate.ToString(), GetType(System.DateTime))


        Return cols
    End Function
#Region " Add Broken Rules "
    Protected Shadows Sub AddBrokenRule(ByVal Field As AccountBOFieldNames, ByVal ErrorMessage As String)
        MyBase.AddBrokenRule(Field, ErrorMessage)
    End Sub

    Protected Shadows Sub AddBrokenRule(ByVal FieldName As String, ByVal ErrorMessage As String)
        MyBase.AddBrokenRule(FieldName, ErrorMessage)
    End Sub

    Protected Shadows Sub AddBrokenRuleByKey(ByVal Field As AccountBOFieldNames, ByVal ErrorMessageKey As String)
        MyBase.AddBrokenRuleByKey(Field, ErrorMessageKey)
    End Sub

    Protected Shadows Sub AddBrokenRuleByKey(ByVal FieldName As String, ByVal ErrorMessageKey As String)
        MyBase.AddBrokenRuleByKey(FieldName, ErrorMessageKey)
    End Sub

#End Region
    Private Shared _AllFieldsList As New System.Collections.Generic.List(Of String)(8) From {AccountBOFieldNames.AccountGroup.ToString(), _
                                              AccountBOFieldNames.AccountCode.ToString(), _
                                              AccountBOFieldNames.Description.ToString(), _
                                              AccountBOFieldNames.DefaultBusinessPercent.ToString(), _
                                              AccountBOFieldNames.InsUser.ToString(), _
                                              AccountBOFieldNames.InsDate.ToString(), _
                                              AccountBOFieldNames.UpdUser.ToString(), _
                                              AccountBOFieldNames.UpdDate.ToString()}
    Public Overrides ReadOnly Property AllFieldsList() As System.Collections.Generic.List(Of String)
        Get
            Return _AllFieldsList
        End Get
    End Property

    Private Shared _FieldDbTypes As New System.Collections.Generic.Dictionary(Of String, System.Data.DbType)(8)
    Public Overrides ReadOnly Property FieldDbTypes() As System.Collections.Generic.Dictionary(Of String, System.Data.DbType)
        Get
            Return _FieldDbTypes
        End Get
    End Property

    Private Shared _FieldEnums As New MicroFour.StrataFrame.Business.BusinessLayerFieldEnumDictionary(9)
    Public Overrides ReadOnly Property FieldEnums() As MicroFour.StrataFrame.Business.BusinessLayerFieldEnumDictionary
        Get
            Return _FieldEnums
        End Get
    End Property

    Private Shared _FieldLengths As New System.Collections.Generic.Dictionary(Of String, Integer)(8)
    Public Overrides ReadOnly Property FieldLengths() As System.Collections.Generic.Dictionary(Of String, Integer)
        Get
            Return _FieldLengths
        End Get
    End Property

    Private Shared _FieldNativeDbTypes As New System.Collections.Generic.Dictionary(Of String, Integer)(8)
    Public Overrides ReadOnly Property FieldNativeDbTypes() As System.Collections.Generic.Dictionary(Of String, Integer)
        Get
            Return _FieldNativeDbTypes
        End Get
    End Property

    Private Shared _FieldPermissionKeys As New System.Collections.Generic.Dictionary(Of String, String)(8)
    Public Overrides ReadOnly Property FieldPermissionKeys() As System.Collections.Generic.Dictionary(Of String, String)
        Get
            Return _FieldPermissionKeys
        End Get
    End Property
    <System.ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.Browsable(False), _
    System.ComponentModel.Description("AccountGroup"), _
    MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    Public Property AccountGroup() As System.String
        Get


            Dim RowValue As Object
            Const Key As String = "AccountGroup"
            ' Get the Current row value.
            RowValue = CurrentRow(Key)

            If RowValue Is System.DBNull.Value Then
                Return String.Empty
            Else
                Return CType(RowValue, String)
            End If
        End Get
        Set(ByVal Value As System.String)
            ' Set the CurrentRow data value with validation.
            ' If the value passed into this property is the empty string, set the actual field value
            ' to DBNull.Value.  Otherwise set it to the string value.
            If Value <> String.Empty Then
                CurrentRow("AccountGroup") = Value
            Else
                CurrentRow("AccountGroup") = System.DBNull.Value
            End If
        End Set
    End Property
    <System.ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.Browsable(False), _
    System.ComponentModel.Description("AccountCode"), _
    MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    Public Property AccountCode() As System.String
        Get


            Dim RowValue As Object
            Const Key As String = "AccountCode"
            ' Get the Current row value.
            RowValue = CurrentRow(Key)

            If RowValue Is System.DBNull.Value Then
                Return String.Empty
            Else
                Return CType(RowValue, String)
            End If
        End Get
        Set(ByVal Value As System.String)
            ' Set the CurrentRow data value with validation.
            ' If the value passed into this property is the empty string, set the actual field value
            ' to DBNull.Value.  Otherwise set it to the string value.
            If Value <> String.Empty Then
                CurrentRow("AccountCode") = Value
            Else
                CurrentRow("AccountCode") = System.DBNull.Value
            End If
        End Set
    End Property
    <System.ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.Browsable(False), _
     System.ComponentModel.Description("Description"), _
    MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    Public Property Description() As System.String
        Get


            Dim RowValue As Object
            Const Key As String = "Description"
            ' Get the Current row value.
            RowValue = CurrentRow(Key)

            If RowValue Is System.DBNull.Value Then
                Return String.Empty
            Else
                Return CType(RowValue, String)
            End If
        End Get
        Set(ByVal Value As System.String)
            ' Set the CurrentRow data value with validation.
            ' If the value passed into this property is the empty string, set the actual field value
            ' to DBNull.Value.  Otherwise set it to the string value.
            If Value <> String.Empty Then
                CurrentRow("Description") = Value
            Else
                CurrentRow("Description") = System.DBNull.Value
            End If
        End Set
    End Property
    <System.ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.Browsable(False), _
    System.ComponentModel.Description("DefaultBusinessPercent"), _
    MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    Public Property DefaultBusinessPercent() As System.Single

        Get


            Const Key As String = "DefaultBusinessPercent"
            ' Get the Current row value.

            Return CurrentRow(Key)

        End Get
        Set(ByVal Value As System.Single)
            ' Set the CurrentRow data value.
            CurrentRow("DefaultBusinessPercent") = Value

        End Set

    End Property
    <System.ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.Browsable(False), _
    System.ComponentModel.Description("InsUser"), _
    MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    Public Property InsUser() As System.String
        Get


            Dim RowValue As Object
            Const Key As String = "InsUser"
            ' Get the Current row value.
            RowValue = CurrentRow(Key)

            If RowValue Is System.DBNull.Value Then
                Return String.Empty
            Else
                Return CType(RowValue, String)
            End If
        End Get
        Set(ByVal Value As System.String)
            ' Set the CurrentRow data value with validation.
            ' If the value passed into this property is the empty string, set the actual field value
            ' to DBNull.Value.  Otherwise set it to the string value.
            If Value <> String.Empty Then
                CurrentRow("InsUser") = Value
            Else
                CurrentRow("InsUser") = System.DBNull.Value
            End If
        End Set
    End Property
    <System.ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.Browsable(False), _
    System.ComponentModel.Description("InsDate"), _
    MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    Public Property InsDate() As System.Nullable(Of System.DateTime)

        Get


            Const Key As String = "InsDate"
            Dim RowValue As Object
            ' Get the Current row value.
            RowValue = CurrentRow(Key)

            If RowValue Is System.DBNull.Value Then
                Return New System.Nullable(Of System.DateTime)()
            Else
                Return New System.Nullable(Of System.DateTime)(CType(RowValue, System.DateTime))
            End If
        End Get
        Set(ByVal Value As System.Nullable(Of System.DateTime))
            ' Set the CurrentRow data value with validation.
            ' If the value passed into this property has no value, set the actual field value
            ' to DBNull.Value.  Otherwise set it to the date value.
            If Value.HasValue Then
                CurrentRow("InsDate") = Value.Value
            Else
                CurrentRow("InsDate") = DBNull.Value
            End If
        End Set

    End Property
    <System.ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.Browsable(False), _
    System.ComponentModel.Description("UpdUser"), _
    MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    Public Property UpdUser() As System.String
        Get


            Dim RowValue As Object
            Const Key As String = "UpdUser"
            ' Get the Current row value.
            RowValue = CurrentRow(Key)

            If RowValue Is System.DBNull.Value Then
                Return String.Empty
            Else
                Return CType(RowValue, String)
            End If
        End Get
        Set(ByVal Value As System.String)
            ' Set the CurrentRow data value with validation.
            ' If the value passed into this property is the empty string, set the actual field value
            ' to DBNull.Value.  Otherwise set it to the string value.
            If Value <> String.Empty Then
                CurrentRow("UpdUser") = Value
            Else
                CurrentRow("UpdUser") = System.DBNull.Value
            End If
        End Set
    End Property
    <System.ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.Browsable(False), _
    System.ComponentModel.Description("UpdDate"), _
    MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    Public Property UpdDate() As System.Nullable(Of System.DateTime)

        Get


            Const Key As String = "UpdDate"
            Dim RowValue As Object
            ' Get the Current row value.
            RowValue = CurrentRow(Key)

            If RowValue Is System.DBNull.Value Then
                Return New System.Nullable(Of System.DateTime)()
            Else
                Return New System.Nullable(Of System.DateTime)(CType(RowValue, System.DateTime))
            End If
        End Get
        Set(ByVal Value As System.Nullable(Of System.DateTime))
            ' Set the CurrentRow data value with validation.
            ' If the value passed into this property has no value, set the actual field value
            ' to DBNull.Value.  Otherwise set it to the date value.
            If Value.HasValue Then
                CurrentRow("UpdDate") = Value.Value
            Else
                CurrentRow("UpdDate") = DBNull.Value
            End If
        End Set

    End Property
    ''' <summary>
    ''' This function returns the Enum Type that is used as an enumeration of the field
    ''' names for Business class.  By default, it returns typeof(BusinessFieldNames).  The 
    ''' developer of a derived class would override this function to supply the type of enum
    ''' that is returned by the CheckFieldSecurity event.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function GetFieldEnumType() As System.Type
        Return GetType(AccountBOFieldNames)
    End Function
    ''' <summary>
    ''' This function returns a new instance of a CheckFieldSecurityEventArgsBase descendent that is
    ''' specific to the business class.  When overridden in a derived class, the derived class will
    ''' return a new instance of the class derived from CheckFieldSecurityEventArgsBase that returns
    ''' the Field cast to the correct enum.  (This is only necessary to customize the way the enum field
    ''' is returned because casting from CESField to [Enum] fails.)
    ''' </summary>
    ''' <param name="Field"></param>
    ''' <param name="CustomField"></param>
    ''' <param name="PermissionKey"></param>
    ''' <param name="Perm"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides Function CreateNewFieldSecurityEventArgs(ByVal Field As [Enum], ByVal CustomField As String, _
                                                                 ByVal PermissionKey As String, ByVal Perm As MicroFour.StrataFrame.Security.PermissionInfo) As MicroFour.StrataFrame.Business.CheckFieldSecurityEventArgsBase
        Return New MicroFour.StrataFrame.Business.CheckFieldSecurityEventArgs(Of AccountBOFieldNames)(Field, CustomField, PermissionKey, Perm)
    End Function

    Public Event CheckFieldSecurity As CheckFieldSecurityEventHandler
    Public Delegate Sub CheckFieldSecurityEventHandler(ByVal sender As Object, ByVal e As MicroFour.StrataFrame.Business.CheckFieldSecurityEventArgs(Of AccountBOFieldNames))
    ''' <summary>
    ''' Raises the CheckFieldSecurity event
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnCheckFieldSecurity(ByVal e As MicroFour.StrataFrame.Business.CheckFieldSecurityEventArgsBase)
        RaiseEvent CheckFieldSecurity(Me, DirectCast(e, MicroFour.StrataFrame.Business.CheckFieldSecurityEventArgs(Of AccountBOFieldNames)))
    End Sub
    Private Shared _CustomDescriptorsEvaluated As Boolean = False
    Protected Overrides ReadOnly Property AreCustomDescriptorsEvaluated() As Boolean
        Get
            Dim Evaluated As Boolean = _CustomDescriptorsEvaluated
            _CustomDescriptorsEvaluated = True
            Return Evaluated
        End Get
    End Property

    Private Shared _PropertyDescriptors As New MicroFour.StrataFrame.Business.PropertyDescriptorDictionary(13)
    Protected Overrides ReadOnly Property PropertyDescriptors() As MicroFour.StrataFrame.Business.PropertyDescriptorDictionary
        Get
            Return _PropertyDescriptors
        End Get
    End Property

    Private Class FieldPropertyDescriptor
        Inherits MicroFour.StrataFrame.Business.FieldPropertyDescriptor(Of AccountBOFieldNames)

        Private Shared _ComponentType As System.Type = GetType(AccountBO)
        Public Sub New(ByVal a_Field As AccountBOFieldNames, ByVal a_PropertyType As System.Type)
            MyBase.New(a_Field, a_PropertyType)
        End Sub

        Public Overrides Function GetValue(ByVal component As Object) As Object
            Select Case Field
                Case AccountBOFieldNames.AccountGroup
                    Return CType(component, AccountBO).AccountGroup
                Case AccountBOFieldNames.AccountCode
                    Return CType(component, AccountBO).AccountCode
                Case AccountBOFieldNames.Description
                    Return CType(component, AccountBO).Description
                Case AccountBOFieldNames.DefaultBusinessPercent
                    Return CType(component, AccountBO).DefaultBusinessPercent
                Case AccountBOFieldNames.InsUser
                    Return CType(component, AccountBO).InsUser
                Case AccountBOFieldNames.InsDate
                    Return CType(component, AccountBO).InsDate
                Case AccountBOFieldNames.UpdUser
                    Return CType(component, AccountBO).UpdUser
                Case AccountBOFieldNames.UpdDate
                    Return CType(component, AccountBO).UpdDate
                Case Else
                    Throw (New MicroFour.StrataFrame.Business.BusinessLayerException(My.Resources.ERR_PropertyDescriptorInvalidField))
            End Select

        End Function

        Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
            Select Case Field
                Case AccountBOFieldNames.AccountGroup
                    CType(component, AccountBO).AccountGroup = CType(value, System.String)
                Case AccountBOFieldNames.AccountCode
                    CType(component, AccountBO).AccountCode = CType(value, System.String)
                Case AccountBOFieldNames.Description
                    CType(component, AccountBO).Description = CType(value, System.String)
                Case AccountBOFieldNames.DefaultBusinessPercent
                    CType(component, AccountBO).DefaultBusinessPercent = CType(value, System.Single)
                Case AccountBOFieldNames.InsUser
                    CType(component, AccountBO).InsUser = CType(value, System.String)
                Case AccountBOFieldNames.InsDate
                    CType(component, AccountBO).InsDate = CType(value, System.Nullable(Of System.DateTime))
                Case AccountBOFieldNames.UpdUser
                    CType(component, AccountBO).UpdUser = CType(value, System.String)
                Case AccountBOFieldNames.UpdDate
                    CType(component, AccountBO).UpdDate = CType(value, System.Nullable(Of System.DateTime))
                Case Else
                    Throw (New MicroFour.StrataFrame.Business.BusinessLayerException(My.Resources.ERR_PropertyDescriptorInvalidField))
            End Select
        End Sub

        Public Overrides ReadOnly Property ComponentType() As System.Type
            Get
                Return _ComponentType
            End Get
        End Property
    End Class

    Public Enum AccountBOFieldNames As Integer
        AccountGroup = 0
        AccountCode = 1
        Description = 2
        DefaultBusinessPercent = 3
        InsUser = 4
        InsDate = 5
        UpdUser = 6
        UpdDate = 7
        CUSTOM_FIELD = 8
    End Enum
End Class
