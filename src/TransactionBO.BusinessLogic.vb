' Holds the rules, fill queries and field-change arithmetic for transaction rows in this
' StrataFrame business object. Most fill methods build SQL text from the record-type codes in
' BusinessSettings and load the result through FillDataTable. When a field changes, the
' FieldPropertyChanged handler looks up account and tax defaults and keeps GrossAmt and TaxAmt in
' step with TaxPercent. It then splits the gross, tax and net amounts into business and private
' shares, and a guard flag controls which of its own writes are handled again. Split items are
' tied to their parent row through ParentId, which the child-row helpers query and delete by.
Imports MicroFour.StrataFrame.Business
Imports MicroFour.StrataFrame.Security
Imports FenlaBex.Base
Imports GTS.Library

Partial Public Class TransactionBO
   Inherits BusinessLayer

   ''' <summary>
   ''' Shared by every instance, so only the first read of AreCustomDescriptorsEvaluated in the
   ''' process sees False.
   ''' </summary>
   Private Shared _customDescriptorsEvaluated As Boolean
   ''' <summary>
   ''' Set while TransactionBO_FieldPropertyChanged is running. Any change event raised by its own
   ''' property writes is skipped unless the flag is cleared first.
   ''' </summary>
   Private _isHandlingFieldChange As Boolean

#Region "Validation"

   Public Event FieldPropertyChanged As TransactionBOFieldPropertyChangedEventHandler

   ''' <summary>
   ''' Wraps RaiseEvent so code elsewhere in the class can raise FieldPropertyChanged with the typed
   ''' event args.
   ''' </summary>
   Private Sub RaiseFieldPropertyChangedEvent(ByVal sender As Object, ByVal e As TransactionBOFieldChangedEventArgs)
      RaiseEvent FieldPropertyChanged(sender, e)
   End Sub

   Public Overrides Function GetFieldEnumType() As System.Type
      Return GetType(TransactionBOFieldNames)
   End Function
   ''' <summary>
   ''' Builds args typed on TransactionBOFieldNames, which is the type OnCheckFieldSecurity casts
   ''' back to.
   ''' </summary>
   Protected Overrides Function CreateNewFieldSecurityEventArgs(ByVal Field As System.Enum, ByVal CustomField As String, ByVal PermissionKey As String, ByVal Perm As MicroFour.StrataFrame.Security.PermissionInfo) As MicroFour.StrataFrame.Business.CheckFieldSecurityEventArgsBase
      Return New CheckFieldSecurityEventArgs(Of TransactionBOFieldNames)(Field, CustomField, PermissionKey, Perm)
   End Function
   ''' <summary>
   ''' The CType only succeeds for args built by CreateNewFieldSecurityEventArgs; any other args
   ''' type throws InvalidCastException.
   ''' </summary>
   Protected Overrides Sub OnCheckFieldSecurity(ByVal e As CheckFieldSecurityEventArgsBase)
      RaiseEvent CheckFieldSecurity(Me, CType(e, CheckFieldSecurityEventArgs(Of TransactionBOFieldNames)))
   End Sub

   Protected Overrides ReadOnly Property AreCustomDescriptorsEvaluated As Boolean
      Get
         ' Returns the old value and then sets the flag, so the first call reports False and every
         ' later call reports True.
         Dim retval As Boolean = _customDescriptorsEvaluated
         _customDescriptorsEvaluated = True

         Return retval
      End Get
   End Property
   Protected Overrides ReadOnly Property PropertyDescriptors As PropertyDescriptorDictionary
      Get
         Return statProperties
      End Get
   End Property

   'Turn on notification and validation for your custom fields in Partial Class TransactionBO
   Private Sub AddDataAnnotationEvents()
      ' Routes the framework's rule check and default-value events to the handlers below.
      AddHandler CheckRulesOnCurrentRow, AddressOf CheckFenlaBexRulesOnCurrentRow
      AddHandler SetDefaultValues, AddressOf TransactionBO_SetDefaultValues
   End Sub

   ''' <summary>
   ''' Rounds to cents, and a null amount or percent counts as 0. For example, 110 at 50 percent
   ''' gives 55.00.
   ''' </summary>
   Private Function CalculateBusinessAmount(ByVal amount As Double?, ByVal percent As Double?) As Double
      Return Math.Round(Common.NullSafeDouble(amount, 0) * Common.NullSafeDouble(percent, 0) / 100, 2)
   End Function

   ''' <summary>
   ''' Returns the tax contained in a tax-inclusive amount as amount / (1 + 100 / rate). For
   ''' example, 110 at rate 10 gives 110 / 11 = 10.00. A null, zero or negative rate returns 0,
   ''' which also avoids dividing by zero.
   ''' </summary>
   Private Function CalculateTax(ByVal amount As Double?, ByVal rate As Double?) As Double
      Dim retval As Double
      If Common.NullSafeDouble(rate, 0) > 0 Then
         ' Rounded to cents, so the business and private tax shares can differ from the unrounded
         ' figures by up to half a cent.
         retval = Math.Round(Common.NullSafeDouble(amount, 0) / (1 + 100 / Common.NullSafeDouble(rate, 0)), 2)
      Else
         retval = 0
      End If
      Return retval
   End Function

   Private Function CalculateAmountAtRate(ByVal amount As Double?, ByVal rate As Double?) As Double
      ' Gives the plain percentage of the amount without rounding. For example, 200 at 10 gives
      ' 20.
      Return Common.NullSafeDouble(amount, 0) * Common.NullSafeDouble(rate, 0) / 100
   End Function

   ''' <summary>
   ''' Inverse of CalculateTax: it turns a tax amount back into the gross that contains it. For
   ''' example, tax 10 at rate 10 gives 10 * 11 = 110.
   ''' </summary>
   Private Function GetTaxInclusiveAmount(ByVal taxAmount As Double?, ByVal rate As Double?) As Double
      Dim retval As Double
      ' A null rate makes this comparison Nothing, which If treats as False. So a null, zero or
      ' negative rate leaves retval at 0.
      If rate > 0 Then
         retval = Common.NullSafeDouble(taxAmount, 0) * (1 + 100 / Common.NullSafeDouble(rate, 0))
      End If
      Return retval
   End Function

   ''' <summary>
   ''' Same formula as CalculateAmountAtRate: amount times rate over 100, with no rounding.
   ''' </summary>
   Private Function CalculatePercentage(ByVal amount As Double?, ByVal rate As Double?) As Double
      Return Common.NullSafeDouble(amount, 0) * Common.NullSafeDouble(rate, 0) / 100
   End Function

   ''' <summary>
   ''' Loads rows of the given type together with every row whose ParentId points at a row of that
   ''' type, so split items come along with their parents. An empty sort clears any earlier Sort. A
   ''' null sort throws, because its Length is read.
   ''' </summary>
   Public Sub FillByTypeIncludingSelection(Optional ByVal recordType As FenlaBexTransactionTypes = FenlaBexTransactionTypes.All, Optional ByVal sort As String = "")
      Dim tmpSQL As String = ""
      Dim recordTypeFilter As String = ""
      ' Appended straight after the closing parenthesis of the where clause. It must therefore be
      ' empty or carry its own leading space and connector.
      Dim selectionClause As String = BusinessSettings.TransactionSelectionClause

      If sort.Length > 0 Then
         Me.Sort = sort
      Else
         Me.Sort = ""
      End If

      tmpSQL = "select  RecordType ,TransactionID ,ParentId ,Capital ,Export ,TransactionDate ,AccountGroup ,AccountCode ,TransactionDesc ,Ref ,InvoiceNumber ,InvoiceDate ,CustomerID ,CustomerName ,ContactName ,ContactTitle ,Address ,City ,State ,PostCode ,GrossAmt ,BusinessPercent ,GrossAmtBusiness ,GrossAmtPrivate ,TaxCode ,TaxPercent ,TaxAmt ,TaxAmtBusiness ,TaxAmtPrivate ,Notes ,ItemCode ,InsUser ,InsDate ,UpdUser ,UpdDate from TransactionBO "

      If recordType <> FenlaBexTransactionTypes.All Then

         Select Case recordType
            Case FenlaBexTransactionTypes.Expense
               recordTypeFilter = Common.dquote(BusinessSettings.RecordCodeExpense)
            Case FenlaBexTransactionTypes.Income
               recordTypeFilter = Common.dquote(BusinessSettings.RecordCodeIncome)
            Case FenlaBexTransactionTypes.UnpaidInvoice
               recordTypeFilter = Common.dquote(BusinessSettings.RecordCodeIncomePending)
         End Select

         ' Produces a fragment such as " RecordType = " followed by the dquote-wrapped code. The
         ' same fragment is reused inside the subquery below.
         recordTypeFilter = " " & TransactionBOFieldNames.RecordType.ToString & " = " & recordTypeFilter
      Else
         ' Always true, so All gives every type.
         recordTypeFilter = " 1 = 1"
      End If

      ' The subquery collects the TransactionIDs of matching rows from MemberTableName, and the
      ' outer test then also accepts children of those parents.
      tmpSQL &= "where (" & recordTypeFilter & " or " & TransactionBOFieldNames.ParentId.ToString & " in (select distinct " & TransactionBOFieldNames.TransactionID.ToString & " from " & Me.MemberTableName & " where " & recordTypeFilter & "))"

      tmpSQL &= selectionClause

      Try
         Me.FillDataTable(tmpSQL)
      Catch ex As Exception
         ' Rethrows unchanged, so any failure from FillDataTable reaches the caller.
         Throw
      End Try

   End Sub

   ''' <summary>
   ''' Fills a single column named TransactionDate holding the latest date for the given type. No
   ''' selection clause is added here.
   ''' </summary>
   Public Sub FillByMaxTransactionDate(ByVal recordType As FenlaBexTransactionTypes)

      Dim tmpSQL As String = "select max(" & TransactionBOFieldNames.TransactionDate.ToString & ") as TransactionDate from TransactionBO "
      Dim criteria As String = "where "

      Select Case recordType
         Case FenlaBexTransactionTypes.Expense
            criteria &= TransactionBOFieldNames.RecordType.ToString & " = " & Common.dquote(BusinessSettings.RecordCodeExpense)
         Case FenlaBexTransactionTypes.Income
            criteria &= TransactionBOFieldNames.RecordType.ToString & " = " & Common.dquote(BusinessSettings.RecordCodeIncome)
         Case FenlaBexTransactionTypes.UnpaidInvoice
            criteria &= TransactionBOFieldNames.RecordType.ToString & " = " & Common.dquote(BusinessSettings.RecordCodeIncomePending)
         Case Else
            ' A comparison with null is never true in SQL, so no row qualifies for All or any type
            ' not listed above.
            criteria &= " TransactionDate > null" 'force empty dataset.
      End Select

      tmpSQL &= criteria
      Me.FillDataTable(tmpSQL)
   End Sub

   ''' <summary>
   ''' A null id selects top-level rows, whose ParentId is null. Otherwise it selects the items
   ''' whose ParentId equals the given id. Only the condition text is passed to FillDataTable, not a
   ''' full select statement.
   ''' </summary>
   Public Sub FillByRecordParentId(ByVal transactionID As Integer?)
      Dim criteria As String = ""

      'apply specific criteria
      If transactionID Is Nothing Then
         criteria = " " & TransactionBOFieldNames.ParentId.ToString & " is null "
      Else
         criteria = " " & TransactionBOFieldNames.ParentId.ToString & " = " & transactionID.ToString
      End If

      Me.FillDataTable(criteria)
   End Sub

   ''' <summary>
   ''' Same column list and selection clause as FillByTypeIncludingSelection, but it does not add
   ''' child rows. All falls to Case Else here and yields no rows.
   ''' </summary>
   Public Sub FillByRecordType(ByVal recordType As FenlaBexTransactionTypes, Optional ByVal sort As String = "")
      Dim tmpSQL As String = "select  RecordType ,TransactionID ,ParentId ,Capital ,Export ,TransactionDate ,AccountGroup ,AccountCode ,TransactionDesc ,Ref ,InvoiceNumber ,InvoiceDate ,CustomerID ,CustomerName ,ContactName ,ContactTitle ,Address ,City ,State ,PostCode ,GrossAmt ,BusinessPercent ,GrossAmtBusiness ,GrossAmtPrivate ,TaxCode ,TaxPercent ,TaxAmt ,TaxAmtBusiness ,TaxAmtPrivate ,Notes ,ItemCode ,InsUser ,InsDate ,UpdUser ,UpdDate from TransactionBO "
      Dim tmpCriteria As String = "where "
      Dim selectionClause As String = BusinessSettings.TransactionSelectionClause

      If sort.Length > 0 Then
         Me.Sort = sort
      Else
         Me.Sort = ""
      End If

      Select Case recordType
         Case FenlaBexTransactionTypes.Expense
            tmpCriteria &= TransactionBOFieldNames.RecordType.ToString & " = " & Common.dquote(BusinessSettings.RecordCodeExpense)
         Case FenlaBexTransactionTypes.Income
            tmpCriteria &= TransactionBOFieldNames.RecordType.ToString & " = " & Common.dquote(BusinessSettings.RecordCodeIncome)
         Case FenlaBexTransactionTypes.UnpaidInvoice
            tmpCriteria &= TransactionBOFieldNames.RecordType.ToString & " = " & Common.dquote(BusinessSettings.RecordCodeIncomePending)
         Case Else
            tmpCriteria &= " TransactionDate > null" 'force empty dataset.
      End Select

      tmpSQL &= tmpCriteria & selectionClause
      Me.FillDataTable(tmpSQL)
   End Sub

   ''' <summary>
   ''' Each failing check adds a broken rule keyed to its field, so several rules can be reported
   ''' for one row.
   ''' </summary>
   Private Sub CheckFenlaBexRulesOnCurrentRow(ByVal e As MicroFour.StrataFrame.Business.CheckRulesEventArgs)
      'Add your rules here
      If TransactionDate = #1/1/1800# Then
         ' Rejects the fixed sentinel date literal in the test above. Every other date passes.
         AddBrokenRuleByKey(TransactionBOFieldNames.TransactionDate, "Invalid Date Entered")
      End If

      If InvalidTaxAmountForZeroRate() Then
         ' Only a positive tax amount with a zero rate fails; a negative amount with a zero rate
         ' passes.
         AddBrokenRuleByKey(TransactionBOFieldNames.TaxAmt, "Invalid Tax amount. Amount must be zero if tax rate is zero.")
      End If

      If BusinessPercent > 100 Then
         AddBrokenRuleByKey(TransactionBOFieldNames.BusinessPercent, "BusinessPercent")
      End If

      ' GrossAmt must lie within the inclusive range from MinimumAmount to MaximumAmount in
      ' BusinessSettings, and both bounds report the same message.
      If (GrossAmt > BusinessSettings.MaximumAmount) Then
         AddBrokenRuleByKey(TransactionBOFieldNames.GrossAmt, "Amount out of tolerance.")
      End If

      If (GrossAmt < BusinessSettings.MinimumAmount) Then
         AddBrokenRuleByKey(TransactionBOFieldNames.GrossAmt, "Amount out of tolerance.")
      End If

   End Sub

   Private Sub TransactionBO_BeforeAddNew(ByVal e As MicroFour.StrataFrame.Business.BeforeAddNewEventArgs) Handles Me.BeforeAddNew
   End Sub

   ''' <summary>
   ''' Leaves the amounts, tax fields, RecordType, TransactionDate and account fields unset, and
   ''' starts the business share at 100 percent.
   ''' </summary>
   Private Sub TransactionBO_SetDefaultValues() Handles Me.SetDefaultValues

      Me.Capital = False
      Me.Export = False
      Me.TransactionDesc = Nothing
      Me.InvoiceNumber = Nothing
      Me.InvoiceDate = Nothing
      Me.Address = Nothing
      Me.BusinessPercent = 100
      Me.City = Nothing
      Me.ContactName = Nothing
      Me.ContactTitle = Nothing
      Me.CustomerName = Nothing
      Me.CustomerID = Nothing
      Me.ItemCode = Nothing
      Me.Notes = Nothing
      Me.ParentId = Nothing
      Me.PostCode = Nothing
      Me.Notes = Nothing
      Me.Ref = Nothing
      Me.State = Nothing

      ' Records local time and the operating system login name as the creator, and leaves the
      ' update audit fields empty.
      Me.InsDate = Now
      Me.InsUser = Environment.UserName
      Me.UpdUser = String.Empty
      Me.UpdDate = Nothing
   End Sub

   Public Function InvalidTaxAmountForZeroRate() As Boolean
      Dim retval As Boolean

      ' And evaluates both operands, so TaxAmt is read even when the rate is not zero.
      If Me.TaxPercent = 0 And Me.TaxAmt > 0 Then
         retval = True
      End If

      Return retval
   End Function

   ''' <summary>
   ''' Recalculates dependent fields after a user edit. The guard makes writes done through
   ''' properties inside this handler skip a second pass, unless the guard is cleared just before
   ''' the write.
   ''' </summary>
   Private Sub TransactionBO_FieldPropertyChanged(ByVal sender As Object, ByVal e As FenlaBex.Business.TransactionBO.TransactionBOFieldChangedEventArgs) Handles Me.FieldPropertyChanged
      Dim recalcTax As Boolean = False
      If Not _isHandlingFieldChange Then
         _isHandlingFieldChange = True
         Select Case e.FieldChanged
            Case TransactionBOFieldNames.AccountCode

               ' The split account code is matched without regard to case, as in IsSplit.
               If String.Compare(Me.AccountCode, BusinessSettings.SplitTransactionCode, True) = 0 Then
                  'Set initial values for split transaction.
                  CurrentRow.Item("TaxCode") = BusinessSettings.ExclusionTaxCode
                  CurrentRow.Item("TaxPercent") = 0
                  CurrentRow.Item("BusinessPercent") = 0
                  CurrentRow.Item("GrossAmtBusiness") = 0
                  CurrentRow.Item("GrossAmtBusiness") = 0
                  CurrentRow.Item("TaxAmtBusiness") = 0
                  CurrentRow.Item("NetAmtBusiness") = 0
                  CurrentRow.Item("GrossAmtPrivate") = 0
                  CurrentRow.Item("TaxAmtPrivate") = 0
                  CurrentRow.Item("NetAmtPrivate") = 0
                  CurrentRow.Item("TaxAmt") = 0

               Else 'Not a split transaction.
                  'Set the business percent to the default account value.
                  Me.BusinessPercent = 0
                  If Me.AccountGroup.Length > 0 Then
                     ' The account list is loaded once and kept for later edits, and it is
                     ' reloaded only when missing or empty.
                     If IsNothing(_accountCodes) OrElse _accountCodes.Count = 0 Then
                        _accountCodes = New AccountBO
                        _accountCodes.FillAll(False)
                     End If
                     ' In VB, Dim keys(1) makes two slots: the account group and the account code,
                     ' which together form the composite key.
                     Dim keys(1) As String
                     keys(0) = Me.AccountGroup
                     keys(1) = Me.AccountCode

                     If _accountCodes.SeekToPrimaryKey(keys) Then
                        ' The guard is cleared so that, if the assignment raises
                        ' FieldPropertyChanged, the nested pass runs the BusinessPercent case and
                        ' recomputes the split.
                        _isHandlingFieldChange = False
                        Me.BusinessPercent = _accountCodes.DefaultBusinessPercent
                     End If

                  End If

               End If

            Case TransactionBOFieldNames.TaxCode
               'Set the tax percent to the value from the code table.
               If IsNothing(_taxCodes) OrElse _taxCodes.Count = 0 Then
                  _taxCodes = New TaxCodeBO
                  _taxCodes.FillAll()
               End If
               If _taxCodes.SeekToPrimaryKey(Me.TaxCode) Then
                  ' The guard is cleared so that, if the TaxPercent write raises the event, the
                  ' nested pass recomputes TaxAmt and the split. An unknown code leaves TaxPercent
                  ' unchanged.
                  _isHandlingFieldChange = False
                  Me.TaxPercent = _taxCodes.TaxPercent
               End If

            Case TransactionBOFieldNames.GrossAmt, _
                 TransactionBOFieldNames.TaxPercent

               ' Written while the guard is on, so this does not trigger the TaxAmt case, which
               ' would otherwise derive GrossAmt back from TaxAmt.
               Me.TaxAmt = CalculateTax(Me.GrossAmt, Me.TaxPercent)
               recalcTax = True

            Case TransactionBOFieldNames.TaxAmt
               If Common.NullSafeDouble(Me.TaxPercent, 0) > 0 Then
                  ' With a positive rate, the gross is rebuilt from the tax. For example, tax 10
                  ' at rate 10 gives 110.
                  Me.GrossAmt = GetTaxInclusiveAmount(Me.TaxAmt, Me.TaxPercent)
               Else
                  ' With no usable rate, the tax amount stays as entered and a null rate is stored
                  ' as 0. The rule check then rejects any positive TaxAmt.
                  CurrentRow.Item("TaxPercent") = 0
               End If
               recalcTax = True

            Case TransactionBOFieldNames.BusinessPercent

               recalcTax = True

            ' Direct edits to either share are not carried anywhere else, and the next
            ' recalculation overwrites them.
            Case TransactionBOFieldNames.GrossAmtBusiness

            Case TransactionBOFieldNames.GrossAmtPrivate

         End Select

         If recalcTax Then
            Dim grossAmount As Double = Common.NullSafeDouble(Me.GrossAmt, 0)
            Dim rate As Double = Common.NullSafeDouble(Me.TaxPercent, 0)
            Dim businessPrc As Double = Common.NullSafeDouble(Me.BusinessPercent, 0)
            ' Income is always treated as 100 percent business. For example, gross 110 at rate 10
            ' gives a business share of 110, business tax 10 and a private share of 0.
            If RecordType = BusinessSettings.RecordCodeIncome Then
               businessPrc = 100
            End If

            Dim txBusiness As Double = Common.NullSafeDouble(Me.GrossAmtBusiness, 0)
            Dim txBusinessTax As Double = Common.NullSafeDouble(Me.TaxAmtBusiness, 0)
            Dim txTaxAmt As Double = Common.NullSafeDouble(TaxAmt, 0)

            Dim txPrivate As Double = Common.NullSafeDouble(Me.GrossAmtPrivate, 0)
            Dim txPrivateTax As Double = Common.NullSafeDouble(Me.TaxAmtPrivate, 0)

            ' Worked example: gross 110, rate 10, business 50 percent, and TaxAmt 10 from
            ' CalculateTax. Business share = 55.00, private share = 55, business tax = 5.00,
            ' private tax = 10 - 5 = 5, NetAmtBusiness = 50, NetAmtPrivate = 50 and NetAmt = 100.
            txBusiness = CalculateBusinessAmount(grossAmount, businessPrc)
            txPrivate = grossAmount - txBusiness

            txBusinessTax = CalculateTax(txBusiness, rate)
            ' Private tax is the remainder of the total, so the two tax shares always add up
            ' exactly to TaxAmt even after rounding.
            txPrivateTax = txTaxAmt - txBusinessTax

            ' Stored through CurrentRow, so these derived columns are set without going through
            ' their properties.
            CurrentRow.Item("GrossAmtBusiness") = txBusiness
            CurrentRow.Item("GrossAmtPrivate") = txPrivate
            CurrentRow.Item("TaxAmtBusiness") = txBusinessTax
            CurrentRow.Item("TaxAmtPrivate") = txPrivateTax
            CurrentRow.Item("NetAmtBusiness") = (txBusiness - txBusinessTax)
            CurrentRow.Item("NetAmtPrivate") = (txPrivate - txPrivateTax)
            CurrentRow.Item("NetAmt") = grossAmount - txTaxAmt

         End If

         ' Cleared at the end so the next user edit is handled.
         _isHandlingFieldChange = False
      End If
   End Sub

   Private Sub TransactionBO_BeforeEndEdit()

   End Sub

   Private Sub TransactionBO_BeforeSave(ByVal e As MicroFour.StrataFrame.Data.BeforeSaveUndoEventArgs) Handles Me.BeforeSave
      ' Only reads Count into a local, so saving goes ahead unchanged.
      Dim Count As Integer = Me.Count

   End Sub

   ''' <summary>
   ''' Returns False without querying when this object holds no rows. Otherwise it fills a temporary
   ''' TransactionBO with the children of pk and disposes of it afterwards.
   ''' </summary>
   Public Function HasChildren(ByVal pk As Integer) As Boolean
      Dim retval As Boolean
      If Me.Count > 0 Then
         Dim t As New TransactionBO
         t.FillByRecordParentId(pk)
         If t.Count > 0 Then
            retval = True
         End If
         t.Dispose()
      End If
      Return retval
   End Function
   Public Function HasChildren() As Boolean
      Dim retval As Boolean
      If Me.Count > 0 Then
         Dim t As New TransactionBO
         ' Uses the current row's TransactionID as the parent key.
         t.FillByRecordParentId(Me.TransactionID)
         If t.Count > 0 Then
            retval = True
         End If
         t.Dispose()
      End If
      Return retval
   End Function

   Public Function IsSplit() As Boolean
      ' True for the parent of a split, identified by the split account code compared without
      ' regard to case.
      Return String.Compare(AccountCode, BusinessSettings.SplitTransactionCode, True) = 0
   End Function

   Public Function IsSplitItem() As Boolean
      ' A null or zero ParentId marks a top-level row, and any other value marks an item of a
      ' split.
      Return Common.NullSafeInteger(Me.ParentId, 0) <> 0
   End Function

   ''' <summary>
   ''' Deletes the child rows of the current transaction with one SQL statement run directly by
   ''' ExecuteNonQuery. It returns True when there were no children or at least one row was deleted.
   ''' DeleteChildrenConfirmed is not checked here.
   ''' </summary>
   Public Function DeleteChildren() As Boolean
      Dim retval As Boolean
      If Me.HasChildren(Me.TransactionID) Then
         Dim parms As String = TransactionBOFieldNames.ParentId.ToString & " = " & TransactionID
         Dim sqlDelete As String = "Delete from TransactionBo where " & parms

         If Me.ExecuteNonQuery(sqlDelete) > 0 Then
            retval = True
         End If
      Else
         retval = True
      End If

      Return retval
   End Function

   Private Sub TransactionBO_BeforeDelete(ByVal e As MicroFour.StrataFrame.Business.BeforeDeleteEventArgs) Handles Me.BeforeDelete
   End Sub

   Private Sub TransactionBO_AfterDelete(ByVal e As MicroFour.StrataFrame.Business.AfterDeleteEventArgs) Handles Me.AfterDelete
      ' Resets the confirmation after each delete, so a confirmation given before a delete is
      ' cleared once that delete completes.
      _deleteChildrenConfirmed = False
   End Sub

   Public Property DeleteChildrenConfirmed() As Boolean
      Get
         Return _deleteChildrenConfirmed
      End Get
      Set(ByVal Value As Boolean)
         _deleteChildrenConfirmed = Value
      End Set
   End Property

#End Region 'Validation

   ''' <summary>
   ''' Carries the changed field as a TransactionBOFieldNames value for FieldPropertyChanged
   ''' handlers.
   ''' </summary>
   Public Class TransactionBOFieldChangedEventArgs
      Inherits MicroFour.StrataFrame.Business.FieldPropertyChangedEventArgs

      Public Sub New(ByVal FieldProperty As TransactionBOFieldNames)
         MyBase.New(FieldProperty)
      End Sub

      Public ReadOnly Property FieldChanged() As TransactionBOFieldNames
         Get
            ' Converts the base class's untyped Field back to the enum through its integer value.
            Return CType(CInt(MyBase.Field), TransactionBOFieldNames)
         End Get
      End Property
   End Class

   Partial Private Class FieldDescriptor
      Inherits MicroFour.StrataFrame.Business.FieldPropertyDescriptor(Of TransactionBOFieldNames)

      Private Shared _businessObjectType As System.Type = GetType(TransactionBO)

      ''' <summary>
      ''' Passes the field and its property type to the generic StrataFrame descriptor base.
      ''' </summary>
      Public Sub New(ByVal field As TransactionBOFieldNames, ByVal propertyType As System.Type)
         MyBase.New(field, propertyType)
      End Sub
   End Class

End Class
