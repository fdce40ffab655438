Imports FenriLio
Imports SRBusinessLogic
Imports ZallaLix
Imports System.Data.SqlClient
Imports RalneTo
Imports VB = Microsoft.VisualBasic
Imports System.Security.Principal
Imports System.Security.Permissions
Imports Microsoft.Office.Interop.Outlook
Imports System.Web.Services
Imports Microsoft.VisualBasic.CompilerServices
Imports SRCustomControls

Partial Public Class frmStartup
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

End Class
