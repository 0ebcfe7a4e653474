Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>The project's strings, from My Project/Resources.resx.</summary>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("FenlaBex.Business.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property ERR_PropertyDescriptorInvalidField() As String
            Get
                Return ResourceManager.GetString("ERR_PropertyDescriptorInvalidField")
            End Get
        End Property

    End Module

End Namespace
