Partial Public Class SelectionBO

#Region " Constants"

	Public Const COLUMN_ID As String = "ID"
	Public Const COLUMN_PERIOD_OPTION As String = "PeriodOption"
	Public Const COLUMN_PERIOD_MONTH_NUMBER As String = "PeriodMonthNumber"
	Public Const COLUMN_PERIOD_MONTH_START As String = "PeriodMonthStart"
	Public Const COLUMN_PERIOD_MONTH_END As String = "PeriodMonthEnd"
	Public Const COLUMN_PERIOD_QUARTER_NUMBER As String = "PeriodQuarterNumber"
	Public Const COLUMN_PERIOD_QUARTER_START As String = "PeriodQuarterStart"
	Public Const COLUMN_PERIOD_QUARTER_END As String = "PeriodQuarterEnd"
	Public Const COLUMN_PERIOD_END_FIN_YEAR As String = "PeriodEndFinYear"
	Public Const COLUMN_CURRENT_TAX_YEAR As String = "CurrentTaxYear"
	Public Const COLUMN_PERIOD_START As String = "PeriodStart"
	Public Const COLUMN_PERIOD_END As String = "PeriodEnd"
	Public Const COLUMN_DATE_FILTER_FROM As String = "DateFilterFrom"
	Public Const COLUMN_DATE_FILTER_TO As String = "DateFilterTo"
	Public Const COLUMN_LAST_BACKUP_DATE As String = "LastBackupDate"
	Public Const COLUMN_LAST_BACKUP_FILE_PATH As String = "LastBackupFilePath"
	Public Const ALL_FIELDS As String = "ID, PeriodOption, PeriodMonthNumber, PeriodMonthStart, PeriodMonthEnd, PeriodQuarterNumber, PeriodQuarterStart, PeriodQuarterEnd, PeriodEndFinYear, CurrentTaxYear, PeriodStart, PeriodEnd, DateFilterFrom, DateFilterTo, LastBackupDate, LastBackupFilePath"
	Public Const CUSTOM_FIELD_NAME As String = "CUSTOM_FIELD"
	Public Const DATABASE_NAME As String = "FenlaBex"
	Public Const TABLE_NAME As String = "Selection"
	Public Const TABLE_SCHEMA As String = "dbo"
	Public Const SELECT_ALL_PROC_NAME As String = "dbo.Selection_SelectAll"
	Public Const INVALID_FIELD_MESSAGE As String = "Invalid field for the property descriptor."

#End Region

End Class
