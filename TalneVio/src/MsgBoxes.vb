' Wraps MsgBox in shared helpers so that forms show confirmations, missing or invalid input
' warnings and errors with consistent wording, icons and titles. The question helpers return the
' MsgBoxResult for the caller to branch on. The range validators show a warning and return False
' when a from/to pair is out of order, and return True otherwise.
Option Explicit On

Imports FenriLio

Namespace [Global]
Public Class MsgBoxes

    Public Shared Sub [Save]()
        MsgBox("Saved", MsgBoxStyle.Information, "Saved")
    End Sub

    ''' <summary>
    ''' Returns Yes, No or Cancel, with No and Cancel as distinct values.
    ''' </summary>
    Public Shared Function [Delete]() As MsgBoxResult
        Return MsgBox("Are you sure you want to delete?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, "Delete?")
    End Function

    Public Shared Function [Edit](ByVal msg As String) As MsgBoxResult
        Return MsgBox(msg & " Are you sure you want to edit it?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, "Edit?")
    End Function

    Public Shared Function WouldYouLikeToSave() As MsgBoxResult
        Return MsgBox("Would you like to save changes?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, "Save?")
    End Function

    Public Shared Sub MissingInfo(ByVal missingInformation As String)
        MsgBox("You must enter " & missingInformation & ".", MsgBoxStyle.Exclamation, "Missing Info")
    End Sub

    Public Shared Sub StandardMissingInfo(ByVal msg As String)
        MsgBox(msg, MsgBoxStyle.Exclamation, "Missing Info")
    End Sub

    Public Shared Sub DuplicateInfo(ByVal msg As String)
        MsgBox(msg, MsgBoxStyle.Exclamation, "Duplicate Info")
    End Sub

    Public Shared Sub InvalidInfo(ByVal invalidInformation As String, ByVal requiredFormat As String)
        MsgBox(invalidInformation & " must be " & requiredFormat & ".", MsgBoxStyle.Critical, "Invalid Info")
    End Sub

    ''' <summary>
    ''' The buttons default to Yes/No/Cancel with a question icon; pass another MsgBoxStyle to
    ''' change them.
    ''' </summary>
    Public Shared Function StandardQuestion(ByVal msg As String, Optional ByVal msgButtons As MsgBoxStyle = MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, Optional ByVal msgTitle As String = "TalneVio") As MsgBoxResult
        Return MsgBox(msg, msgButtons, msgTitle)
    End Function

    Public Shared Sub StandardInformation(ByVal msg As String, Optional ByVal msgTitle As String = "TalneVio")
        MsgBox(msg, MsgBoxStyle.Information, msgTitle)
    End Sub

    ''' <summary>
    ''' Error and warning show the same exclamation icon and differ only in name.
    ''' </summary>
    Public Shared Sub StandardError(ByVal msg As String, Optional ByVal msgTitle As String = "TalneVio")
        MsgBox(msg, MsgBoxStyle.Exclamation, msgTitle)
    End Sub

    Public Shared Sub StandardWarning(ByVal msg As String, Optional ByVal msgTitle As String = "TalneVio")
        MsgBox(msg, MsgBoxStyle.Exclamation, msgTitle)
    End Sub

    ''' <summary>
    ''' program is inserted both in the message text and in the title, so "Excel" gives the title
    ''' "Microsoft Excel".
    ''' </summary>
    Public Shared Sub OfficeError(ByVal program As String)
        MsgBox("Microsoft " & program & " is either not installed on your computer or TalneVio does not support your version of " & program & ".  Contact TalneVio's customer support department at 800-555-0100 for more information.", MsgBoxStyle.Critical, "Microsoft " & program)
    End Sub

    ''' <summary>
    ''' The check runs only when both fields are filled, and equal values pass; Val reads the
    ''' leading number, so "10abc" counts as 10. From 5 and To 3 shows the warning and returns
    ''' False.
    ''' </summary>
    Public Shared Function IsValidNumericRangeFrom(ByVal fromvalue As String, ByVal tovalue As String, ByVal fieldname As String) As Boolean
        Dim rtn As Boolean = True
        If fromvalue <> "" And tovalue <> "" Then
            If Val(fromvalue) > Val(tovalue) Then
                StandardWarning("From '" & fieldname & "' must be less than the To '" & fieldname & "'.  Please correct!")
                rtn = False
            End If
        End If
        Return rtn
    End Function

    ''' <summary>
    ''' Same comparison as IsValidNumericRangeFrom, with the message worded for the To field.
    ''' </summary>
    Public Shared Function IsValidNumericRangeTo(ByVal fromvalue As String, ByVal tovalue As String, ByVal fieldname As String) As Boolean
        Dim rtn As Boolean = True
        If fromvalue <> "" And tovalue <> "" Then
            If Val(tovalue) < Val(fromvalue) Then
                StandardWarning("To '" & fieldname & "' must be greater than the From '" & fieldname & "'.  Please correct!")
                rtn = False
            End If
        End If
        Return rtn
    End Function

    ''' <summary>
    ''' If either value does not parse as a date, the pair is accepted; equal dates also pass.
    ''' </summary>
    Public Shared Function IsValidDateRangeFrom(ByVal fromvalue As String, ByVal tovalue As String, ByVal fieldname As String) As Boolean
        Dim rtn As Boolean = True
        If IsDate(fromvalue) And IsDate(tovalue) Then
            If CDate(fromvalue) > CDate(tovalue) Then
                StandardWarning("From '" & fieldname & "' must be before the To '" & fieldname & "'.  Please correct!")
                rtn = False
            End If
        End If
        Return rtn
    End Function

    Public Shared Function IsValidDateRangeTo(ByVal fromvalue As String, ByVal tovalue As String, ByVal fieldname As String) As Boolean
        Dim rtn As Boolean = True
        If IsDate(fromvalue) And IsDate(tovalue) Then
            If CDate(tovalue) < CDate(fromvalue) Then
                StandardWarning("To '" & fieldname & "' must be after the From '" & fieldname & "'.  Please correct!")
                rtn = False
            End If
        End If
        Return rtn
    End Function

    Public Shared Sub RestrictedItemsCantEdit()
        ' No style is given, so the box shows only an OK button and no icon.
        MsgBox("This collection contains one or more restricted items." & vbNewLine & _
               "Only users with proper security rights can make changes to this collection.", , "Restricted Information")
    End Sub

    ''' <summary>
    ''' Only the contact, property and deal tables get a name; any other value leaves tablename
    ''' Nothing, and the message then reads "This  is read-only".
    ''' </summary>
    Public Shared Sub FormIsReadOnly(type As Enums.eTables)
        Dim tablename As String
        If (type = Enums.eTables.eContactTable) Then
            tablename = "contact"
        ElseIf (type = Enums.eTables.ePropertyTable) Then
            tablename = "property"
        ElseIf (type = Enums.eTables.eDealTable) Then
            tablename = "transaction"
        End If

        MsgBox("This " & tablename & " is read-only and changes can not be saved.", , "Read Only")
    End Sub

End Class
End Namespace
