' Gives TransactionBO its field-name and transaction-type enums, two event delegate types, and a
' property descriptor that reads and writes the object's typed properties by field name. Binding
' code works with a FieldDescriptor whose Field value chooses a branch in GetValue or SetValue.
' That branch reads the matching property, or converts the boxed value and assigns it. Seven
' amount fields can be read but are skipped on write. CUSTOM_FIELD has no branch, so either call
' throws for it. The Shared componentTypeValue is the one value every descriptor instance reports
' as its ComponentType.
Imports GTS.Library
Imports GTS.Library.Common
Imports MicroFour.StrataFrame.Business
Imports MicroFour.StrataFrame.Configuration

Partial Public Class TransactionBO
    Inherits BusinessLayer

#Region " Enums "

    ''' <summary>
    ''' All is declared first, so it has the underlying value 0 and is what an unassigned variable
    ''' of this type holds. The other three members follow as 1, 2 and 3.
    ''' </summary>
    Enum FenlaBexTransactionTypes
        All
        Expense
        Income
        UnpaidInvoice
    End Enum

    ''' <summary>
    ''' Members take values from 0 in declaration order, so adding one in the middle shifts the
    ''' value of every later member. Each member except CUSTOM_FIELD has a matching Case in
    ''' GetValue, and a new field needs a Case in both GetValue and SetValue or the descriptor will
    ''' throw for it.
    ''' </summary>
    Public Enum TransactionBOFieldNames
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

        ''' <summary>
        ''' No Case in GetValue or SetValue handles this member, so a FieldDescriptor built for it
        ''' reaches Case Else and throws BusinessLayerException on every read or write.
        ''' </summary>
        CUSTOM_FIELD
    End Enum

#End Region

#Region " Events "

    ''' <summary>
    ''' Handlers receive a TransactionBOFieldChangedEventArgs, which carries the details of a single
    ''' field change.
    ''' </summary>
    Public Delegate Sub TransactionBOFieldPropertyChangedEventHandler( _
            sender As Object, e As TransactionBOFieldChangedEventArgs)

    ''' <summary>
    ''' The event args are the generic CheckFieldSecurityEventArgs closed over
    ''' TransactionBOFieldNames, so a handler learns which field is being checked in enum form
    ''' rather than as a string.
    ''' </summary>
    Public Delegate Sub CheckFieldSecurityEventHandler( _
            sender As Object, _
            e As CheckFieldSecurityEventArgs(Of TransactionBOFieldNames))

#End Region

#Region " Property Descriptor Class "

    Partial Private Class FieldDescriptor
        Inherits FieldPropertyDescriptor(Of TransactionBOFieldNames)

        ''' <summary>
        ''' Shared, so all FieldDescriptor instances see one value. ComponentType returns it
        ''' unchanged.
        ''' </summary>
        Private Shared componentTypeValue As System.Type

        ''' <summary>
        ''' Uses DirectCast, so a component that is not a TransactionBO throws InvalidCastException.
        ''' A component of Nothing casts without error but then throws NullReferenceException on the
        ''' first property access. The property value comes back boxed as Object.
        ''' </summary>
        Public Overrides Function GetValue( _
            component As Object) As Object

            Dim retVal As Object
            Dim myComponent As TransactionBO = _
                DirectCast(component, TransactionBO)

            ' Field comes from the FieldPropertyDescriptor base and is fixed for each descriptor
            ' instance, so one instance always reads the same property.
            Select Case Field
                Case TransactionBOFieldNames.TransactionID
                    retVal = myComponent.TransactionID

                Case TransactionBOFieldNames.ParentId
                    retVal = myComponent.ParentId

                Case TransactionBOFieldNames.RecordType
                    retVal = myComponent.RecordType

                Case TransactionBOFieldNames.TransactionDate
                    retVal = myComponent.TransactionDate

                Case TransactionBOFieldNames.AccountGroup
                    retVal = myComponent.AccountGroup

                Case TransactionBOFieldNames.AccountCode
                    retVal = myComponent.AccountCode

                Case TransactionBOFieldNames.TransactionDesc
                    retVal = myComponent.TransactionDesc

                Case TransactionBOFieldNames.Ref
                    retVal = myComponent.Ref

                Case TransactionBOFieldNames.InvoiceNumber
                    retVal = myComponent.InvoiceNumber

                Case TransactionBOFieldNames.InvoiceDate
                    retVal = myComponent.InvoiceDate

                Case TransactionBOFieldNames.CustomerID
                    retVal = myComponent.CustomerID

                Case TransactionBOFieldNames.CustomerName
                    retVal = myComponent.CustomerName

                Case TransactionBOFieldNames.ContactName
                    retVal = myComponent.ContactName

                Case TransactionBOFieldNames.ContactTitle
                    retVal = myComponent.ContactTitle

                Case TransactionBOFieldNames.Address
                    retVal = myComponent.Address

                Case TransactionBOFieldNames.City
                    retVal = myComponent.City

                Case TransactionBOFieldNames.State
                    retVal = myComponent.State

                Case TransactionBOFieldNames.PostCode
                    retVal = myComponent.PostCode

                Case TransactionBOFieldNames.Capital
                    retVal = myComponent.Capital

                Case TransactionBOFieldNames.Export
                    retVal = myComponent.Export

                Case TransactionBOFieldNames.SplitTotalAmt
                    retVal = myComponent.SplitTotalAmt

                Case TransactionBOFieldNames.GrossAmt
                    retVal = myComponent.GrossAmt

                Case TransactionBOFieldNames.GrossAmtBusiness
                    retVal = myComponent.GrossAmtBusiness

                Case TransactionBOFieldNames.GrossAmtPrivate
                    retVal = myComponent.GrossAmtPrivate

                Case TransactionBOFieldNames.BusinessPercent
                    retVal = myComponent.BusinessPercent

                Case TransactionBOFieldNames.TaxCode
                    retVal = myComponent.TaxCode

                Case TransactionBOFieldNames.TaxPercent
                    retVal = myComponent.TaxPercent

                Case TransactionBOFieldNames.TaxAmt
                    retVal = myComponent.TaxAmt

                Case TransactionBOFieldNames.TaxAmtPrivate
                    retVal = myComponent.TaxAmtPrivate

                Case TransactionBOFieldNames.TaxAmtBusiness
                    retVal = myComponent.TaxAmtBusiness

                Case TransactionBOFieldNames.NetAmtPrivate
                    retVal = myComponent.NetAmtPrivate

                Case TransactionBOFieldNames.NetAmtBusiness
                    retVal = myComponent.NetAmtBusiness

                Case TransactionBOFieldNames.NetAmt
                    retVal = myComponent.NetAmt

                Case TransactionBOFieldNames.Notes
                    retVal = myComponent.Notes

                Case TransactionBOFieldNames.ItemCode
                    retVal = myComponent.ItemCode

                Case TransactionBOFieldNames.Qty
                    retVal = myComponent.Qty

                Case TransactionBOFieldNames.UnitPrice
                    retVal = myComponent.UnitPrice

                Case TransactionBOFieldNames.InsUser
                    retVal = myComponent.InsUser

                Case TransactionBOFieldNames.InsDate
                    retVal = myComponent.InsDate

                Case TransactionBOFieldNames.UpdUser
                    retVal = myComponent.UpdUser

                Case TransactionBOFieldNames.UpdDate
                    retVal = myComponent.UpdDate

                ' Reached for CUSTOM_FIELD and for any integer cast to TransactionBOFieldNames
                ' that is not a declared member.
                Case Else
                    Throw New BusinessLayerException( _
                            "Invalid field value for retrieving value!")
            End Select

            Return retVal

        End Function

        ''' <summary>
        ''' Each branch converts the boxed value with CType to the property's type, then assigns it
        ''' through the property setter. With Nothing, a Nullable target becomes empty, while Int32
        ''' becomes 0 and Boolean becomes False. Example: a boxed Double 12.5 for GrossAmt is
        ''' assigned as a Nullable(Of Double) holding 12.5.
        ''' </summary>
        Public Overrides Sub SetValue( _
            component As Object, _
            value As Object)

            Dim myComponent As TransactionBO = _
                DirectCast(component, TransactionBO)

            Select Case Field
                Case TransactionBOFieldNames.TransactionID
                    ' TransactionID takes a plain Int32, so a value of Nothing is stored as 0
                    ' rather than rejected.
                    myComponent.TransactionID = _
                            CType(value, Int32)

                Case TransactionBOFieldNames.ParentId
                    ' ParentId, CustomerID and the date and amount fields are set as Nullable, so
                    ' Nothing clears them instead of becoming 0 or a default date.
                    myComponent.ParentId = _
                            CType(value, Nullable(Of Int32))

                Case TransactionBOFieldNames.RecordType
                    myComponent.RecordType = _
                            CType(value, String)

                Case TransactionBOFieldNames.TransactionDate
                    myComponent.TransactionDate = _
                            CType(value, Nullable(Of DateTime))

                Case TransactionBOFieldNames.AccountGroup
                    myComponent.AccountGroup = _
                            CType(value, String)

                Case TransactionBOFieldNames.AccountCode
                    myComponent.AccountCode = _
                            CType(value, String)

                Case TransactionBOFieldNames.TransactionDesc
                    myComponent.TransactionDesc = _
                            CType(value, String)

                Case TransactionBOFieldNames.Ref
                    myComponent.Ref = _
                            CType(value, String)

                Case TransactionBOFieldNames.InvoiceNumber
                    myComponent.InvoiceNumber = _
                            CType(value, String)

                Case TransactionBOFieldNames.InvoiceDate
                    myComponent.InvoiceDate = _
                            CType(value, Nullable(Of DateTime))

                Case TransactionBOFieldNames.CustomerID
                    myComponent.CustomerID = _
                            CType(value, Nullable(Of Int32))

                Case TransactionBOFieldNames.CustomerName
                    myComponent.CustomerName = _
                            CType(value, String)

                Case TransactionBOFieldNames.ContactName
                    myComponent.ContactName = _
                            CType(value, String)

                Case TransactionBOFieldNames.ContactTitle
                    myComponent.ContactTitle = _
                            CType(value, String)

                Case TransactionBOFieldNames.Address
                    myComponent.Address = _
                            CType(value, String)

                Case TransactionBOFieldNames.City
                    myComponent.City = _
                            CType(value, String)

                Case TransactionBOFieldNames.State
                    myComponent.State = _
                            CType(value, String)

                Case TransactionBOFieldNames.PostCode
                    myComponent.PostCode = _
                            CType(value, String)

                Case TransactionBOFieldNames.Capital
                    ' Capital and Export are plain Boolean, so Nothing sets them to False.
                    myComponent.Capital = _
                            CType(value, Boolean)

                Case TransactionBOFieldNames.Export
                    myComponent.Export = _
                            CType(value, Boolean)

                Case TransactionBOFieldNames.SplitTotalAmt
                    ' Each Double-based amount uses the same nullable conversion. A boxed Double
                    ' or Nothing passes through directly, while a boxed value of another type must
                    ' be convertible by CType or the call throws.
                    myComponent.SplitTotalAmt = _
                            CType(value, Nullable(Of Double))

                Case TransactionBOFieldNames.GrossAmt
                    myComponent.GrossAmt = _
                            CType(value, Nullable(Of Double))

                Case TransactionBOFieldNames.BusinessPercent
                    myComponent.BusinessPercent = _
                            CType(value, Nullable(Of Double))

                Case TransactionBOFieldNames.TaxCode
                    myComponent.TaxCode = _
                            CType(value, String)

                Case TransactionBOFieldNames.TaxPercent
                    myComponent.TaxPercent = _
                            CType(value, Nullable(Of Double))

                Case TransactionBOFieldNames.TaxAmt
                    myComponent.TaxAmt = _
                            CType(value, Nullable(Of Double))

                Case TransactionBOFieldNames.Notes
                    myComponent.Notes = _
                            CType(value, String)

                Case TransactionBOFieldNames.ItemCode
                    myComponent.ItemCode = _
                            CType(value, String)

                Case TransactionBOFieldNames.Qty
                    myComponent.Qty = _
                            CType(value, Nullable(Of Double))

                Case TransactionBOFieldNames.UnitPrice
                    myComponent.UnitPrice = _
                            CType(value, Nullable(Of Double))

                Case TransactionBOFieldNames.InsUser
                    myComponent.InsUser = _
                            CType(value, String)

                Case TransactionBOFieldNames.InsDate
                    myComponent.InsDate = _
                            CType(value, Nullable(Of DateTime))

                Case TransactionBOFieldNames.UpdUser
                    myComponent.UpdUser = _
                            CType(value, String)

                Case TransactionBOFieldNames.UpdDate
                    myComponent.UpdDate = _
                            CType(value, Nullable(Of DateTime))

                ' Writes to these seven fields are dropped without an error, so a bound control
                ' can edit them but nothing is stored. GetValue still returns their current
                ' values, so they act as read-only through this descriptor.
                Case TransactionBOFieldNames.GrossAmtBusiness, TransactionBOFieldNames.GrossAmtPrivate,
                        TransactionBOFieldNames.TaxAmtPrivate, TransactionBOFieldNames.TaxAmtBusiness,
                        TransactionBOFieldNames.NetAmtPrivate, TransactionBOFieldNames.NetAmtBusiness,
                        TransactionBOFieldNames.NetAmt
                                       ' Ignore these fields

                Case Else
                    ' Reached for CUSTOM_FIELD and for undeclared enum values, the same cases that
                    ' throw in GetValue.
                    Throw New BusinessLayerException( _
                            "Invalid field value for retrieving value!")
            End Select

        End Sub

        ''' <summary>
        ''' Returns whatever the Shared componentTypeValue holds at the time of the call, so every
        ''' FieldDescriptor reports the same type.
        ''' </summary>
        Public Overrides ReadOnly Property ComponentType As System.Type
            Get
                Return componentTypeValue
            End Get
        End Property
    End Class

#End Region

End Class
