' A StrataFrame business object for the dbo.Transaction table, whose typed properties read and
' write the business object's CurrentRow. Every constructor runs InitClass and then
' InitializeComponent, so each instance registers its five required fields before the designer
' members are set up. The field-information overrides hand the base layer shared name, type,
' length and permission maps, and CreateTableSchema builds the row's columns from the same name
' list. Each setter compares the incoming value with the stored cell and raises
' FieldPropertyChanged only on a real change. Null nullable values and empty strings are stored as
' DBNull.
Imports MicroFour.StrataFrame.Business
Imports System.Data
Imports MicroFour.StrataFrame.Data
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports MicroFour.StrataFrame.Security

Partial Public Class TransactionBO

    Inherits BusinessLayer

#Region " Class Members "

#Region " Private Members "

   Private Shared mstrPrimaryKeys As String()

#End Region

#Region " Shared Fields "

   Private Shared mAllFields As List(Of String)
   Private Shared mFieldDBTypes As Dictionary(Of String, DbType)
   Private Shared mFieldEnums As BusinessLayerFieldEnumDictionary
   Private Shared mFieldLengths As Dictionary(Of String, Integer)
   Private Shared mFieldNativeDBTypes As Dictionary(Of String, Integer)
   ''' <summary>
   ''' Returned unchanged by FieldPermissionKeys, so every instance of the class shares this one
   ''' dictionary.
   ''' </summary>
   Private Shared mFieldPermissionKeys As Dictionary(Of String, String)

#End Region

#End Region

#Region " Construction "

    ''' <summary>
    ''' Parameterless constructor for code and the designer; it keeps the same
    ''' InitClass-then-InitializeComponent order as the other two constructors.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitClass()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal Container As IContainer)

        ' Registering with the container first lets the container dispose this component along
        ' with its other components.
        Container.Add(Me)
        InitClass()
        InitializeComponent()

    End Sub

    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

        MyBase.New(info, context)
        ' The base constructor restores the serialized state first, and InitClass then registers
        ' the required fields again, because they are set up in code rather than taken from the
        ' stream.
        InitClass()
        InitializeComponent()

    End Sub

#Region " Component Designer generated code "

    'Required by the Component Designer 

    'Overrides dispose to clean up the component list. 
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Designer-owned components are released only on an explicit Dispose and not during
        ' finalization; the base class is disposed in both cases.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region

#End Region
  
#Region " Base Class Property Overrides "
    
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub InitClass()

      ' One RequiredField descriptor is built for each of the five mandatory columns; ParentId is
      ' not among them, so it may stay DBNull.
      Dim TransactionIDRequired As RequiredField = New RequiredField
      Dim AccountGroupRequired As RequiredField = New RequiredField
      Dim TransactionDateRequired As RequiredField = New RequiredField
      Dim AccountCodeRequired As RequiredField = New RequiredField
         
      Dim RecordTypeRequired As RequiredField = New RequiredField
      
      ' Each FieldName must match a column name in the row exactly, because it names the same cell
      ' the matching property reads.
      TransactionIDRequired.FieldName = "TransactionID"
      
      TransactionIDRequired.FieldType = SqlDbType.Text
      AccountGroupRequired.FieldName = "AccountGroup"
      
      AccountGroupRequired.FieldType = SqlDbType.Text
      TransactionDateRequired.FieldName = "TransactionDate"
      
      TransactionDateRequired.FieldType = SqlDbType.Variant
      AccountCodeRequired.FieldName = "AccountCode"
      
      AccountCodeRequired.FieldType = SqlDbType.Variant
      RecordTypeRequired.FieldName = "RecordType"
      
      RecordTypeRequired.FieldType = SqlDbType.Text
      
       ' InitClass runs once per constructor call, so each instance gets the five entries once;
       ' calling it again would add a second copy of each.
       Me.RequiredFields.AddRange(New RequiredField() {TransactionIDRequired, AccountGroupRequired, TransactionDateRequired, AccountCodeRequired, RecordTypeRequired})
         
    End Sub

    ''' <summary>
    ''' The pass-through override exists only to attach these attributes, which keep the collection
    ''' out of the property grid and out of designer-generated code.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overrides Property RequiredFields() As MicroFour.StrataFrame.Business.RequiredFieldsCollection
        Get
            Return MyBase.RequiredFields
        End Get
        Set(ByVal Value As MicroFour.StrataFrame.Business.RequiredFieldsCollection)
        MyBase.RequiredFields = Value
        End Set
    End Property

    ''' <summary>
    ''' Hidden from the property grid and from designer serialization in the same way as
    ''' RequiredFields, while the relationship itself is still stored by the base class.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overrides Property ParentRelationship() As MicroFour.StrataFrame.Business.IBusinessParentRelationship
        Get
            Return MyBase.ParentRelationship
        End Get
        Set(ByVal Value As MicroFour.StrataFrame.Business.IBusinessParentRelationship)
        MyBase.ParentRelationship = Value
        End Set
    End Property

    ''' <summary>
    ''' Builds a comma-and-space separated list from the shared name list; a list holding
    ''' TransactionID and ParentId yields "TransactionID, ParentId".
    ''' </summary>
    Protected Overrides ReadOnly Property AllFieldNames() As String
        Get
            Return String.Join(", ", _BusinessFieldNames)
        End Get
    End Property

    ''' <summary>
    ''' Database name constant for this business object.
    ''' </summary>
    Public Overrides ReadOnly Property Database() As String
        Get
            Return "FenlaBex"
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared key array itself rather than a copy, so changing its elements affects
    ''' every instance.
    ''' </summary>
    Public Overrides ReadOnly Property PrimaryKeyFields() As String()
        Get
            Return _PrimaryKeyFields
        End Get
    End Property

    ''' <summary>
    ''' The table name and TableSchema together identify the table as dbo.Transaction.
    ''' </summary>
    Public Overrides ReadOnly Property TableName() As String
        Get
            Return "Transaction"
        End Get
    End Property

    Public Overrides ReadOnly Property TableSchema() As String
        Get
            Return "dbo"
        End Get
    End Property

    ''' <summary>
    ''' The columns follow the order of the shared name list, and each column's type comes from the
    ''' property of the same name.
    ''' </summary>
    Protected Overrides Function CreateTableSchema() As DataColumn()

      ' The properties pass these names to CurrentRow.Item, and DataRow.Item throws
      ' ArgumentException for a name that is not listed here: one column for each field of the
      ' shared maps, of the type of its descriptor.
      Return _BusinessFieldNames.Select(Function(name) New DataColumn(name, statProperties(name).PropertyType)).ToArray()

    End Function

#End Region

#Region " Broken Rules "

    ''' <summary>
    ''' The enum overload lets rule code name a field in a typed way; both overloads pass straight
    ''' through to the base implementation.
    ''' </summary>
    Protected Overloads Sub AddBrokenRule(ByVal Field As TransactionBOFieldNames, ByVal ErrorMessage As String)
        MyBase.AddBrokenRule(Field, ErrorMessage)
    End Sub

    Protected Overloads Sub AddBrokenRule(ByVal FieldName As String, ByVal ErrorMessage As String)
        MyBase.AddBrokenRule(FieldName, ErrorMessage)
    End Sub

    ''' <summary>
    ''' Takes a message key instead of message text and forwards it to the base method unchanged,
    ''' for either a typed field or a field name.
    ''' </summary>
    Protected Overloads Sub AddBrokenRuleByKey(ByVal Field As TransactionBOFieldNames, ByVal ErrorMessageKey As String)
        MyBase.AddBrokenRuleByKey(Field, ErrorMessageKey)
    End Sub

    Protected Overloads Sub AddBrokenRuleByKey(ByVal FieldName As String, ByVal ErrorMessageKey As String)
        MyBase.AddBrokenRuleByKey(FieldName, ErrorMessageKey)
    End Sub

#End Region

#Region " Field Information "

    ''' <summary>
    ''' Returns the same List instance that AllFieldNames and CreateTableSchema read, so a change
    ''' made through this property shows up in both.
    ''' </summary>
    Public Overrides ReadOnly Property AllFieldsList() As List(Of String)
        Get
            Return _BusinessFieldNames
        End Get
    End Property

    Public Overrides ReadOnly Property FieldDbTypes() As Dictionary(Of String, DbType)
        Get
            Return _fieldDbTypes
        End Get
    End Property

    Public Overrides ReadOnly Property FieldEnums() As BusinessLayerFieldEnumDictionary
        Get
            Return _fieldEnums
        End Get
    End Property

    Public Overrides ReadOnly Property FieldLengths() As Dictionary(Of String, Integer)
        Get
            Return _fieldLengths
        End Get
    End Property

    Public Overrides ReadOnly Property FieldNativeDbTypes() As Dictionary(Of String, Integer)
        Get
            Return _FieldNativeDbTypes
        End Get
    End Property

    ''' <summary>
    ''' Every value in these maps is shared by all instances; none is kept per object.
    ''' </summary>
    Public Overrides ReadOnly Property FieldPermissionKeys() As Dictionary(Of String, String)
        Get
            Return mFieldPermissionKeys
        End Get
    End Property

#End Region

#Region " Properties "

   '''-----------------------------------------------------------------------------
   ''' <summary>
   ''' TransactionID
   ''' </summary>
   '''-----------------------------------------------------------------------------
   <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
   <System.ComponentModel.Description("TransactionID")> _
   <Browsable(False)> _
   <MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
   Public Property TransactionID() As Integer
      Get
         ' CType of DBNull to Integer throws InvalidCastException, so this getter expects the cell
         ' to hold a value, for example after the row is loaded.
         Return CType(Me.CurrentRow.Item("TransactionID"), Integer)
      End Get
      Set(ByVal Value As Integer)

         Dim FieldChanged As Boolean = False

         With CurrentRow

            ' The stored cell is compared as a boxed Object, so a stored 5 of another numeric
            ' type, or DBNull in a new row, counts as changed and raises the event.
            If Not .Item("TransactionID").Equals(Value) Then

               FieldChanged = True

            End If

            ' The value is written even when it is equal, so an unchanged assignment still goes
            ' through the DataRow; only the event is suppressed.
            .Item("TransactionID") = Value

         End With

         If FieldChanged Then
            ' Raised after the write, so handlers that read TransactionID already see the new
            ' value.
            RaiseEvent FieldPropertyChanged(Me, New TransactionBOFieldChangedEventArgs(TransactionBOFieldNames.TransactionID))
         End If

      End Set
   End Property

   '''-----------------------------------------------------------------------------
   ''' <summary>
   ''' ParentId
   ''' </summary>
   '''-----------------------------------------------------------------------------
   <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
   <System.ComponentModel.Description("ParentId")> _
   <Browsable(False)> _
   <MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
   Public Property ParentId() As Nullable(Of Integer)
      Get

         ' DBNull is mapped to Nothing, so an empty ParentId reads back as a Nullable with
         ' HasValue = False.
         Dim Result As Object = Me.CurrentRow.Item("ParentId")

         If Result Is DBNull.Value Then
            Return Nothing
         Else
            Return CType(Result, Integer)
         End If

      End Get
      Set(ByVal Value As Nullable(Of Integer))

         Dim FieldChanged As Boolean = False

         With CurrentRow

            ' Both branches compare against what will actually be stored: the unwrapped Integer or
            ' DBNull. For example, setting Nothing when the cell already holds DBNull raises no
            ' event.
            If Value.HasValue Then

               If Not .Item("ParentId").Equals(Value.Value) Then

                  FieldChanged = True

               End If

            Else

               If Not .Item("ParentId").Equals(DBNull.Value) Then

                  FieldChanged = True

               End If

            End If

            ' A Nullable cannot be stored in a DataRow directly, so the underlying Integer or
            ' DBNull.Value is written instead.
            If Value.HasValue Then
               .Item("ParentId") = Value.Value
            Else
               .Item("ParentId") = DBNull.Value
            End If

         End With

         If FieldChanged Then
            RaiseEvent FieldPropertyChanged(Me, New TransactionBOFieldChangedEventArgs(TransactionBOFieldNames.ParentId))
         End If

      End Set
   End Property

   '''-----------------------------------------------------------------------------
   ''' <summary>
   ''' RecordType
   ''' </summary>
   '''-----------------------------------------------------------------------------
   <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
   <System.ComponentModel.Description("RecordType")> _
   <Browsable(False)> _
   <MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
   Public Property RecordType() As String
      Get

         ' An empty cell reads back as String.Empty, which matches the setter storing DBNull for
         ' an empty string, so a value survives the round trip.
         Dim Result As Object = Me.CurrentRow.Item("RecordType")

         If Result Is DBNull.Value Then
            Return String.Empty
         Else
            Return CType(Result, String)
         End If

      End Get
      Set(ByVal Value As String)

         Dim FieldChanged As Boolean = False

         With CurrentRow

            ' The VB = operator treats Nothing as equal to String.Empty, so both Nothing and ""
            ' take the DBNull branch. For example, setting "" over a stored "AB" raises the event
            ' and clears the cell.
            If Not Value = String.Empty Then

               If Not .Item("RecordType").Equals(Value) Then

                  FieldChanged = True

               End If

            Else

               If Not .Item("RecordType").Equals(DBNull.Value) Then

                  FieldChanged = True

               End If

            End If

            ' A non-empty string is stored as given, without trimming; "  " is therefore kept as a
            ' value and is not turned into DBNull.
            If Not Value = String.Empty Then
               .Item("RecordType") = Value
            Else
               .Item("RecordType") = DBNull.Value
            End If

         End With

         If FieldChanged Then
            RaiseEvent FieldPropertyChanged(Me, New TransactionBOFieldChangedEventArgs(TransactionBOFieldNames.RecordType))
         End If

      End Set
   End Property

   '''-----------------------------------------------------------------------------
   ''' <summary>
   ''' TransactionDate
   ''' </summary>
   '''-----------------------------------------------------------------------------
   <System.ComponentModel.Description("TransactionDate")> _
   <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
   <MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
   <Browsable(False)> _
   Public Property TransactionDate() As Nullable(Of DateTime)
      Get

         ' As with ParentId, DBNull reads as a Nullable without a value; a stored DateTime is
         ' unboxed as it is.
         Dim Result As Object = Me.CurrentRow.Item("TransactionDate")

         If Result Is DBNull.Value Then
            Return Nothing
         Else
            Return CType(Result, DateTime)
         End If

      End Get
      Set(ByVal Value As Nullable(Of DateTime))

         Dim FieldChanged As Boolean = False

         With CurrentRow

            If Value.HasValue Then

               ' DateTime.Equals compares ticks and ignores Kind, so assigning the same instant
               ' with a different Kind raises no event.
               If Not .Item("TransactionDate").Equals(Value.Value) Then

                  FieldChanged = True

               End If

            Else

               If Not .Item("TransactionDate").Equals(DBNull.Value) Then

                  FieldChanged = True

               End If

            End If

            If Value.HasValue Then
               .Item("TransactionDate") = Value.Value
            Else
               .Item("TransactionDate") = DBNull.Value
            End If

         End With

         If FieldChanged Then
            RaiseEvent FieldPropertyChanged(Me, New TransactionBOFieldChangedEventArgs(TransactionBOFieldNames.TransactionDate))
         End If

      End Set
   End Property

   '''-----------------------------------------------------------------------------
   ''' <summary>
   ''' AccountGroup
   ''' </summary>
   '''-----------------------------------------------------------------------------
   <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
   <System.ComponentModel.Description("AccountGroup")> _
   <MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
   <Browsable(False)> _
   Public Property AccountGroup() As String
      Get

         ' An empty AccountGroup reads as String.Empty, so callers cannot tell a DBNull cell from
         ' one that was cleared with "".
         Dim Result As Object = Me.CurrentRow.Item("AccountGroup")

         If Result Is DBNull.Value Then
            Return String.Empty
         Else
            Return CType(Result, String)
         End If

      End Get
      Set(ByVal Value As String)

         Dim FieldChanged As Boolean = False

         With CurrentRow

            ' String.Equals is ordinal and case-sensitive, so changing only the case, such as "ab"
            ' to "AB", counts as a change and raises the event.
            If Not Value = String.Empty Then

               If Not .Item("AccountGroup").Equals(Value) Then

                  FieldChanged = True

               End If

            Else

               If Not .Item("AccountGroup").Equals(DBNull.Value) Then

                  FieldChanged = True

               End If

            End If

            If Not Value = String.Empty Then
               .Item("AccountGroup") = Value
            Else
               .Item("AccountGroup") = DBNull.Value
            End If

         End With

         If FieldChanged Then
            RaiseEvent FieldPropertyChanged(Me, New TransactionBOFieldChangedEventArgs(TransactionBOFieldNames.AccountGroup))
         End If

      End Set
   End Property

   '''-----------------------------------------------------------------------------
   ''' <summary>
   ''' AccountCode
   ''' </summary>
   '''-----------------------------------------------------------------------------
   <System.ComponentModel.Description("AccountCode")> _
   <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
   <MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
   <Browsable(False)> _
   Public Property AccountCode() As String
      Get

         Dim Result As Object = Me.CurrentRow.Item("AccountCode")

         If Result Is DBNull.Value Then
            Return String.Empty
         Else
            Return CType(Result, String)
         End If

      End Get
      Set(ByVal Value As String)

         Dim FieldChanged As Boolean = False

         With CurrentRow

            ' The same rule as AccountGroup applies: Nothing and "" clear the cell to DBNull, and
            ' the event fires only if the cell was not already DBNull.
            If Not Value = String.Empty Then

               If Not .Item("AccountCode").Equals(Value) Then

                  FieldChanged = True

               End If

            Else

               If Not .Item("AccountCode").Equals(DBNull.Value) Then

                  FieldChanged = True

               End If

            End If

            If Not Value = String.Empty Then
               .Item("AccountCode") = Value
            Else
               .Item("AccountCode") = DBNull.Value
            End If

         End With

         ' Each property raises the event with its own enum member, so handlers can tell which
         ' field changed without comparing names.
         If FieldChanged Then
            RaiseEvent FieldPropertyChanged(Me, New TransactionBOFieldChangedEventArgs(TransactionBOFieldNames.AccountCode))
         End If

      End Set
   End Property

#End Region

End Class
