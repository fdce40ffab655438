' Builds Janus context menus from DataTable rows, one command per row, with key and caption taken
' from two named columns; it can attach the menu to a button as its drop-down, and command images
' can be set or cleared later by position.
Imports Janus.Windows.EditControls
Imports Janus.Windows.UI.CommandBars

Namespace [Global].Functions
Public Class Dropdown
    Public Shared Function MakeIntoDropdownButton( _
    ByVal btn As UIButton, _
    ByVal dt As DataTable, _
    Optional ByVal keymember As String = "Value", _
    Optional ByVal textmember As String = "Display") _
    As Janus.Windows.UI.CommandBars.UIContextMenu

        Dim menu As New Janus.Windows.UI.CommandBars.UIContextMenu
        btn.ButtonStyle = ButtonStyle.DropDown
        ' An empty table still yields an empty menu, which is still attached to the button.
        If dt.Rows.Count > 0 Then
            For i As Integer = 0 To dt.Rows.Count - 1
                ' With the defaults, a row whose Value is 3 and Display is Open becomes a command
                ' keyed "3" and captioned "Open".
                menu.Commands.Add(New UICommand(dt.Rows(i)(keymember) & "", dt.Rows(i)(textmember) & ""))
            Next
        End If
        btn.DropDownContextMenu = menu
        Return menu
    End Function

    'Image functionality
    Public Shared Sub AddPictureToContextMenu(ByVal menu As UIContextMenu, ByVal Index As Integer, ByVal img As System.Drawing.Image)
        ' Commands are added in row order, so Index is the source row's position and must be
        ' within the menu's command count.
        menu.Commands(Index).Image = img
    End Sub
    Public Shared Sub ClearPictureFromContextMenu(ByVal menu As UIContextMenu, ByVal Index As Integer)
        menu.Commands(Index).Image = Nothing
    End Sub
    Public Shared Sub ClearPictureFromAllContextMenu(ByVal menu As UIContextMenu)
        For i As Integer = 0 To menu.Commands.Count - 1
            menu.Commands(i).Image = Nothing
        Next
    End Sub
    '-------------------

    Public Shared Function MakeIntoContextMenu( _
        ByVal dt As DataTable, _
        Optional ByVal keymember As String = "Value", _
        Optional ByVal textmember As String = "Display") _
        As Janus.Windows.UI.CommandBars.UIContextMenu
        Dim menu As New Janus.Windows.UI.CommandBars.UIContextMenu
        If dt.Rows.Count > 0 Then
            For i As Integer = 0 To dt.Rows.Count - 1
                ' Builds the same commands as the drop-down version but leaves the menu
                ' unattached.
                menu.Commands.Add(New UICommand(dt.Rows(i)(keymember) & "", dt.Rows(i)(textmember) & ""))
            Next
        End If

        Return menu

    End Function

End Class
End Namespace
