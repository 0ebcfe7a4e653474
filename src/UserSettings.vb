' Holds process-wide settings in two shared objects: global company and default-account values
' from SettingsBO, and per-user options read from XML into UserSettingsBO. LoadAllSettings must
' run before any property is read. LoadUserSettings can later refresh only the user part.
Imports FenlaBex.Base

''' <summary>
''' MustInherit with only Shared members means no instance is ever made; callers use the class name
''' directly.
''' </summary>
Public MustInherit Class UserSettings

    ' Declarations
    Private Shared m_Global As SettingsBO
    Private Shared m_User As UserSettingsBO

    ' Public Methods
    Public Shared Sub LoadAllSettings()

        ' A new object is built on every load rather than refilling the old one, so later reads
        ' see only the freshly filled values.
        m_Global = New SettingsBO
        m_Global.FillAll()

        m_User = New UserSettingsBO
        m_User.FillFromXml()

    End Sub

    ''' <summary>
    ''' Replaces only m_User; m_Global keeps whatever LoadAllSettings last set, or stays Nothing if
    ''' it never ran.
    ''' </summary>
    Public Shared Sub LoadUserSettings()

        m_User = New UserSettingsBO
        m_User.FillFromXml()

    End Sub

    ' Public Properties
    Public Shared ReadOnly Property UseAccountNames() As Boolean
        Get
            ' Each getter reads the current object on every call, so values follow the most recent
            ' load without caching.
            Return m_User.UseAccountNames
        End Get
    End Property

    Public Shared ReadOnly Property BackupOnExit() As Boolean
        Get
            Return m_User.BackupOnExit
        End Get
    End Property

    Public Shared ReadOnly Property InvoiceMsgDisable() As Boolean
        Get
            Return m_User.InvoiceMsgDisable
        End Get
    End Property

    ''' <summary>
    ''' From here on the properties read m_Global, which only LoadAllSettings sets.
    ''' </summary>
    Public Shared ReadOnly Property CompanyName() As String
        Get
            Return m_Global.CompanyName
        End Get
    End Property

    Public Shared ReadOnly Property ABN() As String
        Get
            Return m_Global.ABN
        End Get
    End Property

    Public Shared ReadOnly Property ACN() As String
        Get
            Return m_Global.ACN
        End Get
    End Property

    Public Shared ReadOnly Property DefaultAccTypeExpense() As String
        Get
            Return m_Global.DefaultAccTypeExpense
        End Get
    End Property

    Public Shared ReadOnly Property DefaultAccTypeIncome() As String
        Get
            Return m_Global.DefaultAccTypeIncome
        End Get
    End Property

    Public Shared ReadOnly Property DefaultAccInvoice() As String
        Get
            Return m_Global.DefaultAccInvoice
        End Get
    End Property

    Public Shared ReadOnly Property DefaultTaxCode() As String
        Get
            Return m_Global.DefaultTaxCode
        End Get
    End Property

    Public Shared ReadOnly Property CompanyStreet() As String
        Get
            Return m_Global.CompanyStreet
        End Get
    End Property

    Public Shared ReadOnly Property CompanyCity() As String
        Get
            Return m_Global.CompanyCity
        End Get
    End Property

    Public Shared ReadOnly Property CompanyPostCode() As String
        Get
            Return m_Global.CompanyPostCode
        End Get
    End Property

    Public Shared ReadOnly Property CompanyState() As String
        Get
            Return m_Global.CompanyState
        End Get
    End Property

    Public Shared ReadOnly Property CompanyCountry() As String
        Get
            Return m_Global.CompanyCountry
        End Get
    End Property

End Class
