' Stores and reads a user's PDA sync settings through stored procedures. SavePDAMap writes the
' options row, then one row per phone priority, address priority and custom field mapping, and
' returns the user code. For a new entry that code comes from GetNextUniqueCode; otherwise
' DeletePDAMap runs before the update procedure. GetPDAUserUC finds the code for a user and PDA
' type, and GetPDAUserMap rebuilds a clsPDAMap from it. Every method sets the inherited SQL member
' to a procedure name, calls InitializeCommand, adds parameters, then executes or fills a DataSet,
' so each database call must finish that sequence before the next starts.
Imports Microsoft.VisualBasic
Imports System.Data.SqlClient

Public Class SRDAPDASync : Inherits SYSATRABase

    Public Sub New(ByVal Company As String, ByVal Application As String)
        MyBase.New(Company, Application)
    End Sub

    Public Overloads Sub Dispose()
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' Returns the user code that all rows written here share. With NewEntry True the code is
    ''' generated and written back into myPDAMap, so the caller's object carries it afterwards. For
    ''' example, if GetNextUniqueCode yields 17, the options row, every priority row and every
    ''' custom-map row get 17, and 17 is returned.
    ''' </summary>
    Public Function SavePDAMap(ByVal myPDAMap As clsPDAMap, Optional ByVal NewEntry As Boolean = False) As Integer
        Dim i As Integer

        If NewEntry Then
            ' new ID (sent from front for update)
            myPDAMap.PDAUserUC = CInt(Me.GetNextUniqueCode("tblPDAUsers", "PDAUserUC", "", 0, False))
            'New Entry

            SQL = "usp_SavePDAUserOptions"
            ' The code is assigned to the map before this insert so that the loops after the If
            ' can reuse it for the child rows.
            Call InitializeCommand()
            AddParameter("@PDAUserUC", SqlDbType.Int, 4, myPDAMap.PDAUserUC)
            AddParameter("@UserID_FK", SqlDbType.VarChar, 100, myPDAMap.UserID)
            AddParameter("@PDATypeUC_FK", SqlDbType.Int, 4, myPDAMap.PDAType)
            AddParameter("@FileAs", SqlDbType.Int, 4, myPDAMap.FileAs)
            AddParameter("@SyncPrivate", SqlDbType.Bit, 1, myPDAMap.SyncPrivateItems)
            AddParameter("@SyncContacts", SqlDbType.Bit, 1, myPDAMap.SyncContacts)
            AddParameter("@SyncToDos", SqlDbType.Bit, 1, myPDAMap.SyncToDos)
            AddParameter("@SyncAppointments", SqlDbType.Bit, 1, myPDAMap.SyncAppointments)

            AddParameter("@DuplicateAppointments", SqlDbType.Int, 4, myPDAMap.DuplicateAppointments)
            AddParameter("@DuplicateToDos", SqlDbType.Int, 4, myPDAMap.DuplicateToDos)
            AddParameter("@DuplicateContacts", SqlDbType.Int, 4, myPDAMap.DuplicateContacts)

            AddParameter("@OtherSyncTodos", SqlDbType.Bit, 1, myPDAMap.OutsideSyncTodos)
            AddParameter("@OtherSyncContacts", SqlDbType.Bit, 1, myPDAMap.OutsideSyncContacts)
            AddParameter("@OtherSyncAppointments", SqlDbType.Bit, 1, myPDAMap.OutsideSyncAppointments)

            ExecuteStoredProcedure()

        Else
            'Update
            Me.DeletePDAMap(myPDAMap.PDAUserUC)
            'reinsert
            SQL = "usp_UpdatePDAUserOptions"
            ' This runs after DeletePDAMap with ResetType left False, and it reuses the code
            ' already in myPDAMap. Unlike the insert branch, it sends neither UserID nor PDA type.
            Call InitializeCommand()
            AddParameter("@PDAUserUC", SqlDbType.Int, 4, myPDAMap.PDAUserUC)
            AddParameter("@FileAs", SqlDbType.Int, 4, myPDAMap.FileAs)
            AddParameter("@SyncPrivate", SqlDbType.Bit, 1, myPDAMap.SyncPrivateItems)
            AddParameter("@SyncContacts", SqlDbType.Bit, 1, myPDAMap.SyncContacts)
            AddParameter("@SyncToDos", SqlDbType.Bit, 1, myPDAMap.SyncToDos)
            AddParameter("@SyncAppointments", SqlDbType.Bit, 1, myPDAMap.SyncAppointments)

            AddParameter("@DuplicateAppointments", SqlDbType.Int, 4, myPDAMap.DuplicateAppointments)
            AddParameter("@DuplicateToDos", SqlDbType.Int, 4, myPDAMap.DuplicateToDos)
            AddParameter("@DuplicateContacts", SqlDbType.Int, 4, myPDAMap.DuplicateContacts)

            AddParameter("@OtherSyncTodos", SqlDbType.Bit, 1, myPDAMap.OutsideSyncTodos)
            AddParameter("@OtherSyncContacts", SqlDbType.Bit, 1, myPDAMap.OutsideSyncContacts)
            AddParameter("@OtherSyncAppointments", SqlDbType.Bit, 1, myPDAMap.OutsideSyncAppointments)
            ExecuteStoredProcedure()
        End If


        ' The three loops run for both the insert and update branches. A count of zero skips a
        ' loop entirely. With GetPhoneCount = 3, i runs 0 to 2 and usp_SavePDAPriority is called
        ' three times, each after a fresh InitializeCommand.
        For i = 0 To myPDAMap.GetPhoneCount - 1
            SQL = "usp_SavePDAPriority"
            Call InitializeCommand()
            AddParameter("@PDAUserUC_FK", SqlDbType.VarChar, 100, myPDAMap.PDAUserUC)
            AddParameter("@Process", SqlDbType.VarChar, 50, "PHONE")
            AddParameter("@Priority", SqlDbType.Int, 4, myPDAMap.GetPhonePriorityData(i).Priority)
            AddParameter("@FieldUC_FK", SqlDbType.VarChar, 50, myPDAMap.GetPhonePriorityData(i).SRField)
            ExecuteStoredProcedure()
        Next
        ' The same procedure as the phone loop is used here; only the Process value "ADDRESS"
        ' versus "PHONE" tells the two priority lists apart.
        For i = 0 To myPDAMap.GetAddressCount - 1
            SQL = "usp_SavePDAPriority"
            Call InitializeCommand()
            AddParameter("@PDAUserUC_FK", SqlDbType.VarChar, 100, myPDAMap.PDAUserUC)
            AddParameter("@Process", SqlDbType.VarChar, 50, "ADDRESS")
            AddParameter("@Priority", SqlDbType.Int, 4, myPDAMap.GetAddressPriorityData(i).Priority)
            AddParameter("@FieldUC_FK", SqlDbType.VarChar, 50, myPDAMap.GetAddressPriorityData(i).SRField)
            ExecuteStoredProcedure()
        Next

        ' Each index pairs one PDA field with one SR field for this user code.
        For i = 0 To myPDAMap.GetCustomFieldCount - 1
            SQL = "usp_SavePDACustomMap"
            Call InitializeCommand()
            AddParameter("@PDAUserUC_FK", SqlDbType.Int, 4, myPDAMap.PDAUserUC)
            AddParameter("@PDAFieldUC_FK", SqlDbType.Int, 4, myPDAMap.GetCustomMapData(i).PDAField)
            AddParameter("@SRFieldUC_FK", SqlDbType.Int, 4, myPDAMap.GetCustomMapData(i).SRField)
            ExecuteStoredProcedure()
        Next

        ' This is either the freshly generated code or, for an update, the code the caller passed
        ' in.
        Return myPDAMap.PDAUserUC

    End Function

    ''' <summary>
    ''' SavePDAMap calls this before re-saving an existing map, using the default ResetType of
    ''' False.
    ''' </summary>
    Public Function DeletePDAMap(ByVal PDAUserUC As Integer, Optional ByVal ResetType As Boolean = False) As Boolean

        SQL = "usp_DeletePDAMap"
        Call InitializeCommand()
        AddParameter("@PDAUserUC", SqlDbType.Int, 4, PDAUserUC)
        ' IIf yields the same Boolean it was given, so ResetType is sent unchanged as a bit.
        AddParameter("@ResetType", SqlDbType.Bit, 1, IIf(ResetType, True, False))
        ExecuteStoredProcedure()


    End Function

    ''' <summary>
    ''' Only the first returned row is read. The result is 0 when the PDaUserUC column is DBNull,
    ''' and also 0 when there are no rows, because the function's default value is then returned.
    ''' </summary>
    Public Function GetPDAUserUC(ByVal PDAType As Integer, Optional ByVal SRUserID As String = "") As Integer
        Dim myData As New DataSet
        SQL = "usp_GetPDAUserUC"
        Call InitializeCommand()
        ' An empty SRUserID sends DBNull for the user parameter instead of an empty string.
        If SRUserID = "" Then
            AddParameter("@UserID_FK", SqlDbType.VarChar, 100, System.DBNull.Value)
        Else
            AddParameter("@UserID_FK", SqlDbType.VarChar, 100, SRUserID)
        End If
        AddParameter("@PdaType", SqlDbType.Int, 4, PDAType)

        FillDataSet(myData, "usp_GetPDAUserUC")
        If myData.Tables("usp_GetPDAUserUC").Rows.Count > 0 Then
            If Not IsDBNull(myData.Tables("usp_GetPDAUserUC").Rows(0)("PDaUserUC")) Then
                GetPDAUserUC = CInt(myData.Tables("usp_GetPdaUserUC").Rows(0)("PDaUserUC"))
            Else
                'no sync data
                GetPDAUserUC = 0
            End If
        End If


    End Function

    ''' <summary>
    ''' Always returns a new clsPDAMap. When no row matches, the object keeps its defaults and
    ''' PDAUserUC is not set from the argument. The columns read with CStr, CInt or CBool alone must
    ''' not be DBNull, since those conversions throw on it.
    ''' </summary>
    Public Function GetPDAUserMap(ByVal PDAUserUC As Integer) As clsPDAMap
        Dim Reader As DataSet = New DataSet
        Dim PDAUserMap As New clsPDAMap

        SQL = "usp_GetPDAUserMap"
        Call InitializeCommand()
        AddParameter("@PDAUserUC", SqlDbType.Int, 4, PDAUserUC)

        FillDataSet(Reader, "usp_GetPDAUserMap")

        If Reader.Tables("usp_GetPDAUserMap").Rows.Count > 0 Then

            PDAUserMap.PDAUserUC = PDAUserUC
            PDAUserMap.UserID = CStr(Reader.Tables("usp_GetPDAUserMap").Rows(0)("UserID_FK"))


            PDAUserMap.PDAType = CInt(Reader.Tables("usp_GetPDAUserMap").Rows(0)("PDATypeUC_FK"))
            PDAUserMap.FileAs = CInt(Reader.Tables("usp_GetPDAUserMap").Rows(0)("FileAs"))
            ' Appending "" turns a DBNull user name into an empty string.
            PDAUserMap.PDAUserName = CStr(Reader.Tables("usp_GetPDAUserMap").Rows(0)("PDAUserName") & "")

            PDAUserMap.SyncPrivateItems = CBool(Reader.Tables("usp_GetPDAUserMap").Rows(0)("SyncPrivateItems"))
            PDAUserMap.SyncToDos = CBool(Reader.Tables("usp_GetPDAUserMap").Rows(0)("SyncToDos"))
            PDAUserMap.SyncContacts = CBool(Reader.Tables("usp_GetPDAUserMap").Rows(0)("SyncContacts"))
            PDAUserMap.SyncAppointments = CBool(Reader.Tables("usp_GetPDAUserMap").Rows(0)("SyncAppointments"))


            ' Val over the concatenated string maps DBNull to 0 instead of throwing; for example,
            ' a stored "2" becomes 2 and NULL becomes 0.
            PDAUserMap.DuplicateAppointments = CInt(Val(Reader.Tables("usp_GetPDAUserMap").Rows(0)("DuplicateAppointments") & ""))
            PDAUserMap.DuplicateToDos = CInt(Val(Reader.Tables("usp_GetPDAUserMap").Rows(0)("DuplicateToDos") & ""))
            PDAUserMap.DuplicateContacts = CInt(Val(Reader.Tables("usp_GetPDAUserMap").Rows(0)("DuplicateContacts") & ""))

            PDAUserMap.OutsideSyncAppointments = CBool(Reader.Tables("usp_GetPDAUserMap").Rows(0)("OtherSyncAppointments"))
            PDAUserMap.OutsideSyncContacts = CBool(Reader.Tables("usp_GetPDAUserMap").Rows(0)("OtherSyncContacts"))
            PDAUserMap.OutsideSyncTodos = CBool(Reader.Tables("usp_GetPDAUserMap").Rows(0)("OtherSyncTodos"))
            PDAUserMap.UserRanInstall = CBool(Reader.Tables("usp_GetPDAUserMap").Rows(0)("UserRanInstall"))
        End If

        Return PDAUserMap
    End Function

    ''' <summary>
    ''' Returns False both when the count row is missing and when NumUsers is 0 or less.
    ''' </summary>
    Public Function DoesPDAMapExist() As Boolean
        Dim myData As New DataSet

        SQL = "usp_GetPDAUserCount"
        Call InitializeCommand()
        FillDataSet(myData, "usp_GetPDAUserCount")

        If myData.Tables("usp_GetPDAUserCount").Rows.Count > 0 Then
            If myData.Tables("usp_GetPDAUserCount").Rows(0)("NumUsers") > 0 Then
                DoesPDAMapExist = True
            Else
                DoesPDAMapExist = False
            End If
        End If


    End Function

    ''' <summary>
    ''' Takes UserID_FK from the first row only. Appending "" maps DBNull to an empty string. No
    ''' parameters are sent.
    ''' </summary>
    Public Function GetPDAUserLoginID() As String
        Dim myData As New DataSet
        SQL = "usp_GetPDAUserLoginID"
        Call InitializeCommand()
        FillDataSet(myData, "usp_GetPDAUserLoginID")
        If myData.Tables("usp_GetPDAUserLoginID").Rows.Count > 0 Then
            Return CStr(myData.Tables("usp_GetPDAUserLoginID").Rows(0)("UserID_FK") & "")
        End If

    End Function

    ''' <summary>
    ''' GetPDAUserMap later reads the UserRanInstall column back into the map for the same code.
    ''' </summary>
    Public Function SaveInstallerStatus(ByVal PDAUserUC As Integer)
        SQL = "usp_UserRanInstall"
        Call InitializeCommand()
        AddParameter("@PDAUserUC", SqlDbType.Int, 4, PDAUserUC)
        ExecuteStoredProcedure()

    End Function


End Class
