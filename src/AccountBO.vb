' AccountBO is a StrataFrame business object over the Account table. Its fill methods build a
' SqlCommand from Common.QUERY_ACCOUNT plus parameterised AND clauses and an optional ORDER BY,
' then hand it to FillDataTable. The account group filter comes from the AccountTypes enum, and
' BusinessSettings supplies the split-transaction code, which is filtered out by default. Other
' methods seed split-code rows and copy business percentages from income accounts to expense
' accounts. Handlers wired in InitializeClass set default values on new rows and stamp the update
' user and time before saves.
Imports GTS.Library
Imports System.Data.SqlClient


Partial Public Class AccountBO
    Inherits MicroFour.StrataFrame.Business.BusinessLayer
    ''' <summary>
    ''' Hooks the rule-check, default-value and before-save events so that every new row and every
    ''' save passes through the handlers below.
    ''' </summary>
    Private Sub InitializeClass()
        AddHandler CheckRulesOnCurrentRow, AddressOf AccountBO_CheckRulesOnCurrentRow
        AddHandler SetDefaultValues, AddressOf AccountBO_SetDefaultValues
        AddHandler BeforeSave, AddressOf AccountBO_BeforeSaveUndo
    End Sub

    ''' <summary>
    ''' AccountGroup is stored as text, so these values are used as their digit strings. For
    ''' example, ExpensePrimaryProd becomes "3".
    ''' </summary>
    Public Enum AccountTypes
        IncomePrimaryProd = 1
        IncomeNonPrimaryProd = 2
        ExpensePrimaryProd = 3
        ExpenseNonPrimaryProd = 4
        Asset = 5
        Liabiity = 6
    End Enum
    ''' <summary>
    ''' Fill the datable with accounts 
    ''' </summary>
    ''' <param name="accountGroup"></param>
    ''' <param name="sortField"></param>
    ''' <remarks></remarks>
    Public Sub FillByAccountGroupSort(ByVal accountGroup As AccountTypes, ByVal sortField As String, Optional ByVal excludeSplit As Boolean = True)
        ' Converts the enum to its integer and then to a string, so Asset is passed on as "5". All
        ' overloads end in the string version.
        FillByAccountGroupSort(CInt(accountGroup).ToString, sortField, excludeSplit)
    End Sub
    Public Sub FillByAccountGroupSort(ByVal accountGroup As Integer, ByVal sortField As String, Optional ByVal excludeSplit As Boolean = True)
        FillByAccountGroupSort(accountGroup.ToString, sortField, excludeSplit)

    End Sub
    Public Sub FillByAccountGroupSort(ByVal accountGroup As String, Optional ByVal sortField As String = "AccountCode", Optional ByVal excludeSplit As Boolean = True)

        Dim cmd As New SqlCommand()
        Dim strSql As String = Common.QUERY_ACCOUNT
        ' The appended clauses begin with AND and use the alias g, so they depend on QUERY_ACCOUNT
        ' already containing a WHERE clause over that alias.
        Dim sqlWhere As String = " AND g.AccountGroup = @AccountGroup"
        cmd.Parameters.AddWithValue("@AccountGroup", If(accountGroup, String.Empty))

        Dim sort As String = ""
        If excludeSplit Then
            sqlWhere += " AND g.AccountCode <> @SplitCode"
            cmd.Parameters.AddWithValue("@SplitCode", If(BusinessSettings.SplitTransactionCode, String.Empty))
        End If

        ' The sort field is inserted as raw SQL text rather than as a parameter, so it must be a
        ' valid column expression. An empty string leaves the result unordered.
        If sortField.Length > 0 Then
            sort = " ORDER BY " & sortField
        End If

        strSql += sqlWhere
        If sort.Length > 0 Then
            strSql += sort
        End If

        cmd.CommandText = strSql
        FillDataTable(cmd)
    End Sub
    ''' <summary>
    ''' Fill the data table with all accounts
    ''' </summary>
    ''' <param name="includeSplitCode">includeSplitCode = true will include split code in query</param>
    ''' <remarks></remarks>
    Public Sub FillAll(Optional ByVal includeSplitCode As Boolean = False)

        ' Sorts by the first primary key field.
        Dim sortField = PrimaryKeyFields.GetValue(0)
        Dim excludeSplitCode = Not includeSplitCode

        Dim cmd As New SqlCommand()
        Dim sql As String = Common.QUERY_ACCOUNT
        Dim sqlWhere As String = ""
        Dim sort As String = ""
        If sortField.Length > 0 Then
            If 1 = 0 Then
            Else
                ' Home made query not null.
                sort = " ORDER BY " & sortField
            End If
        End If

        ' The split code is left out unless the caller passes includeSplitCode = True.
        If excludeSplitCode Then
            sqlWhere &= " AND g.AccountCode <> @SplitCode"
            cmd.Parameters.AddWithValue("@SplitCode", If(BusinessSettings.SplitTransactionCode, String.Empty))
        End If

        If sqlWhere.Length > 0 Then
            sql &= sqlWhere
        End If
        If sort.Length > 0 Then
            sql &= sort
        End If
        cmd.CommandText = sql
        FillDataTable(cmd)
    End Sub
    ''' <summary>
    ''' Add split code (03 and 04 code)
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub AddSplitCodes()

        ' Builds a two-element key of group then code, matching the order GetByPrimaryKey expects
        ' here.
        Dim pk(1) As Object
        pk(0) = CInt(AccountTypes.ExpensePrimaryProd)
        pk(1) = BusinessSettings.SplitTransactionCode

        ' A row is inserted only when the key is missing, so repeated calls create no duplicates.
        If Me.GetByPrimaryKey(pk).Rows.Count = 0 Then
            Me.NewRow()
            Me.AccountGroup = pk(0).ToString
            Me.AccountCode = BusinessSettings.SplitTransactionCode
            Me.Description = BusinessSettings.SplitTransactionDescription
            Me.Save()
        End If

        ' Reuses the same code with group 4, so the split code exists in both expense groups.
        pk(0) = CInt(AccountTypes.ExpenseNonPrimaryProd)

        If Me.GetByPrimaryKey(pk).Rows.Count = 0 Then
            Me.NewRow()
            Me.AccountGroup = pk(0).ToString
            Me.AccountCode = BusinessSettings.SplitTransactionCode
            Me.Description = BusinessSettings.SplitTransactionDescription
            Me.Save()
        End If

    End Sub

    Public Sub SetExpenseBussinessPercent()
        ' For every AccountCode that exists in group 1, the group 3 row with the same code takes
        ' the group 1 DefaultBusinessPercent.
        Const sqlText As String = "UPDATE A SET A.DefaultBusinessPercent = B.DefaultBusinessPercent FROM dbo.[Account] As A " _
            & "INNER JOIN dbo.[Account] AS B ON A.AccountCode = B.AccountCode WHERE B.AccountGroup = '1'  AND A.AccountGroup = '3'"
        ' The UPDATE runs directly against the database. The Save that follows only persists rows
        ' held in this object.
        Dim numRecords As Integer = ExecuteNonQuery(sqlText)
        ' Save the results back to the database.
        Dim result As MicroFour.StrataFrame.Data.SaveUndoResult = Me.Save()

    End Sub

    ' Add any additional business rules below.  
    Private Sub AccountBO_CheckRulesOnCurrentRow(ByVal args As MicroFour.StrataFrame.Business.CheckRulesEventArgs)

    End Sub

    ' Implement default values here.
    Private Sub AccountBO_SetDefaultValues()
        ' Keys start empty, the percentage starts at zero, and update stamps stay unset until a
        ' save.
        Me.AccountGroup = Nothing
        Me.AccountCode = Nothing
        Me.DefaultBusinessPercent = 0.0
        Me.UpdUser = Nothing
        Me.UpdDate = Nothing

        ' The insert stamp uses the operating-system user name and the local time.
        Me.InsUser = System.Environment.UserName
        Me.InsDate = System.DateTime.Now
    End Sub

    Private Sub AccountBO_BeforeSaveUndo(ByVal args As MicroFour.StrataFrame.Data.BeforeSaveUndoEventArgs)

        ' Set the update properties if the business object is not idle.
        If Me.EditingState <> MicroFour.StrataFrame.Business.BusinessEditingState.Idle Then
            ' Stamps are written only when the object is adding or editing, so saving an idle
            ' object leaves them unchanged.
            Me.UpdUser = System.Environment.UserName
            Me.UpdDate = System.DateTime.Now
        End If

    End Sub
End Class
