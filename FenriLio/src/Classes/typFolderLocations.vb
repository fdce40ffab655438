' Holds one path string per application folder as public fields; nothing here assigns them.
Namespace Classes
	Public Class typFolderLocations
		Public Documents As String
		Public DocTemplates As String
		Public Logs As String
		Public Backups As String
		Public Temp As String
		Public Logos As String
		Public Reports As String
		Public SourceFiles As String
		Public Updates As String
		Public Help As String
	End Class
End Namespace
