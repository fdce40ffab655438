#Region " Imports "

'**********************************************************************
'   Imports
'**********************************************************************
Option Explicit On 

Imports System.Data.SqlClient
Imports ZallaLix
Imports RalneTo
#End Region

''' <summary>
''' Passes user options straight to the data layer with no checks or conversions.
''' </summary>
Public Class SRBLUserOptions
#Region " Private Variables "
    Private objUserOptions As SYSATRAUserOptions
#End Region

#Region " Constructor "
    ''' <summary>
    ''' The data-layer object is created once per instance and reused by every method.
    ''' </summary>
    Public Sub New()

        objUserOptions = New SYSATRAUserOptions("TalneVio LLC", "TalneVio")

    End Sub
#End Region

#Region " Public Functions "
    Public Function GetUserOptions(ByVal UserID_FK As String, ByVal UserOptionType As FenriLio.Enums.eUserOptions) As String
        Return objUserOptions.GetUserOptions(UserID_FK, UserOptionType)

    End Function
    Public Function SaveUserOptions(ByVal UserID_FK As String, ByVal UserOptionType As FenriLio.Enums.eUserOptions, ByVal UserOptionValue As String)
        objUserOptions.SaveUserOptions(UserID_FK, UserOptionType, UserOptionValue)

    End Function
#End Region

End Class

''' <summary>
''' Wraps one SYSATRAToDo per instance; every call goes through to it with the same arguments.
''' </summary>
Public Class SRBLToDos

#Region " Private Variables "
    Private objTodo As SYSATRAToDo
    Private objCrypto As SRCCrypto
#End Region

#Region " Constructor "
    Public Sub New()
        objTodo = New SYSATRAToDo("TalneVio LLC", "TalneVio")
        objCrypto = New SRCCrypto
    End Sub
#End Region

#Region " Public Functions "


    Public Function SaveTodo(ByVal todo As clsToDos, Optional ByVal SaveRelated As Boolean = False) As Boolean
        '-------------------------------------------------------------------------------
        ' Procedure:	SaveTodo
        ' Purpose:	Add todo
        ' Arguments:	ByVal todo As ZallaLix.clsToDos
        ' Returns:	Boolean
        '-------------------------------------------------------------------------------
        Return objTodo.SaveToDo(todo, SaveRelated)
    End Function
    Public Function UpdateTodo(ByVal todo As clsToDos, Optional ByVal SaveRelated As Boolean = False) As Boolean
        '-------------------------------------------------------------------------------
        ' Procedure:	UpdateTodo
        ' Purpose:	update todo
        ' Arguments:	ByVal todo As ZallaLix.clsToDos
        ' Returns:	Boolean
        '-------------------------------------------------------------------------------
        Return objTodo.UpdateToDo(todo, SaveRelated)


    End Function
   
   
    Public Function DeleteToDo(ByVal todoItemUC As Integer, ByVal UserID As String) As Boolean

        Return objTodo.DeleteToDo(todoItemUC, UserID)

    End Function

    Public Function GetToDo(ByVal todoItemUC As Integer) As ZallaLix.clsToDos
        ' Each method in this class that has a Try rethrows as a plain Exception carrying the
        ' original message and inner exception, so callers never see the data layer's exception
        ' type or stack trace.
        Try
            Return objTodo.GetToDo(todoItemUC)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    ''' <summary>
    ''' All four flags default to False and are passed to the data layer unchanged; how they combine
    ''' is left to the data layer.
    ''' </summary>
    Public Function GetToDoList(ByVal UserID As String, Optional ByVal OnlyCompleted As Boolean = False, Optional ByVal OnlyCurrent As Boolean = False, Optional ByVal OnlyOverdue As Boolean = False, Optional ByVal IncludeDeleted As Boolean = False) As TalneVioDataSet
        Try
            Dim ds As DataSet
            ds = objTodo.GetToDoList(UserID, OnlyCompleted, OnlyCurrent, OnlyOverdue, IncludeDeleted)
            ' Merge matches tables by name, so this rename decides which table of TalneVioDataSet
            ' receives the rows; a name the typed data set lacks is added as a new table.
            ds.Tables(0).TableName = "usp_GetToDoList_ByUser"
            '-- any process that may need to be done to the ds here
            Dim typedDS As New TalneVioDataSet
            typedDS.Merge(ds)
            Return typedDS
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function
    Public Function UpdateTodo(ByVal ToDoUC As Int32, ByVal ToDoLayout As String, ByVal UserID_FK As String)
        Try
            objTodo.UpdateToDo(ToDoUC, ToDoLayout, UserID_FK)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function
    ''' <summary>
    ''' Matches the three-argument UpdateTodo but also passes DismissReminders.
    ''' </summary>
    Public Function UpdateTodo(ByVal ToDoUC As Int32, ByVal ToDoLayout As String, ByVal DismissReminders As Boolean, ByVal UserID_FK As String) As Boolean
        Try
            Return objTodo.UpdateToDo(ToDoUC, ToDoLayout, DismissReminders, UserID_FK)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function UpdateToDoEmailReminder(ByVal ToDoItemUC As Int32, ByVal PopupEnabled As Boolean, ByVal UserID_FK As String)
        Try
            objTodo.UpdateToDoEmailReminder(ToDoItemUC, PopupEnabled, UserID_FK)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function IsToDoReminderEnabled(ByVal ToDoItemUC As Int32, ByVal UserID As String) As Boolean
        Try
            Return objTodo.IsToDoReminderEnabled(ToDoItemUC, UserID)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function


    Public Function UpdateToDosSynchFlag(ByVal UserID As String)
        Try
            Return objTodo.UpdateToDosSynchFlag(UserID)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function DoesToDoItemExist(ByVal ToDoItemUC As Int32) As Boolean
        Try
            Return objTodo.DoesToDoItemExist(ToDoItemUC)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function


    Public Function UpdateToDoSyncFlag(ByVal ToDoItemUC As Int32, ByVal UserID As String)
        Try
            objTodo.UpdateToDoSyncFlag(ToDoItemUC, UserID)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function UpdateToDoSavedInOutlookFlag(ByVal ToDoItemUC As Int32, ByVal UserID As String)
        Try
            objTodo.UpdateToDoSavedInOutlookFlag(ToDoItemUC, UserID)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function
    Public Function IsToDoSynched(ByVal ToDoItemUC As Int32, ByVal UserID As String) As Boolean
        Try
            Return objTodo.IsToDoSynched(ToDoItemUC, UserID)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function
    Public Function IsToDoSavedInOutlook(ByVal ToDoItemUC As Int32, ByVal UserID As String) As Boolean
        Try
            Return objTodo.IsToDoSavedInOutlook(ToDoItemUC, UserID)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function
  
    ''' <summary>
    ''' No Try here, unlike the other to-do methods, so the data layer's exception reaches the
    ''' caller with its own type.
    ''' </summary>
    Public Function IsToDoDeleted(ByVal ToDoItemUC As Int32) As Boolean
        Return objTodo.IsToDoDeleted(ToDoItemUC)
    End Function
#End Region

End Class
''' <summary>
''' Wraps one SYSATRATeams per instance; team and membership calls go straight through to it.
''' </summary>
Public Class SRBLTeams
#Region " Private Variables "
    Private objTeams As SYSATRATeams
#End Region

#Region " Constructor "
    Public Sub New()
        objTeams = New SYSATRATeams("TalneVio LLC", "TalneVio")
    End Sub
#End Region

#Region " Public Functions "
    Public Function SaveTeam(ByVal Team As ZallaLix.clsTeams) As Boolean
        '-------------------------------------------------------------------------------
        ' Procedure:	SaveTeam
        ' Purpose:	Saves a Team
        ' Arguments:	ByVal Team As ZallaLix.clsTeams
        ' Returns:	Boolean
        '-------------------------------------------------------------------------------
        Try
            ' Rethrown as a plain Exception with the original message and inner exception; the
            ' original exception type is not kept.
            Return objTeams.SaveTeam(Team)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function
    Public Function GetAddIncome(ByVal UniqueCode As Int64) As ZallaLix.clsTeams
        '-------------------------------------------------------------------------------
        ' Procedure:	GetTeam
        ' Purpose:	Returns a team based on it's Unique Code
        ' Arguments:	ByVal UniqueCode As Integer
        ' Returns:	ZallaLix.clsTeams
        '-------------------------------------------------------------------------------
        Try
            Return objTeams.GetTeam(UniqueCode)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function
    Public Function DeleteTeam(ByVal UniqueCode As Int64) As Boolean
        '-------------------------------------------------------------------------------
        ' Procedure:	DeleteTeam
        ' Purpose:	Marks a Team to be deleted
        ' Arguments:	ByVal UniqueCode As Integer
        ' Returns:	Boolean
        '-------------------------------------------------------------------------------
        Try
            Return objTeams.DeleteTeam(UniqueCode)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function
    ''' <summary>
    ''' Unlike SaveTeam, DeleteTeam and GetAddIncome, this and the methods below have no Try, so
    ''' data-layer exceptions reach the caller unchanged.
    ''' </summary>
    Public Function SaveTeamMembersCollection(ByVal teamuc As Long, ByVal teammemberscollection As ZallaLix.clsTeamMemberCollection) As Boolean
        '-------------------------------------------------------------------------------
        ' Procedure:	SaveTeamMembersCollection
        ' Purpose:	Saves the Collection of Team Members
        ' Arguments:	ByVal TeamUC as long,ByVal TeamMembersCollection As clsTeamMemberCollection
        ' Returns:	Boolean
        '-------------------------------------------------------------------------------
        Return objTeams.SaveTeamMembersCollection(teamuc, teammemberscollection)
    End Function
    Public Function GetMyTeams(ByVal userID As String) As DataTable
        '-------------------------------------------------------------------------------
        ' Procedure:	GetMyTeams
        ' Purpose:	Gets My Teams
        ' Arguments:	UserID as string
        ' Returns:	Datatable
        '-------------------------------------------------------------------------------
        Return objTeams.GetMyTeams(userID)
    End Function
    Public Function GetTeamsThatIAmAdminOver(ByVal userID As String) As DataTable
        '-------------------------------------------------------------------------------
        ' Procedure:	GetTeamsThatIAmAdminOver
        ' Purpose:	Gets Teams that I am Admin over
        ' Arguments:	UserID as string
        ' Returns:	Datatable
        '-------------------------------------------------------------------------------
        Return objTeams.GetTeamsThatIAmAdminOver(userID)
    End Function
    Public Function GetMembersofTeamsThatIAmAdminOver(ByVal userID As String) As DataTable
        '-------------------------------------------------------------------------------
        ' Procedure:	GetMembersofTeamsThatIAmAdminOver
        ' Purpose:	Gets members of All Teams that I am Admin
        ' Arguments:	UserID as string
        ' Returns:	Datatable
        '-------------------------------------------------------------------------------
        Return objTeams.GetMembersofTeamsThatIAmAdminOver(userID)
    End Function
    Public Function AddTeamMemberToTeam(ByVal teamuc As Long, ByVal teammember As ZallaLix.clsTeamMember) As Boolean
        '-------------------------------------------------------------------------------
        ' Procedure:	AddTeamMemberToTeam
        ' Purpose:	Saves the teammember to the team
        ' Arguments:	ByVal TeamUC as long,ByVal teammember As clsTeamMember
        ' Returns:	Boolean
        '-------------------------------------------------------------------------------
        Return objTeams.AddTeamMemberToTeam(teamuc, teammember)
    End Function
    Public Function IamISAdmin(ByVal userid As String) As Boolean
        '-------------------------------------------------------------------------------
        ' Procedure:	IamISAdmin
        ' Purpose:	Checks to see if login is IS admin
        ' Arguments:	userid as string
        ' Returns:	Boolean
        '-------------------------------------------------------------------------------
        Return objTeams.IamISAdmin(userid)
    End Function
    Public Function GetTeamMembers(ByVal teamuc As Int32) As DataTable
        '-------------------------------------------------------------------------------
        ' Procedure:	GetTeamMembers
        ' Purpose:	Gets members of Team
        ' Arguments:	teamuc as int
        ' Returns:	Datatable
        '-------------------------------------------------------------------------------
        Return objTeams.GetTeamMembers(teamuc)
    End Function
    Public Function SaveTempTeamUC(ByVal userID As String, ByVal teamuc As Int32) As Boolean
        '-------------------------------------------------------------------------------
        ' Procedure:	SaveTempTeamUC
        ' Purpose:	Saves the Team UC to User Options while a Team is being Added
        ' Arguments:	teamuc as int,UserID as string
        ' Returns:	Boolean
        '-------------------------------------------------------------------------------
        Return objTeams.SaveTempTeamUC(userID, teamuc)
    End Function
    Public Function RemoveUserFromAllTeams(ByVal userid As String)
        '-------------------------------------------------------------------------------
        ' Procedure:	RemoveUserFromAllTeams
        ' Purpose:	Removes user from All Teams
        ' Arguments:	userid as string
        ' Returns:	None
        '-------------------------------------------------------------------------------
        Return objTeams.RemoveUserFromAllTeams(userid)
    End Function
    Public Function DeleteTeamMembersFromTeam(ByVal teamuc As Long) As Boolean
        '-------------------------------------------------------------------------------
        ' Procedure:	DeleteTeamMembersFromTeam
        ' Purpose:	Deletes team members from team
        ' Arguments:	teamuc as long
        ' Returns:	Boolean
        '-------------------------------------------------------------------------------
        Return objTeams.DeleteTeamMembersFromTeam(teamuc)
    End Function


#End Region

End Class


''' <summary>
''' Wraps one SYSATRAStatusHistory per instance.
''' </summary>
Public Class SRBLStatusHistory
    '-------------------------------------------------------------------------------
    'Business Logic
    '-------------------------------------------------------------------------------
#Region " Private Variables "
    Private objStatusHistory As SYSATRAStatusHistory


#End Region

#Region " Constructor "
    Public Sub New()
        objStatusHistory = New SYSATRAStatusHistory("TalneVio LLC", "TalneVio")
    End Sub
#End Region

#Region " Public Functions "
    Public Function SaveStatusHistory(ByVal statusHistory As ZallaLix.clsStatusHistory) As Boolean
        '-------------------------------------------------------------------------------
        ' Procedure:	SaveStatusHistory
        ' Purpose:	Add Status History
        ' Arguments:	ByVal statusHistory As ZallaLix.clsStatusHistory
        ' Returns:	Boolean
        '-------------------------------------------------------------------------------
        Try
            ' Every method in this class rethrows as a plain Exception with the original message
            ' and inner exception.
            Return objStatusHistory.SaveStatusHistory(statusHistory)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function
    Public Function SaveStatusHistoryCollection(ByVal dealUC As Long, ByVal StatusHistorycol As ZallaLix.clsStatusHistoryCollection) As Boolean
        '-------------------------------------------------------------------------------
        ' Procedure:	SaveStatusHistoryCollection
        ' Purpose:	Add Status History as a Collection
        ' Arguments:	long, ByVal StatusHistoryCollection As ZallaLix.clsStatusHistoryCollection
        ' Returns:	boolean
        '-------------------------------------------------------------------------------
        Try
            Return objStatusHistory.SaveStatusHistoryCollection(dealUC, StatusHistorycol)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function
    Public Function GetStatusHistoryByDealCollection(ByVal UniqueCode As Long) As ZallaLix.clsStatusHistoryCollection
        '-------------------------------------------------------------------------------
        ' Procedure:	GetStatusHistoryByDealCollection
        ' Purpose:	Returns a Status History collection for a deal.
        ' Arguments:	long
        ' Returns:	ZallaLix.clsStatusHistoryCollection
        '-------------------------------------------------------------------------------
        Try
            Return objStatusHistory.GetStatusHistoryByDealCollection(UniqueCode)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try

    End Function
    Public Function GetStatusHistory(ByVal UniqueCode As Long) As ZallaLix.clsStatusHistory
        '-------------------------------------------------------------------------------
        ' Procedure:	GetStatusHistory
        ' Purpose:	Returns a Status History.
        ' Arguments:	long
        ' Returns:	clsStatusHistory
        '-------------------------------------------------------------------------------
        Try

            Return objStatusHistory.GetStatusHistory(UniqueCode)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function
    Public Function DeleteStatusHistory(ByVal StatusHistoryUC As Object) As Boolean
        '-------------------------------------------------------------------------------
        ' Procedure:	DeleteStatusHistory
        ' Purpose:	Deletes a Status History.
        ' Arguments:	Long
        ' Returns:	Boolean
        '-------------------------------------------------------------------------------
        Try
            ' CLng accepts any convertible value: Nothing gives 0, "15" gives 15, and 2.5 rounds
            ' to 2 by banker's rounding. A non-numeric value throws before the data layer is
            ' called.
            Return objStatusHistory.DeleteStatusHistory(CLng(StatusHistoryUC))
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function
#End Region

End Class

''' <summary>
''' Wraps one SRDASRImport per instance; calls go straight through.
''' </summary>
Public Class SRBLSRImport
#Region " Private Variables "
    Private objSRImport As SRDASRImport

#End Region

#Region " Constructor "
    Public Sub New()
        objSRImport = New SRDASRImport("TalneVio LLC", "TalneVio")
    End Sub
#End Region

#Region " Public Functions "
    Public Function SaveSRImport(ByVal import As clsSRImport) As Boolean
        '-------------------------------------------------------------------------------
        ' Procedure:	SaveSRImport
        ' Purpose:	Add Import
        ' Arguments:	ByVal import As ZallaLix.clsSRImport
        ' Returns:	Boolean
        '-------------------------------------------------------------------------------
        Return objSRImport.SaveSRImport(import)
    End Function
    Public Function GetSRImport(ByVal UniqueCode As Long) As clsSRImport
        '-------------------------------------------------------------------------------
        ' Procedure:	GetSRImport
        ' Purpose:	Returns a Import
        ' Arguments:	long
        ' Returns:	clsSRImport
        '-------------------------------------------------------------------------------
        Return objSRImport.GetSRImport(UniqueCode)
    End Function
    Public Function DeleteSRImport(ByVal UniqueCode As Long) As Boolean
        '-------------------------------------------------------------------------------
        ' Procedure:	DeleteSRImport
        ' Purpose:	Deletes a Import
        ' Arguments:	long
        ' Returns:	Boolean
        '-------------------------------------------------------------------------------
        Return objSRImport.DeleteSRImport(UniqueCode)
    End Function
#End Region

End Class

''' <summary>
''' Builds the data sets behind the reports; the photo and logo loaders also read image files from
''' disk under documentFolder.
''' </summary>
Public Class SRBLReports
#Region " Private Variables "
    Private objReports As SYSATRAReports
#End Region

#Region " Constructor "
    Public Sub New()
        objReports = New SYSATRAReports("TalneVio LLC", "TalneVio")
    End Sub
#End Region

#Region "loadPropResidentialData"
    'loads the Crystal Report: PropResRevamp.rpt
    '60 Residential report.
    Public Function loadPropResidentialData(ByVal propertyid As Integer) As DataSet
        Dim ds As DataSet
        Try
            ds = New DataSet
            ds = objReports.loadPropResidentialData((propertyid))
            ds.Tables(0).TableName = "Crystal_PropertyData_Residential"
            ' Setting the key requires a PropertyUC column whose values are unique across the
            ' rows; a duplicate throws here and reaches the caller as a plain Exception.
            ds.Tables(0).PrimaryKey = New DataColumn() {ds.Tables(0).Columns("PropertyUC")}
            Return ds
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function
#End Region

#Region "loadTransData"
    ''' <summary>
    ''' Every permission flag defaults to True, so a caller that omits them passes True for each
    ''' permission.
    ''' </summary>
    Public Function loadGeneralDataset(ByVal pReportCriteria As clsReportCriteria, Optional ByVal pABookUCs As String = "", Optional ByVal pOnlyMyDeals As Boolean = False, Optional ByVal pUserids As String = "", Optional ByVal pCanView As Boolean = True, Optional ByVal pCanApprove As Boolean = True, Optional ByVal pCanViewMyCommissions As Boolean = True, Optional ByVal pCanViewOthersCommissions As Boolean = True, Optional ByVal pCanPrintContactsOfOthers As Boolean = True) As DataSet

        Dim ds As DataSet
        Dim objSecurity As SRBLUserSecurity = New SRBLUserSecurity
        Try
            ds = New DataSet
            ds = objReports.loadGeneralDSReport(pReportCriteria, pABookUCs, pOnlyMyDeals, pUserids, pCanView, pCanApprove, pCanViewMyCommissions, pCanViewOthersCommissions, pCanPrintContactsOfOthers)


            Return ds
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function loadTransData(ByVal dealid As Integer, ByVal userid As String, ByVal userIsSalesperson As Boolean) As DataSet

        Dim ds As DataSet
        Dim objSecurity As SRBLUserSecurity = New SRBLUserSecurity
        Try
            ds = New DataSet
            ' Users holding ViewCommission pass an empty user ID; everyone else passes their own
            ' userid to the data layer. The right is checked against
            ' clsSYSATRAGlobal.dsSecurityRights, not against the userid argument.
            If objSecurity.HasSecurityRight(clsSYSATRAGlobal.dsSecurityRights, FenriLio.Enums.eSecurityRight.eViewCommissionsOfOthers) Then
                ds = objReports.loadTransData(dealid, "", userIsSalesperson)
            Else
                ds = objReports.loadTransData(dealid, userid, userIsSalesperson)
            End If

            ' Only the first table is renamed; any further tables keep the names the data layer
            ' gave them. A result with no tables throws here and is rethrown below.
            ds.Tables.Item(0).TableName = "Crystal_TransactionData"
            Return ds
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function
#End Region

#Region "Load Trans Short Data"
    ''' <summary>
    ''' All permission flags are required here and passed through without any check in this layer.
    ''' </summary>
    Public Function loadTransShortData(ByVal ABookUCs As String, ByVal MyTransactions As Boolean, ByVal userids As String, ByVal CanView As Boolean, ByVal CanApprove As Boolean, ByVal CanViewMyCommissions As Boolean, ByVal CanViewOthersCommissions As Boolean, ByVal reportCriteria As clsReportCriteria, ByVal reporttype As Int32) As DataSet
        Dim ds As DataSet
        Dim objSecurity As SRBLUserSecurity = New SRBLUserSecurity
        Try
            ds = New DataSet
            ds = objReports.loadTransShortData(ABookUCs, MyTransactions, userids, CanView, CanApprove, CanViewMyCommissions, CanViewOthersCommissions, reportCriteria, reporttype)
            Return ds
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

#End Region

#Region "loadRentRollDataSet"
    Public Function loadRentRollDataSet(ByVal propertyID As Integer, ByVal userid As String, ByVal userIsSalesperson As Boolean) As DataSet

        Dim ds As DataSet
        Dim objSecurity As SRBLUserSecurity = New SRBLUserSecurity
        Try
            ds = New DataSet
            ' Same rule as loadTransData: holders of ViewCommission pass an empty user ID, others
            ' pass userid.
            If objSecurity.HasSecurityRight(clsSYSATRAGlobal.dsSecurityRights, FenriLio.Enums.eSecurityRight.eViewCommissionsOfOthers) Then
                ds = objReports.loadRentRollData(propertyID, "", userIsSalesperson)
            Else
                ds = objReports.loadRentRollData(propertyID, userid, userIsSalesperson)
            End If
            ' Only the first table is renamed; a result with no tables throws here.
            ds.Tables.Item(0).TableName = "Crystal_RentRoll"
            Return ds
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function
#End Region

#Region "loadPhotos"
    'This will load up to 4 appropriate photos for the property in question.
    Public Function loadPhotos(ByVal documentFolder As String, ByVal propertyUC As Integer, Optional ByVal photo1 As Integer = 0, Optional ByVal photo2 As Integer = 0, Optional ByVal photo3 As Integer = 0, Optional ByVal photo4 As Integer = 0) As DataSet
        ' Builds a one-row data set holding PropertyUC and the contents of up to four image files
        ' read from disk. photo1 to photo4 default to 0 and are passed to the data layer
        ' unchanged.
        Dim dsBO As DataSet
        Dim dsD As DataSet
        Dim dtDD As DataTable
        Dim drRow As DataRow
        Dim iNumberOfPhotos As Int32 ' this is the number of photos we need embeded into the report
        Dim I As Int32
        Try
            dsBO = New DataSet
            dsD = New DataSet
            dtDD = New DataTable
            dsBO = objReports.loadPhotos(propertyUC, photo1, photo2, photo3, photo4)
            dsBO.Tables(0).TableName = "Crystal_PropertyData_Residential"
            'populate the local dataset with the column made...
            dtDD = dsD.Tables.Add("Crystal_PropertyData_Residential") 'name
            dtDD.Columns.Add("PropertyUC", Type.GetType("System.Int32")) 'Add PropertyUC to the table we just created
            dtDD.PrimaryKey = New DataColumn() {dtDD.Columns.Item("PropertyUC")}
            dtDD.Columns.Add("Image1", Type.GetType("System.String")) 'Add Image to the table we just created
            dtDD.Columns.Add("Photo1", GetType(Byte())) 'Add image 1 photo to the table we just created
            dtDD.Columns.Add("Image2", Type.GetType("System.String")) 'Add Image to the table we just created
            dtDD.Columns.Add("Photo2", GetType(Byte())) 'Add image 2 photo to the table we just created
            dtDD.Columns.Add("Image3", Type.GetType("System.String")) 'Add Image to the table we just created
            dtDD.Columns.Add("Photo3", GetType(Byte())) 'Add image 3 photo to the table we just created
            dtDD.Columns.Add("Image4", Type.GetType("System.String")) 'Add Image to the table we just created
            dtDD.Columns.Add("Photo4", GetType(Byte())) 'Add image 4 photo to the table we just created
            drRow = dtDD.NewRow
            ' With no photo rows the result still has exactly one row, holding only PropertyUC,
            ' with every Image and Photo column DBNull.
            If dsBO.Tables("Crystal_PropertyData_Residential").Rows.Count > 0 Then
                'Here we load whatever number of photos we can fit into the report
                iNumberOfPhotos = dsBO.Tables("Crystal_PropertyData_Residential").Rows.Count 'Find the number of photos to add
                ' Rows past the fourth are ignored because the table has only Photo1 to Photo4.
                ' Example: 6 rows give iNumberOfPhotos = 4, filling Photo1 to Photo4 from rows 0
                ' to 3 in the order the data layer returned them.
                If iNumberOfPhotos > 4 Then iNumberOfPhotos = 4 'Don't store more than 4 photos
                For I = 0 To iNumberOfPhotos - 1 'Loop through accordingly
                    ' Each slot that has a photo row gets an empty string here even if its file
                    ' read fails below; slots with no row stay DBNull.
                    drRow("Image" & (I + 1)) = "" 'initialize new DD column
                    ' Flagged documents hold a full path in the first column and are read as they
                    ' stand. All others hold a path relative to documentFolder, joined by plain
                    ' string concatenation, so documentFolder must end with a path separator. Any
                    ' failure here, whether in the flags or the file read, is swallowed, so one
                    ' bad photo leaves its Photo column DBNull and the rest still load.
                    Try 'Load image and place into appropriate row of appropriate column
                        'We want to find the TRUE location of the image. If the doc is linked to a WEB file as opposed to a saved file, we want to get the path from the WEB file's record
                        If dsBO.Tables(0).Rows(I).Item("DocumentIsLinkToComputer") = True Or dsBO.Tables(0).Rows(I).Item("DocumentLocationChosenByUser") = True Then
                            drRow("Photo" & (I + 1)) = GetImageData(dsBO.Tables(0).Rows(I).Item(0))
                        Else
                            drRow("Photo" & (I + 1)) = GetImageData(documentFolder & dsBO.Tables(0).Rows(I).Item(0))
                        End If
                    Catch ex As Exception
                    End Try
                Next
            End If
            drRow("PropertyUC") = propertyUC
            dtDD.Rows.Add(drRow)
            Return dsD
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function
#End Region

#Region "loadLogo"
    'This will load the logo for the property or logo record in question.
    Public Function loadLogo(ByVal documentFolder As String, ByVal logoEnum As Integer, ByVal propORLogoUCFlag As Integer, ByVal PropOrLogouc As Integer, ByVal LogoOnReportOption As Boolean, ByVal DocumentUseType As Integer) As DataSet
        ' Returns a one-row "Logo" table with a key column and Logo1 holding the file bytes.
        ' PropOrLogouc fills whichever key column propORLogoUCFlag selects.
        Dim dsBO As DataSet
        Dim dsD As DataSet
        Dim dtDD As DataTable
        Dim drRow As DataRow
        Dim I As Int32
        Try
            dsBO = New DataSet
            dsD = New DataSet
            dtDD = New DataTable
            dsBO = objReports.loadLogo(logoEnum, DocumentUseType)
            dsBO.Tables(0).TableName = "Logo"
            'populate the local dataset with the column made...
            dtDD = dsD.Tables.Add("Logo") 'name
            'This may be the property folder or the logo folder
            If propORLogoUCFlag = 1 Then
                dtDD.Columns.Add("PropertyUC", Type.GetType("System.Int32")) 'Add PropertyUC to the table we just created, in case this is the property folder
                dtDD.PrimaryKey = New DataColumn() {dtDD.Columns.Item("PropertyUC")}
            Else
                dtDD.Columns.Add("LogoUC", Type.GetType("System.Int32")) 'Add LogoUC to the table we just created, in case this is the logo folder
                dtDD.PrimaryKey = New DataColumn() {dtDD.Columns.Item("LogoUC")}
            End If
            dtDD.Columns.Add("Logo1", GetType(Byte())) 'Add image 1 photo to the table we just created
            drRow = dtDD.NewRow
            'Retreive proper value
            If propORLogoUCFlag = 1 Then
                drRow("PropertyUC") = PropOrLogouc
            Else
                drRow("LogoUC") = PropOrLogouc
            End If

            'Logo should only be loaded up when associated with a report
            If LogoOnReportOption = True Then
                ' An empty logo result takes the same path: key set, Logo1 DBNull.
                If dsBO.Tables("Logo").Rows.Count > 0 Then
                    Try
                        If dsBO.Tables(0).Rows(I).Item("DocumentIsLinkToComputer") = True Or dsBO.Tables(0).Rows(I).Item("DocumentLocationChosenByUser") = True Then
                            drRow("Logo1") = GetImageData(dsBO.Tables(0).Rows(I).Item(0))
                        Else
                            drRow("Logo1") = GetImageData(documentFolder & dsBO.Tables(0).Rows(I).Item(0))
                        End If
                    Catch ex As Exception
                    End Try
                End If
            End If
            dtDD.Rows.Add(drRow)
            Return dsD
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function
#End Region

#Region "private function"
    Private Function GetImageData(ByVal fileName As String) As Byte()
        ' The Using block closes the file even when the read throws.
        Using fs As New System.IO.FileStream(fileName _
                   , System.IO.FileMode.Open, System.IO.FileAccess.Read)
            Dim br As New System.IO.BinaryReader(fs)
            ' Reads the whole file into memory in one call. Convert.ToInt32 throws
            ' OverflowException for a file longer than Int32.MaxValue bytes, and a missing or
            ' unreadable file throws from the FileStream constructor; both callers in this class
            ' catch these per image.
            Return br.ReadBytes(Convert.ToInt32(br.BaseStream.Length))
        End Using
    End Function
#End Region

#Region "Report Criteria"
    Public Function GetReportCriteria(ByVal ReportCriteriaUC As Int32) As clsReportCriteria
        Return objReports.GetReportCriteria(ReportCriteriaUC)
    End Function
    Public Function SaveReportCriteria(ByVal ReportCriteria As clsReportCriteria) As Boolean
        Return objReports.SaveReportCriteria(ReportCriteria)
    End Function
    Public Function UpdateReportCriteria(ByVal ReportCriteria As clsReportCriteria) As Boolean
        Return objReports.UpdateReportCriteria(ReportCriteria)
    End Function
    Public Function DeleteReportCriteria(ByVal ReportCriteriaUC As Long) As Boolean
        '-------------------------------------------------------------------------------
        ' Procedure:	DeleteReportCriteria
        ' Purpose:	Deletes a Report Criteria.
        ' Arguments:	long
        ' Returns:	Boolean
        '-------------------------------------------------------------------------------
        Return objReports.DeleteReportCriteria(ReportCriteriaUC)
    End Function

#End Region

End Class


''' <summary>
''' Wraps one SYSATRARentRoll per instance; calls go straight through.
''' </summary>
Public Class SRBLRentRoll
    '-------------------------------------------------------------------------------
    'Business Logic
    '-------------------------------------------------------------------------------
#Region " Private Variables "
    Private objRentRoll As SYSATRARentRoll


#End Region

#Region " Constructor "
    Public Sub New()
        objRentRoll = New SYSATRARentRoll("TalneVio LLC", "TalneVio")
    End Sub
#End Region

#Region " Public Functions "
    Public Function SaveRentRoll(ByVal rentroll As ZallaLix.clsRentRoll) As Boolean
        '-------------------------------------------------------------------------------
        ' Procedure:	SaveRentRoll
        ' Purpose:	Add RentRoll
        ' Arguments:	ByVal rentroll As ZallaLix.clsRentRoll
        ' Returns:	Boolean
        '-------------------------------------------------------------------------------
        Return objRentRoll.SaveRentRoll(rentroll)
    End Function
    Public Function GetRentRoll(ByVal UniqueCode As Long) As ZallaLix.clsRentRoll
        '-------------------------------------------------------------------------------
        ' Procedure:	GetRentRoll
        ' Purpose:	Returns a RentRoll.
        ' Arguments:	long
        ' Returns:	clsRentRoll
        '-------------------------------------------------------------------------------
        Return objRentRoll.GetRentRoll(UniqueCode)
    End Function
    Public Function DeleteRentRoll(ByVal UniqueCode As Long) As Boolean
        '-------------------------------------------------------------------------------
        ' Procedure:	DeleteRentRoll
        ' Purpose:	Deletes a RentRoll.
        ' Arguments:	long
        ' Returns:	Boolean
        '-------------------------------------------------------------------------------
        Return objRentRoll.DeleteRentRoll(UniqueCode)
    End Function

    Public Function GetRentRollCollection(ByVal PropertyUC As Long) As ZallaLix.clsRentRollCollection
        '-------------------------------------------------------------------------------
        ' Procedure:	GetRentRollCollection
        ' Purpose:	Returns a rentroll collection for a property.
        ' Arguments:	long
        ' Returns:	clsRentRollCollection
        '-------------------------------------------------------------------------------
        Return objRentRoll.GetRentRollCollection(PropertyUC)
    End Function
    ''' <summary>
    ''' ParentProp is passed along with the collection; ParentPropertyUC is not checked against it
    ''' here.
    ''' </summary>
    Public Function SaveRentRollCollection(ByVal ParentPropertyUC As Long, ByVal RentRollcol As ZallaLix.clsRentRollCollection, ByVal ParentProp As ZallaLix.clsProperty) As Boolean
        '-------------------------------------------------------------------------------
        ' Procedure:	SaveRentRollCollection
        ' Purpose:	Add RentRoll as a Collection
        ' Arguments:	long, ByVal rentrollCollection As ZallaLix.clsRentRollCollection, ByVal ParentProp As ZallaLix.clsProperty
        ' Returns:	boolean
        '-------------------------------------------------------------------------------
        Return objRentRoll.SaveRentRollCollection(ParentPropertyUC, RentRollcol, ParentProp)
    End Function

#End Region

End Class

'_______________________________________________________________________________SRBLPropertyRelatedSalesPeople
Public Class SRBLPropertyRelatedSalespeople
#Region " Private Variables "
    Private objPropertyRelatedSalespeople As SYSATRAPropertyRelatedSalespeople

#End Region

#Region " Constructor "
    Public Sub New()
        objPropertyRelatedSalespeople = New SYSATRAPropertyRelatedSalespeople("TalneVio LLC", "TalneVio")
    End Sub
#End Region

#Region " Public Functions "

    ''' <summary>
    ''' Returns the data layer's enum value unchanged.
    ''' </summary>
    Public Function GetUserPropertyRelationship(ByVal Propertyuc As Long, ByVal abookuc As Long) As FenriLio.Enums.eUserDealPropertyRelationships
        '-------------------------------------------------------------------------------
        ' Procedure:	GetUserPropertyRelationship
        ' Purpose:	Gets the relationship of the user to the property
        ' Arguments:	Propertyuc As Long, ByVal abookuc As Long
        ' Returns:	FenriLio.Enums.eUserDealPropertyRelationships
        '-------------------------------------------------------------------------------
        Return objPropertyRelatedSalespeople.GetUserPropertyRelationship(Propertyuc, abookuc)
    End Function
    Public Function DeletePropertyRelatedSalespersonIndividual(ByVal propertyuc As Long, ByVal ABookUC As Long) As Boolean
        '-------------------------------------------------------------------------------
        ' Procedure:	DeletePropertyRelatedSalespersonIndividual
        ' Purpose:	Deletes a PropertyRelatedSalesperson relationship. The relationship will be deleted only if the linking table ID is passed in and there
        '           are saved related salespeople. It won't delete if there are unsaved related salespeople. I this second case the agent was recently added
        '           but was canceled by the user.
        ' Arguments:  propertyuc As Long, ByVal ABookUC As Long
        ' Returns:	Boolean
        '-------------------------------------------------------------------------------
        Return objPropertyRelatedSalespeople.DeletePropertyRelatedSalespersonIndividual(propertyuc, ABookUC)
    End Function

    Public Function AddPropertyRelatedSalespersonIndividual(ByVal propertyUC As Long, ByVal Salesperson As ZallaLix.clsPropertyRelatedSalespeople) As Boolean
        '-------------------------------------------------------------------------------
        ' Procedure:	AddPropertyRelatedSalespersonIndividual
        ' Purpose:	Adds a Related SalesPerson.
        ' Arguments:	propertyUC As Long, ByVal Salesperson as clsPropertyRelatedSalesPeople
        ' Returns:	Boolean
        '-------------------------------------------------------------------------------
        Return objPropertyRelatedSalespeople.AddPropertyRelatedSalespeople(propertyUC, Salesperson)
    End Function

    ''' <summary>
    ''' Saves the whole watcher collection in one call rather than adding watchers one at a time
    ''' through AddPropertyRelatedSalespersonIndividual.
    ''' </summary>
    Public Function AddPropertyWatchers(ByVal propertyUC As Long, ByVal watchers As ZallaLix.clsPropertyRelatedSalespeopleCollection) As Boolean
        '-------------------------------------------------------------------------------
        ' Procedure:	AddPropertyWatchers
        ' Purpose:	Adds a collection of Related SalesPerson Watchers.
        ' Arguments:	propertyuc as long viewers that need access to it...
        ' Returns:	Boolean
        '-------------------------------------------------------------------------------
        Return objPropertyRelatedSalespeople.SaveRelatedSalespeopleCollectionOnProperty(propertyUC, watchers, True)
    End Function
#End Region

End Class

'_______________________________________________________________________________SRPropertyFinancial
Public Class SRBLPropertyFinancial
    '-------------------------------------------------------------------------------
    'Business Logic
    '-------------------------------------------------------------------------------
#Region " Private Variables "
    Private objPropertyFinancial As SYSATRAPropertyFinancial

#End Region

#Region " Constructor "
    Public Sub New()
        objPropertyFinancial = New SYSATRAPropertyFinancial("TalneVio LLC", "TalneVio")
    End Sub
#End Region

#Region " Public Functions "

#Region " CRUD  "
    Public Function SavePropertyFinancial(ByVal propfin As clsPropertyFinancial) As Boolean
        '-------------------------------------------------------------------------------
        ' Procedure:	SavePropertyFinancial
        ' Purpose:	Add property financial
        ' Arguments:	ByVal propfin As ZallaLix.clsPropertyFinancial
        ' Returns:	Boolean
        '-------------------------------------------------------------------------------
        Try
            ' Every method in this class rethrows as a plain Exception with the original message
            ' and inner exception.
            Return objPropertyFinancial.SavePropertyFinancial(propfin)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try


    End Function
    Public Function GetPropertyFinancial(ByVal PropertyUC As Long) As ZallaLix.clsPropertyFinancial
        Try
            Return objPropertyFinancial.GetPropertyFinancial(PropertyUC)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function
    ''' <summary>
    ''' This overload selects a financial record by calculator type and login rather than by
    ''' property.
    ''' </summary>
    Public Function GetPropertyFinancial(ByVal CalculatorType As ZallaLix.SYSATRAPropertyFinancial.eCalculatorType, ByVal UserLogin As String) As ZallaLix.clsPropertyFinancial
        Try
            Return objPropertyFinancial.GetPropertyFinancial(CalculatorType, UserLogin)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function
    Public Function DeletePropertyFinancial(ByVal PropertyUC As Long) As Boolean
        Try
            Return objPropertyFinancial.DeletePropertyFinancial(PropertyUC)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function
    Public Function GetPropertyFinancialList() As TalneVioDataSet
        '-------------------------------------------------------------------------------
        ' Procedure:	GetPropertyFinancialList
        ' Purpose:	Returns a dataset of property financials.
        ' Arguments:	none
        ' Returns:	TalneVioDataSet
        '-------------------------------------------------------------------------------
        Try
            Dim ds As DataSet
            ds = objPropertyFinancial.GetPropertyFinancialList()
            ' Same as the to-do list: the rename decides which table of TalneVioDataSet the merged
            ' rows land in.
            ds.Tables(0).TableName = "usp_GetPropertyFinancials"
            '-- any process that may need to be done to the ds here
            Dim typedDS As New TalneVioDataSet
            typedDS.Merge(ds)
            Return typedDS
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function
#End Region

#End Region

End Class
