Imports MicroFour.StrataFrame.Business
Imports MicroFour.StrataFrame.Security
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Collections.Generic

<Serializable()> _
Partial Public Class ActivityStatementReportBO

#Region " Code not to be modified "

    ' WARNING: Do not rename the field enum below.  If you
    '       wish to change the values simply modify the values
    '       but don't rename the enumeration as it is used by
    '       the partial class named ActivityStatementReportBO.Designer.vb
    Public Enum ActivityStatementReportBOFieldNames
        ''' <summary>
        ''' These names are looked up as column-name strings in the designer file's dictionaries and
        ''' descriptors. Renaming one means renaming it everywhere, and CUSTOM_FIELD stays after the
        ''' bindable fields.
        ''' </summary>
        PeriodOption
        PeriodStart
        PeriodEnd
        Lodged
        G1
        G2
        G3
        G4
        G5
        G6
        G7
        G8
        G9
        G10
        G11
        G12
        G13
        G14
        G15
        G16
        G17
        G18
        G19
        G20
        ' all custom non-bindable fields go after this
        CUSTOM_FIELD
    End Enum

#End Region

#Region " Class level constant keys "
    ' place the keys you will be using as the Securitymanager.GetPermission keys
    ' Example:
    '     Private Const SALARY_FIELD_KEY As String = "Employee.Update.Salary"

#End Region

#Region " Events "

    ' WARNING: Do not renmae the delegate or the event as
    '          they are used in the generated partial class
    '          named ActivityStatementReportBO.Designer.vb
    Public Delegate Sub CheckFieldSecurityEventHandler(ByVal sender As Object, _
         ByVal e As MicroFour.StrataFrame.Business.CheckFieldSecurityEventArgs(Of ActivityStatementReportBOFieldNames))

    ' WARNING:  DO NOT remove or modify 
    ' this event declaration.  It is permanently there
    ' to allow you to override any BusinessLayer
    ' field security declarations.
    ' You set permissions and levels in the Instance of this
    ' class 
    Public Event CheckFieldSecurity As CheckFieldSecurityEventHandler

    ' WARNING:  DO NOT remove or modify 
    ' this Method declaration.  It is permanently there
    ' to allow you to rule set permissions and levels
    ' during the check
    Protected Overrides Sub OnCheckFieldSecurity(ByVal e As MicroFour.StrataFrame.Business.CheckFieldSecurityEventArgsBase)
        ' This cast holds because CreateNewFieldSecurityEventArgs always builds this generic type
        ' for this class.
        RaiseEvent CheckFieldSecurity(Me, CType(e, CheckFieldSecurityEventArgs(Of ActivityStatementReportBOFieldNames)))
    End Sub

#End Region

#Region " Business Logic "

    Private Sub InitializeComponentLogic()
        AddHandler Me.CheckRulesOnCurrentRow, AddressOf Me.CheckAllRules
        AddHandler Me.SetDefaultValues, AddressOf Me.SetNewDefaults

    End Sub

    ''' <summary>
    ''' Loads the report's rows: the statements of the saved period selection, each with the
    ''' header columns that ABN, ACN, CompanyName and CurrentTaxYear read.
    ''' </summary>
    Public Sub FillBySelectedPeriod()
        Dim selectStatement As String = "SELECT PeriodOption, PeriodStart, PeriodEnd, Lodged, "
        selectStatement &= "G1, G2, G3, G4, G5, G6, G7, G8, G9, G10, "
        selectStatement &= "G11, G12, G13, G14, G15, G16, G17, G18, G19, G20, "
        selectStatement &= "CompanyName, ABN, ACN, CurrentTaxYear "
        ' Every fragment ends in a space so the joined parts stay apart, as in "G10, G11" and
        ' "CurrentTaxYear FROM". Drop one and the statement breaks.
        selectStatement &= "FROM dbo.tmp_ActivityStatementReport sr "

        FillDataTable(selectStatement)
    End Sub

#Region " CheckRules Regions "

#Region " ForeignKey Include "
    ' IMPORTANT:  Please add the chile table name, if needed, and if none are needed
    '           then this includeFile tag could to be removed
    '<MethodInclude("ForeignKeyAdds.xml", "All", "TableName" )>

#End Region

#Region " OneRule Include "
    'UserComment[All, "Put Check Rules methods in here using the OneRules snippitScript"]


#End Region

#Region " ForEachField Include "

#End Region

    ''' <summary>
    ''' This runs on every current-row rule check, but it adds no broken rules yet.
    ''' </summary>
    Private Sub CheckAllRules(ByVal e As CheckRulesEventArgs)

    End Sub

#End Region

#Region " Set Default Value Regions "
    '<MethodInclude("DefaultsAdds.xml", "All")>
#End Region

    ''' <summary>
    ''' New rows get no default values from this handler.
    ''' </summary>
    Private Sub SetNewDefaults()

    End Sub

#End Region

#Region " Custom Logic "

#Region " General Comments "
    'UserComment[All, "Put business layer all purpose methods in here"]

    'PLEASE:  Avoid CallingSubs or Functions
    '	This is not required and should be avoided at all low level code.
#End Region

    ''' <summary>
    ''' Defines a property to access the ABN column for the current row
    ''' </summary>
    <System.ComponentModel.Description("ABN"), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    Public ReadOnly Property ABN() As String
        Get
            ' DBNull becomes an empty string, so bindings and reports never receive DBNull, and
            ' the cast below only sees real values.
            Dim result As Object = Me.CurrentRow.Item("ABN")
            If result Is System.DBNull.Value Then
                Return String.Empty
            Else
                Return CType(result, String)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Defines a property to access the ACN column for the current row
    ''' </summary>
    <System.ComponentModel.Description("ACN"), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    Public ReadOnly Property ACN() As String
        Get
            Dim result As Object = Me.CurrentRow.Item("ACN")
            If result Is System.DBNull.Value Then
                Return String.Empty
            Else
                Return CType(result, String)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Defines a property to access the CompanyName column for the current row
    ''' </summary>
    <System.ComponentModel.Description("CompanyName"), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    Public ReadOnly Property CompanyName() As String
        Get
            Dim result As Object = Me.CurrentRow.Item("CompanyName")
            If result Is System.DBNull.Value Then
                Return String.Empty
            Else
                Return CType(result, String)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Defines a property to access the CurrentTaxYear column for the current row
    ''' </summary>
    Public ReadOnly Property CurrentTaxYear() As System.Nullable(Of Long)
        Get
            ' A null tax year comes back as Nothing instead of throwing. Any other value must
            ' convert to Long.
            Dim result As Object = Me.CurrentRow.Item("CurrentTaxYear")
            If result Is System.DBNull.Value Then
                Return Nothing
            Else
                Return New System.Nullable(Of Long)(CType(result, Long))
            End If
        End Get
    End Property

    ''' <summary>
    ''' The four custom properties are not in the field enum or the generated descriptors. These
    ''' descriptors make them bindable, and each name must match a property name exactly.
    ''' </summary>
    Protected Overrides Function GetCustomBindablePropertyDescriptors() As MicroFour.StrataFrame.Business.FieldPropertyDescriptor()

        Dim bindableProperties As New List(Of MicroFour.StrataFrame.Business.FieldPropertyDescriptor)

        Try

            Dim prop As MicroFour.StrataFrame.Business.FieldPropertyDescriptor
            prop = New MicroFour.StrataFrame.Business.ReflectionPropertyDescriptor("ABN", GetType(ActivityStatementReportBO))
            bindableProperties.Add(prop)

            prop = New MicroFour.StrataFrame.Business.ReflectionPropertyDescriptor("ACN", GetType(ActivityStatementReportBO))
            bindableProperties.Add(prop)

            prop = New MicroFour.StrataFrame.Business.ReflectionPropertyDescriptor("CompanyName", GetType(ActivityStatementReportBO))
            bindableProperties.Add(prop)

            prop = New MicroFour.StrataFrame.Business.ReflectionPropertyDescriptor("CurrentTaxYear", GetType(ActivityStatementReportBO))
            bindableProperties.Add(prop)

        Catch ex As Exception

            Throw

        End Try

        Return bindableProperties.ToArray()

    End Function

#End Region

End Class
