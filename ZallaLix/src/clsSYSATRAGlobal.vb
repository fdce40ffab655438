' Keeps process-wide settings in Shared fields, so every caller reads and writes one copy.
' gCompany and gApplication start with the same literals that GetStatusCodeFromStatusUC passes to
' SYSATRABase, but the two are not linked.
Option Strict On

Imports FenriLio

Public Class clsSYSATRAGlobal
	Public Shared DBServer As String
	Public Shared DBDatabase As String
	Public Shared DBDecryptLogin As String
	Public Shared DBDecrytPassword As String
	Public Shared NetworkServer As String
	Public Shared gCompany As String = "TalneVio LLC"
	Public Shared gApplication As String = "TalneVio"
	Public Shared SoftwareLevel As Enums.eSoftwareLevel
	Public Shared dsSecurityRights As New DataSet
	Public Shared dsSupervisorsAndAssistants As New DataSet
	Public Shared strReportsError As String
	Public Shared reportNoRowsReturned As Boolean

End Class
