' Loads the on/off flags for optional features into one clsCustomFeatures object by reading every
' row from usp_GetCustomFeatures and matching each row's code against FenriLio's feature enum.
Option Explicit On

Imports FenriLio
Imports ZallaLix.Global.Constants
Imports ZallaLix.Global.Enums
Imports ZallaLix.Global.Structures

Public Class SYSATRACustomFeatures
    Inherits SYSATRABase

    Public Sub New(ByVal Company As String, ByVal Application As String)

        MyBase.New(Company, Application)

    End Sub

    Public Overloads Sub Dispose()
        MyBase.Dispose()
    End Sub

    Public Function GetCustomFeatures() As clsCustomFeatures

        Dim ds As DataSet
        Dim dt As DataTable
        Dim features As clsCustomFeatures
        Dim i As Integer

        Try
            ds = New DataSet

            SQL = "usp_GetCustomFeatures"

            InitializeCommand()
            FillDataSet(ds, "usp_GetCustomFeatures")

            features = New clsCustomFeatures

            dt = ds.Tables("usp_GetCustomFeatures")
            If dt.Rows.Count > 0 Then
                For i = 0 To dt.Rows.Count - 1
                    ' Only the codes for divisions, deal teams and leads are copied, each as the
                    ' text of its YesNo column; rows with other codes are skipped, and if two rows
                    ' share a code the later one wins.
                    If dt.Rows(i).Item("CustomFeatureUC") = FenriLio.Enums.eCustomFeatures.eDivisions Then
                        features.Divisions = CStr(dt.Rows(i).Item("CustomFeatureYesNo") & "")
                    ElseIf dt.Rows(i).Item("CustomFeatureUC") = FenriLio.Enums.eCustomFeatures.eDealTeams Then
                        features.DealTeams = CStr(dt.Rows(i).Item("CustomFeatureYesNo") & "")
                    ElseIf dt.Rows(i).Item("CustomFeatureUC") = FenriLio.Enums.eCustomFeatures.eLeads Then
                        features.Leads = CStr(dt.Rows(i).Item("CustomFeatureYesNo") & "")
                    End If
                Next
            End If

        Catch ex As Exception
            ' The rethrown exception keeps the original message and takes the original's inner
            ' exception as its own inner exception.
            Throw New Exception(ex.Message, ex.InnerException)
        End Try

        Return features

    End Function

End Class
