' Forwards Outlook category map operations, mostly keyed by a user ID, to one
' ZallaLix.SYSATRAOutlookCategories object created with each instance of the class. No method adds
' logic of its own, so results and exceptions come straight from that object.
Option Strict Off
Option Explicit On

Imports System.Security.Cryptography

Public Class SRBLOutlookCategories

    Private objOutlookCategories As New ZallaLix.SYSATRAOutlookCategories("Contoso Ltd", "ACCESS_KEY_PLACEHOLDER")

    Public Function SaveOutlookCategoriesMap(ByVal myMapCollection As ZallaLix.clsOutlookMap) As Boolean
        Return objOutlookCategories.SaveOutlookCategoriesMap(myMapCollection)
    End Function

    Public Function GetOutlookCategoriesMap(ByVal CurrentUserID As String) As ZallaLix.clsOutlookFieldMap
        Return objOutlookCategories.GetOutlookCategoriesMap(CurrentUserID)
    End Function

    Public Function DoesMapExist(ByVal CurrentUserID As String) As Boolean
        Return objOutlookCategories.DoesMapExist(CurrentUserID)
    End Function

    Public Function GetOutlookCategoryFromSimpleCategory(ByVal UserID As String, ByVal ABookUC_FK As Integer) As String
        Return objOutlookCategories.GetOutlookCategoryFromSimpleCategory(UserID, ABookUC_FK)
    End Function

    ''' <summary>
    ''' No return type is declared, so under Option Strict Off this returns an Object holding
    ''' whatever SaveIndividualCategoryMap yields.
    ''' </summary>
    Public Function SaveIndividualMap(ByVal UserID As String, ByVal myFieldMap As ZallaLix.clsOutlookFieldMap)
        Return objOutlookCategories.SaveIndividualCategoryMap(UserID, myFieldMap)
    End Function

End Class
