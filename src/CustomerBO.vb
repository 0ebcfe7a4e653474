' Maps one row of the dbo.Customer table in the FenlaBex database to typed properties on a
' business object built on the BusinessLayer base class. Shared, read-only tables hold the
' per-column metadata: names, DbTypes, lengths, native type codes, enum members and property
' descriptors. Overridden properties hand these tables to the base class, so every instance shares
' one copy. Each typed property reads and writes the base's CurrentRow and turns DBNull into an
' empty string or an empty Nullable, and back again. The nested FieldDescriptor sends by-field get
' and set calls through the CustomerBOFieldNames enum to those same properties. Each constructor
' attaches the rule and default-value handlers once the base has been built.
Imports System.ComponentModel

Imports MicroFour.StrataFrame
Imports MicroFour.StrataFrame.Business
Imports MicroFour.StrataFrame.Data
Imports MicroFour.StrataFrame.UI.Windows.Forms

Imports FenlaBex.Base


''' <summary>
''' Marked Serializable so instances can be serialized; the protected constructor taking
''' SerializationInfo rebuilds an instance and wires its handlers again.
''' </summary>
<Serializable()> _
Public Class CustomerBO
  Inherits BusinessLayer

#Region "  Shared Fields & Constructor*  "

  ''' <summary>
  ''' Only Dispose reads this container, and it disposes it only when it is not Nothing.
  ''' </summary>
  Private components As System.ComponentModel.IContainer

  ''' <summary>
  ''' A single-column key, returned as the same shared array by PrimaryKeyFields.
  ''' </summary>
  Private Shared ReadOnly mPrimaryKeyFields() As String = {"CustomerID"}

  ''' <summary>
  ''' Gives each column name a FieldDescriptor that carries its enum member and CLR type. The CLR
  ''' types must match CreateTableSchema: Integer for CustomerID, Int16 for Terms, DateTime for the
  ''' two dates and String for the rest.
  ''' </summary>
  Private Shared ReadOnly mPropertyDescriptors As New PropertyDescriptorDictionary(23) From _
        {
          {"CustomerID", New FieldDescriptor(CustomerBOFieldNames.CustomerID, GetType(Integer))},
          {"CustomerName", New FieldDescriptor(CustomerBOFieldNames.CustomerName, GetType(String))},
          {"ContactName", New FieldDescriptor(CustomerBOFieldNames.ContactName, GetType(String))},
          {"ContactTitle", New FieldDescriptor(CustomerBOFieldNames.ContactTitle, GetType(String))},
          {"Address", New FieldDescriptor(CustomerBOFieldNames.Address, GetType(String))},
          {"City", New FieldDescriptor(CustomerBOFieldNames.City, GetType(String))},
          {"State", New FieldDescriptor(CustomerBOFieldNames.State, GetType(String))},
          {"PostCode", New FieldDescriptor(CustomerBOFieldNames.PostCode, GetType(String))},
          {"Phone1", New FieldDescriptor(CustomerBOFieldNames.Phone1, GetType(String))},
          {"Phone2", New FieldDescriptor(CustomerBOFieldNames.Phone2, GetType(String))},
          {"Fax", New FieldDescriptor(CustomerBOFieldNames.Fax, GetType(String))},
          {"Notes", New FieldDescriptor(CustomerBOFieldNames.Notes, GetType(String))},
          {"Terms", New FieldDescriptor(CustomerBOFieldNames.Terms, GetType(Int16))},
          {"TaxCode", New FieldDescriptor(CustomerBOFieldNames.TaxCode, GetType(String))},
          {"InsUser", New FieldDescriptor(CustomerBOFieldNames.InsUser, GetType(String))},
          {"InsDate", New FieldDescriptor(CustomerBOFieldNames.InsDate, GetType(DateTime))},
          {"UpdUser", New FieldDescriptor(CustomerBOFieldNames.UpdUser, GetType(String))},
          {"UpdDate", New FieldDescriptor(CustomerBOFieldNames.UpdDate, GetType(DateTime))}
        }

  ''' <summary>
  ''' Lists the column names in the same order as the CustomerBOFieldNames values 0 to 17 and the
  ''' columns in CreateTableSchema. A column added or renamed here must also change every other map,
  ''' the enum, the property and both FieldDescriptor switches.
  ''' </summary>
  Private Shared ReadOnly mAllFields As New System.Collections.Generic.List(Of String)(18) From _
        {
          "CustomerID",
          "CustomerName",
          "ContactName",
          "ContactTitle",
          "Address",
          "City",
          "State",
          "PostCode",
          "Phone1",
          "Phone2",
          "Fax",
          "Notes",
          "Terms",
          "TaxCode",
          "InsUser",
          "InsDate",
          "UpdUser",
          "UpdDate"
        }

  ''' <summary>
  ''' Gives each column its System.Data.DbType; the entries agree with the CLR types used in
  ''' CreateTableSchema, so for example Int16 maps to DbType.Int16.
  ''' </summary>
  Private Shared ReadOnly mFieldDbTypes As New System.Collections.Generic.Dictionary(Of String, System.Data.DbType)(18) From _
        {
          {"CustomerID", DbType.Int32},
          {"CustomerName", DbType.String},
          {"ContactName", DbType.String},
          {"ContactTitle", DbType.String},
          {"Address", DbType.String},
          {"City", DbType.String},
          {"State", DbType.String},
          {"PostCode", DbType.String},
          {"Phone1", DbType.String},
          {"Phone2", DbType.String},
          {"Fax", DbType.String},
          {"Notes", DbType.String},
          {"Terms", DbType.Int16},
          {"TaxCode", DbType.String},
          {"InsUser", DbType.String},
          {"InsDate", DbType.DateTime},
          {"UpdUser", DbType.String},
          {"UpdDate", DbType.DateTime}
        }

  ''' <summary>
  ''' Maps column names to enum members, with 19 entries for 18 columns. The extra entry pairs
  ''' CUSTOM_FIELD, the only member with no column, with an empty name.
  ''' </summary>
  Private Shared ReadOnly mFieldEnums As New BusinessLayerFieldEnumDictionary(19) From _
        {
          {"CustomerID", CustomerBOFieldNames.CustomerID},
          {"CustomerName", CustomerBOFieldNames.CustomerName},
          {"ContactName", CustomerBOFieldNames.ContactName},
          {"ContactTitle", CustomerBOFieldNames.ContactTitle},
          {"Address", CustomerBOFieldNames.Address},
          {"City", CustomerBOFieldNames.City},
          {"State", CustomerBOFieldNames.State},
          {"PostCode", CustomerBOFieldNames.PostCode},
          {"Phone1", CustomerBOFieldNames.Phone1},
          {"Phone2", CustomerBOFieldNames.Phone2},
          {"Fax", CustomerBOFieldNames.Fax},
          {"Notes", CustomerBOFieldNames.Notes},
          {"Terms", CustomerBOFieldNames.Terms},
          {"TaxCode", CustomerBOFieldNames.TaxCode},
          {"InsUser", CustomerBOFieldNames.InsUser},
          {"InsDate", CustomerBOFieldNames.InsDate},
          {"UpdUser", CustomerBOFieldNames.UpdUser},
          {"UpdDate", CustomerBOFieldNames.UpdDate},
          {"", CustomerBOFieldNames.CUSTOM_FIELD}
        }

  ''' <summary>
  ''' Holds one length per column; every non-String column (CustomerID, Terms, InsDate, UpdDate)
  ''' carries 0, and string columns carry values from 3 (TaxCode) to 255 (Notes).
  ''' </summary>
  Private Shared ReadOnly mFieldLengths As New System.Collections.Generic.Dictionary(Of String, Integer)(18) From _
        {
          {"CustomerID", 0},
          {"CustomerName", 40},
          {"ContactName", 30},
          {"ContactTitle", 50},
          {"Address", 60},
          {"City", 20},
          {"State", 15},
          {"PostCode", 10},
          {"Phone1", 24},
          {"Phone2", 24},
          {"Fax", 24},
          {"Notes", 255},
          {"Terms", 0},
          {"TaxCode", 3},
          {"InsUser", 10},
          {"InsDate", 0},
          {"UpdUser", 10},
          {"UpdDate", 0}
        }

  ''' <summary>
  ''' Holds one integer code per column, returned as stored by FieldNativeDbTypes; all String
  ''' columns share a single code, and the Int32, Int16 and DateTime columns each have their own.
  ''' </summary>
  Private Shared ReadOnly mFieldNativeDbTypes As New System.Collections.Generic.Dictionary(Of String, Integer)(18) From _
        {
          {"CustomerID", 3},
          {"CustomerName", 203},
          {"ContactName", 203},
          {"ContactTitle", 203},
          {"Address", 203},
          {"City", 203},
          {"State", 203},
          {"PostCode", 203},
          {"Phone1", 203},
          {"Phone2", 203},
          {"Fax", 203},
          {"Notes", 203},
          {"Terms", 2},
          {"TaxCode", 203},
          {"InsUser", 203},
          {"InsDate", 7},
          {"UpdUser", 203},
          {"UpdDate", 7}
        }

  ''' <summary>
  ''' Starts empty and is never filled in this class, so FieldPermissionKeys returns a dictionary
  ''' with no entries.
  ''' </summary>
  Private Shared ReadOnly mFieldPermissionKeys As New System.Collections.Generic.Dictionary(Of String, String)(18)

#End Region

#Region "  Data Layer Properties  "

  ''' <summary>
  ''' Keeps the base behaviour and adds only attributes that hide the property from designer code
  ''' generation and the property grid.
  ''' </summary>
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  <Browsable(False)> Public Overrides Property RequiredFields() As RequiredFieldsCollection
    Get
      Return MyBase.RequiredFields
    End Get
    Set(ByVal value As RequiredFieldsCollection)
      MyBase.RequiredFields = value
    End Set
  End Property

  ''' <summary>
  ''' Delegates fully to the base; as with RequiredFields, only the designer and browser attributes
  ''' change.
  ''' </summary>
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  <Browsable(False)> Public Overrides Property ParentRelationship() As IBusinessParentRelationship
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
  ''' Together with TableSchema and TableName, this names the table that the column maps describe;
  ''' the column names in those maps must match that table.
  ''' </summary>
  Public Overrides ReadOnly Property Database() As String
    Get
      Return "FenlaBex"
    End Get
  End Property

  ''' <summary>
  ''' Returns the shared array itself, not a copy, so a caller that writes to an element changes it
  ''' for every instance.
  ''' </summary>
  Public Overrides ReadOnly Property PrimaryKeyFields() As String()
    Get
      Return mPrimaryKeyFields
    End Get
  End Property

  Public Overrides ReadOnly Property TableName() As String
    Get
      Return "Customer"
    End Get
  End Property

  Public Overrides ReadOnly Property TableSchema() As String
    Get
      Return "dbo"
    End Get
  End Property

  ''' <summary>
  ''' Builds a new array of columns on each call, in the same order and with the same types as the
  ''' other maps. Nullable properties still use non-nullable column types here, because a missing
  ''' value is stored as DBNull.
  ''' </summary>
  Protected Overrides Function CreateTableSchema() As System.Data.DataColumn()
    Return New System.Data.DataColumn() { _
          New System.Data.DataColumn("CustomerID", GetType(Integer)), _
          New System.Data.DataColumn("CustomerName", GetType(String)), _
          New System.Data.DataColumn("ContactName", GetType(String)), _
          New System.Data.DataColumn("ContactTitle", GetType(String)), _
          New System.Data.DataColumn("Address", GetType(String)), _
          New System.Data.DataColumn("City", GetType(String)), _
          New System.Data.DataColumn("State", GetType(String)), _
          New System.Data.DataColumn("PostCode", GetType(String)), _
          New System.Data.DataColumn("Phone1", GetType(String)), _
          New System.Data.DataColumn("Phone2", GetType(String)), _
          New System.Data.DataColumn("Fax", GetType(String)), _
          New System.Data.DataColumn("Notes", GetType(String)), _
          New System.Data.DataColumn("Terms", GetType(Int16)), _
          New System.Data.DataColumn("TaxCode", GetType(String)), _
          New System.Data.DataColumn("InsUser", GetType(String)), _
          New System.Data.DataColumn("InsDate", GetType(DateTime)), _
          New System.Data.DataColumn("UpdUser", GetType(String)), _
          New System.Data.DataColumn("UpdDate", GetType(DateTime))}
  End Function

#End Region

#Region "  Properties & Methods  "

  ' Properties
#Region "Public Fields"

#Region "Fields"

  ''' <summary>
  ''' Hidden from the designer and the property grid like every other field property below, but
  ''' still reachable through FieldDescriptor.
  ''' </summary>
  <BusinessFieldDisplayInEditorAttribute()> _
  <Description("CustomerID")> _
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  <Browsable(False)> Public Property CustomerID() As Integer
    Get
      ' The only property that does not check for DBNull, so it expects the column to hold a
      ' value; a DBNull there makes the cast throw.
      Return CType(CurrentRow("CustomerID"), Integer)
    End Get
    Set(ByVal value As Integer)
      CurrentRow("CustomerID") = value
    End Set
  End Property

  <BusinessFieldDisplayInEditorAttribute()> _
  <Description("CustomerName")> _
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  <Browsable(False)> Public Property CustomerName() As String
    Get
      ' Reads the raw cell; a DBNull is turned into String.Empty, so callers never see Nothing
      ' from this getter.
      Dim value = CurrentRow("CustomerName")
      If value Is DBNull.Value Then
        Return [String].Empty
      Else
        Return CType(value, String)
      End If
    End Get
    Set(ByVal value As String)
      ' In Visual Basic, the <> operator treats Nothing and "" as equal, so setting either one
      ' stores DBNull. For example, setting "" writes DBNull, and reading the property back then
      ' returns "".
      If value <> [String].Empty Then
        CurrentRow("CustomerName") = value
      Else
        CurrentRow("CustomerName") = DBNull.Value
      End If
    End Set
  End Property

  ''' <summary>
  ''' Uses the same DBNull and empty-string mapping as CustomerName, both when reading and when
  ''' writing.
  ''' </summary>
  <BusinessFieldDisplayInEditorAttribute()> _
  <Description("ContactName")> _
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  <Browsable(False)> Public Property ContactName() As String
    Get
      Dim value = CurrentRow("ContactName")
      If value Is DBNull.Value Then
        Return [String].Empty
      Else
        Return CType(value, String)
      End If
    End Get
    Set(ByVal value As String)
      If value <> [String].Empty Then
        CurrentRow("ContactName") = value
      Else
        CurrentRow("ContactName") = DBNull.Value
      End If
    End Set
  End Property

  ''' <summary>
  ''' Uses the same string mapping as CustomerName; an empty title is stored as DBNull.
  ''' </summary>
  <BusinessFieldDisplayInEditorAttribute()> _
  <Description("ContactTitle")> _
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  <Browsable(False)> Public Property ContactTitle() As String
    Get
      Dim value = CurrentRow("ContactTitle")
      If value Is DBNull.Value Then
        Return [String].Empty
      Else
        Return CType(value, String)
      End If
    End Get
    Set(ByVal value As String)
      If value <> [String].Empty Then
        CurrentRow("ContactTitle") = value
      Else
        CurrentRow("ContactTitle") = DBNull.Value
      End If
    End Set
  End Property

  ''' <summary>
  ''' Uses the same string mapping as CustomerName.
  ''' </summary>
  <BusinessFieldDisplayInEditorAttribute()> _
  <Description("Address")> _
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  <Browsable(False)> Public Property Address() As String
    Get
      Dim value = CurrentRow("Address")
      If value Is DBNull.Value Then
        Return [String].Empty
      Else
        Return CType(value, String)
      End If
    End Get
    Set(ByVal value As String)
      If value <> [String].Empty Then
        CurrentRow("Address") = value
      Else
        CurrentRow("Address") = DBNull.Value
      End If
    End Set
  End Property

  ''' <summary>
  ''' Uses the same string mapping as CustomerName.
  ''' </summary>
  <BusinessFieldDisplayInEditorAttribute()> _
  <Description("City")> _
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  <Browsable(False)> Public Property City() As String
    Get
      Dim value = CurrentRow("City")
      If value Is DBNull.Value Then
        Return [String].Empty
      Else
        Return CType(value, String)
      End If
    End Get
    Set(ByVal value As String)
      If value <> [String].Empty Then
        CurrentRow("City") = value
      Else
        CurrentRow("City") = DBNull.Value
      End If
    End Set
  End Property

  ''' <summary>
  ''' Uses the same string mapping as CustomerName.
  ''' </summary>
  <BusinessFieldDisplayInEditorAttribute()> _
  <Description("State")> _
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  <Browsable(False)> Public Property State() As String
    Get
      Dim value = CurrentRow("State")
      If value Is DBNull.Value Then
        Return [String].Empty
      Else
        Return CType(value, String)
      End If
    End Get
    Set(ByVal value As String)
      If value <> [String].Empty Then
        CurrentRow("State") = value
      Else
        CurrentRow("State") = DBNull.Value
      End If
    End Set
  End Property

  ''' <summary>
  ''' Uses the same string mapping as CustomerName.
  ''' </summary>
  <BusinessFieldDisplayInEditorAttribute()> _
  <Description("PostCode")> _
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  <Browsable(False)> Public Property PostCode() As String
    Get
      Dim value = CurrentRow("PostCode")
      If value Is DBNull.Value Then
        Return [String].Empty
      Else
        Return CType(value, String)
      End If
    End Get
    Set(ByVal value As String)
      If value <> [String].Empty Then
        CurrentRow("PostCode") = value
      Else
        CurrentRow("PostCode") = DBNull.Value
      End If
    End Set
  End Property

  ''' <summary>
  ''' Uses the same string mapping as CustomerName; Phone2 and Fax below follow the same pattern.
  ''' </summary>
  <BusinessFieldDisplayInEditorAttribute()> _
  <Description("Phone1")> _
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  <Browsable(False)> Public Property Phone1() As String
    Get
      Dim value = CurrentRow("Phone1")
      If value Is DBNull.Value Then
        Return [String].Empty
      Else
        Return CType(value, String)
      End If
    End Get
    Set(ByVal value As String)
      If value <> [String].Empty Then
        CurrentRow("Phone1") = value
      Else
        CurrentRow("Phone1") = DBNull.Value
      End If
    End Set
  End Property

  <BusinessFieldDisplayInEditorAttribute()> _
  <Description("Phone2")> _
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  <Browsable(False)> Public Property Phone2() As String
    Get
      Dim value = CurrentRow("Phone2")
      If value Is DBNull.Value Then
        Return [String].Empty
      Else
        Return CType(value, String)
      End If
    End Get
    Set(ByVal value As String)
      If value <> [String].Empty Then
        CurrentRow("Phone2") = value
      Else
        CurrentRow("Phone2") = DBNull.Value
      End If
    End Set
  End Property

  <BusinessFieldDisplayInEditorAttribute()> _
  <Description("Fax")> _
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  <Browsable(False)> Public Property Fax() As String
    Get
      Dim value = CurrentRow("Fax")
      If value Is DBNull.Value Then
        Return [String].Empty
      Else
        Return CType(value, String)
      End If
    End Get
    Set(ByVal value As String)
      If value <> [String].Empty Then
        CurrentRow("Fax") = value
      Else
        CurrentRow("Fax") = DBNull.Value
      End If
    End Set
  End Property

  ''' <summary>
  ''' Uses the same string mapping as CustomerName.
  ''' </summary>
  <BusinessFieldDisplayInEditorAttribute()> _
  <Description("Notes")> _
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  <Browsable(False)> Public Property Notes() As String
    Get
      Dim value = CurrentRow("Notes")
      If value Is DBNull.Value Then
        Return [String].Empty
      Else
        Return CType(value, String)
      End If
    End Get
    Set(ByVal value As String)
      If value <> [String].Empty Then
        CurrentRow("Notes") = value
      Else
        CurrentRow("Notes") = DBNull.Value
      End If
    End Set
  End Property

  ''' <summary>
  ''' Exposed as Nullable(Of Int16), so a DBNull cell has its own value (no value) instead of
  ''' becoming 0.
  ''' </summary>
  <BusinessFieldDisplayInEditorAttribute()> _
  <Description("Terms")> _
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  <Browsable(False)> Public Property Terms() As Nullable(Of Int16)
    Get
      ' A DBNull cell returns an empty Nullable; any other cell is cast to Int16 and wrapped.
      Dim value = CurrentRow("Terms")
      If value Is DBNull.Value Then
        Return New Nullable(Of Int16)()
      Else
        Return CType(value, Int16)
      End If
    End Get
    Set(ByVal value As Nullable(Of Int16))
      ' A Nullable with no value writes DBNull, and a Nullable with a value writes the bare Int16,
      ' which keeps the cell type in line with the Int16 column.
      If value.HasValue Then
        CurrentRow("Terms") = value.Value
      Else
        CurrentRow("Terms") = DBNull.Value
      End If
    End Set
  End Property

  ''' <summary>
  ''' Uses the same string mapping as CustomerName.
  ''' </summary>
  <BusinessFieldDisplayInEditorAttribute()> _
  <Description("TaxCode")> _
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  <Browsable(False)> Public Property TaxCode() As String
    Get
      Dim value = CurrentRow("TaxCode")
      If value Is DBNull.Value Then
        Return [String].Empty
      Else
        Return CType(value, String)
      End If
    End Get
    Set(ByVal value As String)
      If value <> [String].Empty Then
        CurrentRow("TaxCode") = value
      Else
        CurrentRow("TaxCode") = DBNull.Value
      End If
    End Set
  End Property

  ''' <summary>
  ''' Uses the same string mapping as CustomerName; UpdUser below does the same.
  ''' </summary>
  <BusinessFieldDisplayInEditorAttribute()> _
  <Description("InsUser")> _
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  <Browsable(False)> Public Property InsUser() As String
    Get
      Dim value = CurrentRow("InsUser")
      If value Is DBNull.Value Then
        Return [String].Empty
      Else
        Return CType(value, String)
      End If
    End Get
    Set(ByVal value As String)
      If value <> [String].Empty Then
        CurrentRow("InsUser") = value
      Else
        CurrentRow("InsUser") = DBNull.Value
      End If
    End Set
  End Property

  ''' <summary>
  ''' Uses the Nullable mapping from Terms, applied to DateTime; UpdDate below matches it.
  ''' </summary>
  <BusinessFieldDisplayInEditorAttribute()> _
  <Description("InsDate")> _
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  <Browsable(False)> Public Property InsDate() As Nullable(Of DateTime)
    Get
      ' A DBNull cell gives a Nullable(Of DateTime) with HasValue False.
      Dim value = CurrentRow("InsDate")
      If value Is DBNull.Value Then
        Return New Nullable(Of DateTime)()
      Else
        Return CType(value, DateTime)
      End If
    End Get
    Set(ByVal value As Nullable(Of DateTime))
      If value.HasValue Then
        CurrentRow("InsDate") = value.Value
      Else
        CurrentRow("InsDate") = DBNull.Value
      End If
    End Set
  End Property

  <BusinessFieldDisplayInEditorAttribute()> _
  <Description("UpdUser")> _
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  <Browsable(False)> Public Property UpdUser() As String
    Get
      Dim value = CurrentRow("UpdUser")
      If value Is DBNull.Value Then
        Return [String].Empty
      Else
        Return CType(value, String)
      End If
    End Get
    Set(ByVal value As String)
      If value <> [String].Empty Then
        CurrentRow("UpdUser") = value
      Else
        CurrentRow("UpdUser") = DBNull.Value
      End If
    End Set
  End Property

  <BusinessFieldDisplayInEditorAttribute()> _
  <Description("UpdDate")> _
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  <Browsable(False)> Public Property UpdDate() As Nullable(Of DateTime)
    Get
      Dim value = CurrentRow("UpdDate")
      If value Is DBNull.Value Then
        Return New Nullable(Of DateTime)()
      Else
        Return CType(value, DateTime)
      End If
    End Get
    Set(ByVal value As Nullable(Of DateTime))
      If value.HasValue Then
        CurrentRow("UpdDate") = value.Value
      Else
        CurrentRow("UpdDate") = DBNull.Value
      End If
    End Set
  End Property
#End Region

#End Region

#End Region

#Region "Methods"

  ''' <summary>
  ''' Accepts the typed enum and widens it to [Enum] for the base overload, so rule code can name a
  ''' column without spelling its name as a string.
  ''' </summary>
  Protected Overloads Sub AddBrokenRule(ByVal Field As CustomerBOFieldNames, ByVal ErrorMessage As String)
    MyBase.AddBrokenRule(DirectCast(Field, [Enum]), ErrorMessage)
  End Sub
  ''' <summary>
  ''' Passes the column name as given; the Overloads keyword keeps both the base and local
  ''' signatures callable.
  ''' </summary>
  Protected Overloads Sub AddBrokenRule(ByVal FieldName As String, ByVal ErrorMessage As String)
    MyBase.AddBrokenRule(FieldName, ErrorMessage)
  End Sub
  ''' <summary>
  ''' Like the typed AddBrokenRule overload, but passes a message key to the base instead of message
  ''' text.
  ''' </summary>
  Protected Overloads Sub AddBrokenRuleByKey(ByVal Field As CustomerBOFieldNames, ByVal ErrorMessageKey As String)
    MyBase.AddBrokenRuleByKey(DirectCast(Field, [Enum]), ErrorMessageKey)
  End Sub
  ''' <summary>
  ''' Passes a string field name with a message key straight to the base.
  ''' </summary>
  Protected Overloads Sub AddBrokenRuleByKey(ByVal FieldName As String, ByVal ErrorMessageKey As String)
    MyBase.AddBrokenRuleByKey(FieldName, ErrorMessageKey)
  End Sub


  ''' <summary>
  ''' Returns the shared list itself, so it must be treated as read-only; a change made through it
  ''' would affect every CustomerBO.
  ''' </summary>
  Public Overrides ReadOnly Property AllFieldsList As System.Collections.Generic.List(Of String)
    Get
      Return mAllFields
    End Get
  End Property

  Public Overrides ReadOnly Property FieldDbTypes As System.Collections.Generic.Dictionary(Of String, System.Data.DbType)
    Get
      Return mFieldDbTypes
    End Get
  End Property

  Public Overrides ReadOnly Property FieldEnums As BusinessLayerFieldEnumDictionary
    Get
      Return mFieldEnums
    End Get
  End Property

  Public Overrides ReadOnly Property FieldLengths As System.Collections.Generic.Dictionary(Of String, Integer)
    Get
      Return mFieldLengths
    End Get
  End Property

  Public Overrides ReadOnly Property FieldNativeDbTypes As System.Collections.Generic.Dictionary(Of String, Integer)
    Get
      Return mFieldNativeDbTypes
    End Get
  End Property

  Public Overrides ReadOnly Property FieldPermissionKeys As System.Collections.Generic.Dictionary(Of String, String)
    Get
      Return mFieldPermissionKeys
    End Get
  End Property

#Region "Get Enum Type"
  ''' <summary>
  ''' Tells the base which enum names this class's fields; it must be the same enum that
  ''' FieldDescriptor and CheckFieldSecurityEventArgs use.
  ''' </summary>
  Public Overrides Function GetFieldEnumType() As System.Type
    Return GetType(CustomerBOFieldNames)
  End Function
#End Region

#End Region

#Region "Checking Field Permissions"

#Region "***** NOTE: You should never modify the code in this region *****"
#Region "   Enumerated Type(s) and Constant(s) for Field names  "


  ''' <summary>
  ''' The values 0 to 17 follow the column order in mAllFields and CreateTableSchema; reordering
  ''' them breaks that match.
  ''' </summary>
  Public Enum CustomerBOFieldNames As Integer
    CustomerID = 0
    CustomerName = 1
    ContactName = 2
    ContactTitle = 3
    Address = 4
    City = 5
    State = 6
    PostCode = 7
    Phone1 = 8
    Phone2 = 9
    Fax = 10
    Notes = 11
    Terms = 12
    TaxCode = 13
    InsUser = 14
    InsDate = 15
    UpdUser = 16
    UpdDate = 17

    ''' <summary>
    ''' The only member with no column. FieldDescriptor's switches have no case for it, so a get or
    ''' set through it throws.
    ''' </summary>
    CUSTOM_FIELD = 18
  End Enum

#End Region
#End Region

#Region "***** NOTE: You should never modify the code in this region *****"

  ''' <summary>
  ''' Called by the base to build security event arguments. Creating the generic type here is what
  ''' makes the DirectCast in OnCheckFieldSecurity succeed.
  ''' </summary>
  Protected Overrides Function CreateNewFieldSecurityEventArgs(
        ByVal Field As [Enum],
        ByVal CustomField As String,
        ByVal PermissionKey As String,
        ByVal Perm As MicroFour.StrataFrame.Security.PermissionInfo
  ) As CheckFieldSecurityEventArgsBase

    ' Passes the untyped Field to the typed event-args constructor, which expects a
    ' CustomerBOFieldNames value.
    Return New CheckFieldSecurityEventArgs(Of CustomerBOFieldNames)(
          Field, CustomField, PermissionKey, Perm
    )

  End Function

  ''' <summary>
  ''' Shadows the base event with one whose arguments are typed to CustomerBOFieldNames, so handlers
  ''' can use a Select Case on the enum without casting.
  ''' </summary>
  Public Shadows Event CheckFieldSecurity(
        ByVal sender As Object, ByVal e As CheckFieldSecurityEventArgs(Of CustomerBOFieldNames)
  )

  ''' <summary>
  ''' Raises the typed event in place of the base one.
  ''' </summary>
  Protected Overrides Sub OnCheckFieldSecurity(ByVal e As CheckFieldSecurityEventArgsBase)
    ' The DirectCast assumes the arguments came from CreateNewFieldSecurityEventArgs; arguments of
    ' any other type make it throw InvalidCastException.
    RaiseEvent CheckFieldSecurity(Me, DirectCast(e, CheckFieldSecurityEventArgs(Of CustomerBOFieldNames)))
  End Sub

#End Region

#Region "  Custom Property Methods  "

  ''' <summary>
  ''' Shared across all instances, so it is set once for the whole type, not per object.
  ''' </summary>
  Private Shared mCustomPropertiesEvaluated As Boolean = False

  ''' <summary>
  ''' Reading this property also sets the flag: the first read in the process returns False, and
  ''' every later read from any instance returns True.
  ''' </summary>
  Protected Overrides ReadOnly Property AreCustomDescriptorsEvaluated() As Boolean
    Get
      ' Keeps the old value before the flag is set, so the caller sees the state from before this
      ' read.
      Dim evaluated = mCustomPropertiesEvaluated
      mCustomPropertiesEvaluated = True
      Return evaluated
    End Get
  End Property

  ''' <summary>
  ''' Returns the shared descriptor map that was built once in the type's field initialiser.
  ''' </summary>
  Protected Overrides ReadOnly Property PropertyDescriptors() As PropertyDescriptorDictionary
    Get
      Return mPropertyDescriptors
    End Get
  End Property

  ''' <summary>
  ''' Implements get and set by field for data binding, dispatching on its enum member to the typed
  ''' properties above. This way, any DBNull handling those properties do also applies to bound
  ''' access.
  ''' </summary>
  Private Class FieldDescriptor
    Inherits FieldPropertyDescriptor(Of CustomerBOFieldNames)

    ''' <summary>
    ''' Returned by ComponentType, so every descriptor reports CustomerBO as its owning type.
    ''' </summary>
    Private Shared _componentType As System.Type = GetType(CustomerBO)

    ''' <summary>
    ''' The enum member chooses which branch GetValue and SetValue take; propertyType should match
    ''' that column's property type.
    ''' </summary>
    Public Sub New(ByVal fieldEnum As CustomerBOFieldNames, ByVal propertyType As System.Type)
      MyBase.New(fieldEnum, propertyType)
    End Sub

    ''' <summary>
    ''' The component must be a CustomerBO; DirectCast throws on any other type instead of
    ''' converting it.
    ''' </summary>
    Public Overrides Function GetValue(ByVal component As Object) As Object
      Dim result As Object
      Select Case Me.Field
        Case CustomerBOFieldNames.CustomerID
          result = DirectCast(component, CustomerBO).CustomerID
        Case CustomerBOFieldNames.CustomerName
          result = DirectCast(component, CustomerBO).CustomerName
        Case CustomerBOFieldNames.ContactName
          result = DirectCast(component, CustomerBO).ContactName
        Case CustomerBOFieldNames.ContactTitle
          result = DirectCast(component, CustomerBO).ContactTitle
        Case CustomerBOFieldNames.Address
          result = DirectCast(component, CustomerBO).Address
        Case CustomerBOFieldNames.City
          result = DirectCast(component, CustomerBO).City
        Case CustomerBOFieldNames.State
          result = DirectCast(component, CustomerBO).State
        Case CustomerBOFieldNames.PostCode
          result = DirectCast(component, CustomerBO).PostCode
        Case CustomerBOFieldNames.Phone1
          result = DirectCast(component, CustomerBO).Phone1
        Case CustomerBOFieldNames.Phone2
          result = DirectCast(component, CustomerBO).Phone2
        Case CustomerBOFieldNames.Fax
          result = DirectCast(component, CustomerBO).Fax
        Case CustomerBOFieldNames.Notes
          result = DirectCast(component, CustomerBO).Notes
        Case CustomerBOFieldNames.Terms
          ' Boxing a Nullable(Of Int16) with no value gives Nothing, so a null Terms reaches the
          ' binder as Nothing, not as an empty Nullable.
          result = DirectCast(component, CustomerBO).Terms
        Case CustomerBOFieldNames.TaxCode
          result = DirectCast(component, CustomerBO).TaxCode
        Case CustomerBOFieldNames.InsUser
          result = DirectCast(component, CustomerBO).InsUser
        Case CustomerBOFieldNames.InsDate
          ' Uses the same boxing rule as Terms: a null date is returned as Nothing.
          result = DirectCast(component, CustomerBO).InsDate
        Case CustomerBOFieldNames.UpdUser
          result = DirectCast(component, CustomerBO).UpdUser
        Case CustomerBOFieldNames.UpdDate
          result = DirectCast(component, CustomerBO).UpdDate
        ' Reached for CUSTOM_FIELD or any value the enum does not define.
        Case Else
          Throw New BusinessLayerException("")
      End Select
      Return result
    End Function

    ''' <summary>
    ''' Converts the untyped value with Visual Basic conversion functions before calling the typed
    ''' setter.
    ''' </summary>
    Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
      Select Case Me.Field
        Case CustomerBOFieldNames.CustomerID
          ' CInt(Nothing) gives 0, so a binder that clears this value writes 0 instead of DBNull.
          DirectCast(component, CustomerBO).CustomerID = CInt(value)
        Case CustomerBOFieldNames.CustomerName
          ' CStr(Nothing) gives Nothing, which the CustomerName setter then stores as DBNull; the
          ' other string branches below follow the same path.
          DirectCast(component, CustomerBO).CustomerName = CStr(value)
        Case CustomerBOFieldNames.ContactName
          DirectCast(component, CustomerBO).ContactName = CStr(value)
        Case CustomerBOFieldNames.ContactTitle
          DirectCast(component, CustomerBO).ContactTitle = CStr(value)
        Case CustomerBOFieldNames.Address
          DirectCast(component, CustomerBO).Address = CStr(value)
        Case CustomerBOFieldNames.City
          DirectCast(component, CustomerBO).City = CStr(value)
        Case CustomerBOFieldNames.State
          DirectCast(component, CustomerBO).State = CStr(value)
        Case CustomerBOFieldNames.PostCode
          DirectCast(component, CustomerBO).PostCode = CStr(value)
        Case CustomerBOFieldNames.Phone1
          DirectCast(component, CustomerBO).Phone1 = CStr(value)
        Case CustomerBOFieldNames.Phone2
          DirectCast(component, CustomerBO).Phone2 = CStr(value)
        Case CustomerBOFieldNames.Fax
          DirectCast(component, CustomerBO).Fax = CStr(value)
        Case CustomerBOFieldNames.Notes
          DirectCast(component, CustomerBO).Notes = CStr(value)
        Case CustomerBOFieldNames.Terms
          ' A Nothing value converts to an empty Nullable, which the Terms setter stores as
          ' DBNull.
          DirectCast(component, CustomerBO).Terms = CType(value, Nullable(Of Int16))
        Case CustomerBOFieldNames.TaxCode
          DirectCast(component, CustomerBO).TaxCode = CStr(value)
        Case CustomerBOFieldNames.InsUser
          DirectCast(component, CustomerBO).InsUser = CStr(value)
        Case CustomerBOFieldNames.InsDate
          ' Uses the same path as Terms: Nothing ends up as DBNull in InsDate.
          DirectCast(component, CustomerBO).InsDate = CType(value, Nullable(Of DateTime))
        Case CustomerBOFieldNames.UpdUser
          DirectCast(component, CustomerBO).UpdUser = CStr(value)
        Case CustomerBOFieldNames.UpdDate
          DirectCast(component, CustomerBO).UpdDate = CType(value, Nullable(Of DateTime))
        ' Mirrors GetValue, so CUSTOM_FIELD fails the same way when writing.
        Case Else
          Throw New BusinessLayerException("")
      End Select
    End Sub

    ''' <summary>
    ''' Reports the shared GetType(CustomerBO) value that was set once for all descriptors.
    ''' </summary>
    Public Overrides ReadOnly Property ComponentType() As System.Type
      Get
        Return _componentType
      End Get
    End Property
  End Class

#End Region

#End Region


#Region "Constructor"
  ''' <summary>
  ''' Builds the base first, then wires the rule handlers; this same order appears in every
  ''' constructor.
  ''' </summary>
  <System.Diagnostics.DebuggerNonUserCode()> _
  Public Sub New()
    MyBase.New()
    InitializeComponent()
    InitializeRules()
  End Sub

  ''' <summary>
  ''' Lets a designer container own this instance so that it is disposed along with the container.
  ''' </summary>
  <System.Diagnostics.DebuggerNonUserCode()> _
  Public Sub New(ByVal Container As System.ComponentModel.IContainer)
    MyBase.New()
    ' Registers with the container before the handlers are wired; a Container of Nothing throws
    ' here.
    Container.Add(Me)
    InitializeComponent()
    InitializeRules()
  End Sub

  ''' <summary>
  ''' The base restores state from the serialized data; the handlers are then attached again,
  ''' because event subscriptions are wired here rather than restored by this class.
  ''' </summary>
  Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
    InitializeComponent()
    InitializeRules()
  End Sub

  ''' <summary>
  ''' Disposes this class's own container first, and then lets the base release its own resources.
  ''' </summary>
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    ' Skips the container when called from a finaliser (disposing is False) or when no container
    ' was ever assigned.
    If disposing AndAlso components IsNot Nothing Then
      components.Dispose()
    End If
    MyBase.Dispose(disposing)
  End Sub

  <System.Diagnostics.DebuggerNonUserCode()> _
  Private Sub InitializeComponent()
  End Sub

#End Region

#Region "Initialize Rules"
  ''' <summary>
  ''' Called once from each constructor, so each instance subscribes exactly once; a second call
  ''' would attach the handlers twice.
  ''' </summary>
  Private Sub InitializeRules()
    ' CheckBusinessRules runs whenever the base raises CheckRulesOnCurrentRow; the AddBrokenRule
    ' overloads above record failures there.
    AddHandler CheckRulesOnCurrentRow, AddressOf CheckBusinessRules
    ' SetBusinessRuleDefaults runs whenever the base raises SetDefaultValues.
    AddHandler SetDefaultValues, AddressOf SetBusinessRuleDefaults

  End Sub

  ''' <summary>
  ''' Receives the base's rule-check arguments; broken rules are recorded through AddBrokenRule or
  ''' AddBrokenRuleByKey with a CustomerBOFieldNames member.
  ''' </summary>
  Private Sub CheckBusinessRules(ByVal e As CheckRulesEventArgs)

  End Sub

  ''' <summary>
  ''' The handler for SetDefaultValues; its body has no statements, so no column default is set
  ''' here.
  ''' </summary>
  Private Sub SetBusinessRuleDefaults()
  End Sub
#End Region

End Class
