' Holds the FAQ database schema version and the table and column names used for the FaqDb,
' FaqSection and FaqCategory tables, plus a shared clsFaqDatabase reference.
Option Explicit On
Option Strict On

Namespace sqrot
Module FaqDatabaseX
	' Table FaqDb
	Public Const FAQ_DATABASE_VERSION As Integer = 2

	Public Const TABLE_FAQ_DATABASE As String = "FaqDb"
	Public Const TABLE_FAQ_SECTION As String = "FaqSection"
	Public Const TABLE_FAQ_CATEGORY As String = "FaqCategory"

	Public Const FAQ_DATABASE_RECORD_ID As String = "RecordId"
	Public Const FAQ_DATABASE_QUESTION As String = "Question"
	Public Const FAQ_DATABASE_ANSWER As String = "Answer"
	Public Const FAQ_DATABASE_CATEGORY_ID As String = "CategoryId"
	Public Const FAQ_DATABASE_SECTION_ID As String = "SectionId"
	Public Const FAQ_DATABASE_SHORT_TITLE As String = "ShortTitle"
	Public Const FAQ_DATABASE_MOD_DATE_TIME As String = "ModDateTime"
	Public Const FAQ_DATABASE_CREATE_DATE_TIME As String = "CreateDateTime"

	' Table FaqSection
	Public Const FAQ_SECTION_SECTION_ID As String = "SectionId"
	''' <summary>
	''' SortOrder is reused as a column name in both FaqSection and FaqCategory.
	''' </summary>
	Public Const FAQ_SECTION_SORT_ORDER As String = "SortOrder"
	Public Const FAQ_SECTION_SECTION_NAME As String = "SectionName"

	' Table FaqCategory
	Public Const FAQ_CATEGORY_CATEGORY_ID As String = "CategoryId"
	''' <summary>
	''' SectionId appears in all three tables, and CategoryId appears in FaqDb and FaqCategory, so
	''' these constants hold equal strings.
	''' </summary>
	Public Const FAQ_CATEGORY_SECTION_ID As String = "SectionId"
	Public Const FAQ_CATEGORY_SORT_ORDER As String = "SortOrder"
	Public Const FAQ_CATEGORY_CATEGORY_NAME As String = "CategoryName"

	''' <summary>
	''' Nothing in this module assigns the field, so it stays Nothing until it is set.
	''' </summary>
	Friend FaqDatabase As clsFaqDatabase
End Module
End Namespace
