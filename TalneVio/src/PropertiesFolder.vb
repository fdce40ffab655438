' Lists properties in a grid view with a property preview pane. Load decides whether unapproved
' items are included and fetches the list for this folder's entry type into a new dataset. It then
' creates the view, or rebinds the existing one while keeping the selected row by PropertyUC.
' Hooking the view's grid lets UpdatePropertyInfo refill the pane on each selection change.
' UpdatePropertyInfo skips a property already shown, tracked in mLastPropertyUC.
Imports System.Windows.Forms
Imports Janus.Windows.GridEX
Imports FenriLio
Imports ZallaLix

Public Class PropertiesFolder
    Inherits ApplicationFolder

    ''' <summary>
    ''' Assigned at the end of Load. Being WithEvents, it routes the current grid's SelectionChanged
    ''' to UpdatePropertyInfo.
    ''' </summary>
    Private WithEvents PropertiesGridex As GridEX
    Private Const cFolderEntity As String = "Property"
    Private Const cFolderName As String = "Properties"

    Public Sub New()
        MyBase.New()
        mFolderName = cFolderName
        mFolderEntity = cFolderEntity
        mSupportedFeatures = FolderFeatures.NewItem
    End Sub

    Protected Overrides Function GetTypeOfView(ByVal viewType As ContentViewType) As System.Type
        Select Case viewType
            Case ContentViewType.GridView
                Return GetType(PropertiesGridEXView)
            Case Else
                Return MyBase.GetTypeOfView(viewType)
        End Select
    End Function

    Public Overrides Sub Load()

        Dim bHideProgressBar As Boolean

        'If the ProgressBar is already being shown then we don't turn it off at the end
        bHideProgressBar = Not TalneVioApp.MainForm.ProgressBarIsOn
        ' The bar is hidden at the end only if this call turned it on.
        If bHideProgressBar Then TalneVioApp.MainForm.ShowProgressBar(100)

        Dim oDAL As New SRBusinessLogic.SRBLProperty()
        Dim oSecurity As New SRBusinessLogic.SRBLUserSecurity

        Dim canApprove As Boolean = TalneVioApp.CanApprove

        ' Each branch sets canApprove. It follows MainForm.showUnapproved only when the level is
        ' above Basic and HideUnapprovedDeals equals the string "True"; otherwise it is True.
        ' Example: level above Basic, setting "True", showUnapproved False gives False.
        If ZallaLix.clsSYSATRAGlobal.SoftwareLevel > FenriLio.Enums.eSoftwareLevel.eBasic Then
            If ZallaLix.Global.PublicVariables.AdminSettings.DealStatusAndApprovalSettings.HideUnapprovedDeals = "True" Then
                If MainForm.showUnapproved Then
                    canApprove = True
                Else
                    canApprove = False
                End If
            Else
                canApprove = True
            End If
        Else
            canApprove = True
        End If

        ' CBool turns the setting string into a Boolean. "True" and "False" convert, but a
        ' non-boolean string throws InvalidCastException, which Load does not catch.
        Dim allowMultiBuildings As Boolean = CBool(ZallaLix.Global.PublicVariables.AdminSettings.PropertySettings.PropertyUnitsVisibleOnMainScreen)
        
        ' Each load starts from a new dataset, filled at every software level.
        DataProvider = New TalneVioDataSet

        ' The list is merged into the new, empty dataset using the entry type converted with CInt.
        ' canApprove and allowMultiBuildings are the values worked out above.
        DataProvider.Merge(oDAL.GetPropertyListByClass(CInt(Me.mFolderEntryType), FenriLio.PublicVariables.UcsForAllPropsDealsLists, _
            ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings, FenriLio.PublicVariables.MyTeams, _
             False, FenriLio.PublicVariables.IdsForAllContactsLists, _
            TalneVioApp.CanViewPrivateProperties, canApprove, allowMultiBuildings, 0))
        TalneVioApp.MainForm.UpdateProgressBar(15)

        If mContentViewControl Is Nothing Then
            'Create the new Content View that will be used by the IApplicationFolder when it was created
            'user has the option of changing the view to another view like PreviewView
            Me.CreateContentViewControl()
        Else
            Dim oView As PropertiesGridEXView = mContentViewControl
            Dim dGridEx As GridEX = oView.GridEX
            ' The selected PropertyUC is read before RefreshGrid rebuilds the rows. Val turns "57"
            ' into 57, and an empty cell into 0, which skips the restore.
            Dim selectedCell As String = TalneVio.Global.Functions.GridEx.GetSelectedCellValue(dGridEx, "PropertyUC", True, True)
            oView.GridEX = dGridEx
            Dim uc As Long = Val(selectedCell)

            mContentViewControl.DataProvider = DataProvider
            Me.mContentViewControl.RefreshGrid()

            TalneVioApp.ab.AppMainForm.ShowCurrentFolderView()
            If uc <> 0 Then
                oView = mContentViewControl
                dGridEx = oView.GridEX
                ' Reselects the same property by PropertyUC after the refreshed rows are shown.
                Global.TalneVio.Global.Functions.GridEx.SetGridExSelection(dGridEx, "PropertyUC", uc)
                oView.GridEX = dGridEx
            End If


        End If

        TalneVioApp.MainForm.UpdateProgressBar(15)
        ' If no view was created, the grid field keeps its earlier value and its handler stays
        ' where it was.
        If Not mContentViewControl Is Nothing Then Me.PropertiesGridex = CType(mContentViewControl, PropertiesGridEXView).GridEX

        If bHideProgressBar Then TalneVioApp.MainForm.HideProgressBar()


    End Sub

    Public Overrides Sub AddNew()
        NewPropertyWizardForm.OpenNewForm(0, Nothing, "")
    End Sub


    Protected Overloads Sub CreateContentViewControl()

        If Not IsNothing(Me.CurrentView) Then
            ' With no CurrentView nothing is created. Settings are loaded before the DataProvider
            ' is bound.
            mContentViewControl = CreateContentViewControl(CurrentView.ContentViewType)
            ' Load its settings
            mContentViewControl.LoadSettings()
            If Me.DataProvider IsNot Nothing Then
                mContentViewControl.DataProvider = Me.DataProvider
            End If
        End If
    End Sub

    Protected Overrides ReadOnly Property GetPreviewControlType() As System.Type
        Get
            Return GetType(PropertyDataControl)
        End Get
    End Property

    ''' <summary>
    ''' PropertyUC last shown in the pane. It starts at 0, so a pane code of 0 skips the lookup
    ''' until another property has been shown.
    ''' </summary>
    Dim mLastPropertyUC As Long

    ''' <summary>
    ''' Only grid selection changes arrive here. The code is read from the pane's txtPropertyUC, so
    ''' the pane must already hold the new selection.
    ''' </summary>
    Protected Sub UpdatePropertyInfo(ByVal sender As Object, ByVal e As EventArgs) Handles PropertiesGridex.SelectionChanged
        Try

            Dim Dal As SRBusinessLogic.SRBLProperty


            Dim selUC As Long
            selUC = Val(CType(Me.PreviewControl, PropertyDataControl).txtPropertyUC.Text)
            If selUC = mLastPropertyUC Then Exit Sub

            Dal = New SRBusinessLogic.SRBLProperty

            Dim dt As New DataTable
            ' One row is expected. With no rows the fields keep the previous property's values,
            ' yet mLastPropertyUC still moves to the new code.
            dt = Dal.GetPropertyDataControlInfo(selUC)

            'Display the info for the selected property
            If dt.Rows.Count > 0 Then


                ' Each box is cast to a Janus edit control to set its Text. Appending "" turns a
                ' DBNull column into an empty string.
                CType(CType(Me.PreviewControl, Global.TalneVio.PropertyDataControl).txtBlock, Janus.Windows.GridEX.EditControls.EditBase).Text = dt.Rows.Item(0)("PropertyBlock") & ""
                CType(CType(Me.PreviewControl, Global.TalneVio.PropertyDataControl).txtLot, Janus.Windows.GridEX.EditControls.EditBase).Text = dt.Rows.Item(0)("PropertyLot") & ""
                CType(CType(Me.PreviewControl, Global.TalneVio.PropertyDataControl).txtNumSqFt, Janus.Windows.GridEX.EditControls.NumericEditBox).Text = dt.Rows.Item(0)("PropertySqFeet") & ""
                CType(CType(Me.PreviewControl, Global.TalneVio.PropertyDataControl).txtNumBeds, Janus.Windows.GridEX.EditControls.NumericEditBox).Text = dt.Rows.Item(0)("PropertyNumberBeds") & ""
                CType(CType(Me.PreviewControl, Global.TalneVio.PropertyDataControl).txtNumFloors, Janus.Windows.GridEX.EditControls.NumericEditBox).Text = dt.Rows.Item(0)("PropertyNumberFloors") & ""
                CType(CType(Me.PreviewControl, Global.TalneVio.PropertyDataControl).txtNumBaths, Janus.Windows.GridEX.EditControls.NumericEditBox).Text = dt.Rows.Item(0)("PropertyNumberBaths") & ""
                CType(CType(Me.PreviewControl, Global.TalneVio.PropertyDataControl).txtNumRooms, Janus.Windows.GridEX.EditControls.NumericEditBox).Text = dt.Rows.Item(0)("PropertyNumberRooms") & ""
                CType(CType(Me.PreviewControl, Global.TalneVio.PropertyDataControl).txtRoomLayout, Janus.Windows.GridEX.EditControls.EditBase).Text = dt.Rows.Item(0)("PropertyRoomLayout") & ""
                CType(CType(Me.PreviewControl, Global.TalneVio.PropertyDataControl).txtLotSize, Janus.Windows.GridEX.EditControls.EditBase).Text = dt.Rows.Item(0)("PropertyLotSize") & ""
                CType(CType(Me.PreviewControl, Global.TalneVio.PropertyDataControl).txtBuildingSize, Janus.Windows.GridEX.EditControls.EditBase).Text = dt.Rows.Item(0)("PropertyBuildingSize") & ""
                CType(CType(Me.PreviewControl, Global.TalneVio.PropertyDataControl).txtNumBuildings, Janus.Windows.GridEX.EditControls.NumericEditBox).Text = dt.Rows.Item(0)("PropertyNumberBuildings") & ""
                CType(CType(Me.PreviewControl, Global.TalneVio.PropertyDataControl).txtNumUnits, Janus.Windows.GridEX.EditControls.NumericEditBox).Text = dt.Rows.Item(0)("PropertyNumberTotalUnits") & ""

            End If

            mLastPropertyUC = selUC

        Catch ex As Exception
            ' Errors go to HandleError. mLastPropertyUC is then left unchanged, so the same
            ' property is looked up again on the next event.
            TalneVio.Global.ErrorHandling.HandleError(ex, "", False, False)
        End Try

    End Sub

End Class
