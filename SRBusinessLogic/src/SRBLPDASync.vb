' Thin business-layer wrapper that passes PDA mapping calls (save, look up, existence check,
' delete, installer status) to a single ZallaLix.SRDAPDASync object created per instance. Each
' method returns that object's result unchanged.
Option Strict Off
Option Explicit On

Public Class SRBLPDASync

    Private objPDASync As New ZallaLix.SRDAPDASync("Contoso Ltd", "ACCESS_KEY_PLACEHOLDER")
    Private objCrypto As New RalneTo.SRCCrypto

    Public Function SavePDAMap(ByVal myPDAMap As ZallaLix.clsPDAMap, Optional ByVal NewEntry As Boolean = False) As Integer
        Return objPDASync.SavePDAMap(myPDAMap, NewEntry)
    End Function

    ''' <summary>
    ''' An omitted SRUserID is passed on as an empty string, and the data layer decides how to treat
    ''' it.
    ''' </summary>
    Public Function GetPDAUserUC(ByVal PDAType As Integer, Optional ByVal SRUserID As String = "") As Integer
        Return objPDASync.GetPDAUserUC(PDAType, SRUserID)
    End Function

    Public Function GetPDAUserMap(ByVal PDAUserUC As Integer) As ZallaLix.clsPDAMap
        Return objPDASync.GetPDAUserMap(PDAUserUC)
    End Function

    Public Function DoesPDAMapExist() As Boolean
        Return objPDASync.DoesPDAMapExist()
    End Function

    Public Function GetPDAUserLoginID() As String
        Return objPDASync.GetPDAUserLoginID()
    End Function

    Public Function DeletePDAMap(ByVal PDAUserUC As Integer, Optional ByVal ResetType As Boolean = False) As Boolean
        Return objPDASync.DeletePDAMap(PDAUserUC, ResetType)
    End Function

    ''' <summary>
    ''' Declared without a return type and never assigned, so callers always receive Nothing.
    ''' </summary>
    Public Function SaveInstallerStatus(ByVal PDAUserUC As Integer)
        Call objPDASync.SaveInstallerStatus(PDAUserUC)
    End Function

End Class
