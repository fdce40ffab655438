''' <summary>
''' The kinds of content view a folder can show. Each folder maps a kind to its view control in
''' GetTypeOfView.
''' </summary>
Public Enum ContentViewType
    GridView
    ScheduleView
    CalculatorView
End Enum

''' <summary>
''' Where a folder view shows its reading pane.
''' </summary>
Public Enum ReadingPaneLocation
    Off
End Enum

''' <summary>
''' Where a folder view shows its search pane.
''' </summary>
Public Enum SearchPaneLocation
    Off
End Enum
