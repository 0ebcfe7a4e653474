' Stand-in for the MicroFour StrataFrame application framework, which no package registry serves.
' Only the types and members that the FenlaBex business objects use, written from their callers.

Imports System.ComponentModel

Namespace MicroFour.StrataFrame.Business

    Public Class BusinessLayerException
        Inherits Exception
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class

    Public Class BusinessLayerFieldEnumDictionary
        Inherits Dictionary(Of String, System.Enum)
        Public Sub New()
        End Sub
        Public Sub New(ByVal capacity As Integer)
            MyBase.New(capacity)
        End Sub
    End Class

    Public Class PropertyDescriptorDictionary
        Inherits Dictionary(Of String, FieldPropertyDescriptor)
        Public Sub New()
        End Sub
        Public Sub New(ByVal capacity As Integer)
            MyBase.New(capacity)
        End Sub
    End Class

    ''' <summary>A bindable property of a business object.</summary>
    Public MustInherit Class FieldPropertyDescriptor
        Inherits PropertyDescriptor

        Private ReadOnly _propertyType As Type

        Protected Sub New(ByVal name As String, ByVal propertyType As Type)
            MyBase.New(name, Nothing)
            _propertyType = propertyType
        End Sub

        Public Overrides ReadOnly Property ComponentType As Type
            Get
                Return GetType(BusinessLayer)
            End Get
        End Property

        Public Overrides ReadOnly Property PropertyType As Type
            Get
                Return _propertyType
            End Get
        End Property

        Public Overrides ReadOnly Property IsReadOnly As Boolean
            Get
                Return False
            End Get
        End Property

        Public Overrides Function CanResetValue(ByVal component As Object) As Boolean
            Return False
        End Function

        Public Overrides Sub ResetValue(ByVal component As Object)
        End Sub

        Public Overrides Function ShouldSerializeValue(ByVal component As Object) As Boolean
            Return False
        End Function
    End Class

    ''' <summary>A descriptor for one field of a business object's field enum.</summary>
    Public MustInherit Class FieldPropertyDescriptor(Of TEnum As Structure)
        Inherits FieldPropertyDescriptor

        Private ReadOnly _field As TEnum

        Public Sub New(ByVal field As TEnum, ByVal fieldType As Type)
            MyBase.New(field.ToString(), fieldType)
            _field = field
        End Sub

        Public ReadOnly Property Field As TEnum
            Get
                Return _field
            End Get
        End Property
    End Class

    ''' <summary>A descriptor for a plain (computed) property, read and written through reflection.</summary>
    Public Class ReflectionPropertyDescriptor
        Inherits FieldPropertyDescriptor

        Private ReadOnly _componentType As Type

        Public Sub New(ByVal propertyName As String, ByVal componentType As Type)
            MyBase.New(propertyName, componentType.GetProperty(propertyName).PropertyType)
            _componentType = componentType
        End Sub

        Public Overrides ReadOnly Property ComponentType As Type
            Get
                Return _componentType
            End Get
        End Property

        Public Overrides Function GetValue(ByVal component As Object) As Object
            Return _componentType.GetProperty(Name).GetValue(component)
        End Function

        Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
            _componentType.GetProperty(Name).SetValue(component, value)
        End Sub
    End Class

    Public Class FieldPropertyChangedEventArgs
        Inherits EventArgs
        Private ReadOnly _field As Object
        Public Sub New(ByVal field As System.Enum)
            _field = field
        End Sub
        Public ReadOnly Property Field As Object
            Get
                Return _field
            End Get
        End Property
    End Class

    Public MustInherit Class CheckFieldSecurityEventArgsBase
        Inherits EventArgs
    End Class

    Public Class CheckFieldSecurityEventArgs(Of TEnum)
        Inherits CheckFieldSecurityEventArgsBase
        Public Sub New(ByVal field As System.Enum, ByVal customField As String, ByVal permissionKey As String, ByVal perm As Security.PermissionInfo)
        End Sub
    End Class

    Public Class CheckRulesEventArgs
        Inherits EventArgs
    End Class

    Public Class RequiredField
        Public Property FieldName As String
        Public Property FieldType As SqlDbType
    End Class

    Public Class RequiredFieldsCollection
        Inherits List(Of RequiredField)
    End Class

    Public Interface IBusinessParentRelationship
    End Interface

    ''' <summary>Names a business object's parent and the fields that join the two.</summary>
    Public Class BusinessParentRelationship
        Implements IBusinessParentRelationship
        Public Property ForeignKeyField As String()
        Public Property ParentBusinessObjectType As String
        Public Property ParentPrimaryKeyField As String()
    End Class

    Public Enum BusinessEditingState
        Idle
        Adding
        Editing
    End Enum

    Public Class BeforeAddNewEventArgs
        Inherits EventArgs
        Public Property Cancel As Boolean
    End Class

    Public Class BeforeDeleteEventArgs
        Inherits EventArgs
        Public Property Cancel As Boolean
    End Class

    Public Class AfterDeleteEventArgs
        Inherits EventArgs
    End Class

    Public Class SaveByFormResults
        Public Sub New(ByVal recordsSaved As Integer, ByVal result As Data.SaveUndoResult, ByVal exception As Exception)
            Me.RecordsSaved = recordsSaved
            Me.Result = result
        End Sub
        Public ReadOnly Property RecordsSaved As Integer
        Public ReadOnly Property Result As Data.SaveUndoResult
    End Class

End Namespace

Namespace MicroFour.StrataFrame.Data

    Public Enum SaveUndoResult
        Success
        Fail
    End Enum

    Public Class BeforeSaveUndoEventArgs
        Inherits EventArgs
        Public Property Cancel As Boolean
    End Class

End Namespace

Namespace MicroFour.StrataFrame.Security

    Public Class PermissionInfo
    End Class

End Namespace

Namespace MicroFour.StrataFrame.UI.Windows.Forms

    <AttributeUsage(AttributeTargets.Property)>
    Public Class BusinessFieldDisplayInEditorAttribute
        Inherits Attribute
    End Class

End Namespace
