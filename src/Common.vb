Namespace Global.GTS.Library

    ''' <summary>
    ''' Shared helpers for building SQL text and reading nullable values.
    ''' </summary>
    Public Class Common

        Public Enum DatabaseTypes
            MicrofourStrataframe
        End Enum

        ''' <summary>The accounts (alias g); callers append " AND ..." conditions and " ORDER BY ...".</summary>
        Public Const QUERY_ACCOUNT As String = "SELECT g.* FROM dbo.[Account] AS g WHERE 1 = 1"

        ''' <summary>A date as a quoted SQL literal.</summary>
        Public Shared Function SqlDateString(ByVal value As Date, ByVal databaseType As DatabaseTypes) As String
            Return dQuote(value.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture))
        End Function

        ''' <summary>A string as a quoted SQL literal.</summary>
        Public Shared Function Quotes(ByVal value As String, ByVal databaseType As DatabaseTypes) As String
            Return dQuote(value)
        End Function

        ''' <summary>A string as a quoted SQL string literal, its quotes doubled.</summary>
        Public Shared Function dQuote(ByVal value As String) As String
            Return "'" & If(value, "").Replace("'", "''") & "'"
        End Function

        Public Shared Function NullSafeInteger(ByVal value As Object, ByVal defaultValue As Integer) As Integer
            If value Is Nothing OrElse IsDBNull(value) Then Return defaultValue
            Return CInt(value)
        End Function

        Public Shared Function NullSafeDouble(ByVal value As Object, ByVal defaultValue As Double) As Double
            If value Is Nothing OrElse IsDBNull(value) Then Return defaultValue
            Return CDbl(value)
        End Function

    End Class

End Namespace
