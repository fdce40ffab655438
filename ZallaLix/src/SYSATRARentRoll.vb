' Loads, saves and deletes rent roll rows for a property through members of the base class: a
' shared SQL string, InitializeCommand, AddParameter, ExecuteStoredProcedure and FillDataSet. Each
' operation sets SQL, initializes the command, adds parameters and then runs it, so those steps
' keep that order and two operations on one instance must not interleave. SaveRentRollCollection
' drives a whole property's list. It first deletes the rent rolls and properties listed on the
' parent, then creates a child property for each unlinked item or refreshes the classification of
' a linked one, and finally saves marked items through SaveRentRoll. Reads turn each returned row
' into a clsRentRoll.
Option Strict Off
Option Explicit On 
Imports System.Data.SqlClient
''' <summary>
''' The SQL text, command setup, parameter and execution members used below all come from
''' SYSATRABase.
''' </summary>
Public Class SYSATRARentRoll
    Inherits SYSATRABase

    ''' <summary>
    ''' Company and application names are passed unchanged to the base constructor.
    ''' </summary>
    Sub New(ByVal Company As String, ByVal Application As String)
        MyBase.New(Company, Application)
    End Sub


    ''' <summary>
    ''' Only forwards to the base Dispose, which this Overloads declaration hides for callers typed
    ''' as SYSATRARentRoll.
    ''' </summary>
    Public Overloads Sub Dispose()
        MyBase.Dispose()
    End Sub


    ''' <summary>
    ''' Chooses insert or update by the key. Val gives 0 for an empty, non-numeric or "0" key, so a
    ''' key of "0" gets a fresh code from GetNextUniqueCode and goes to AddRentRoll, while "57" goes
    ''' to UpdateRentRoll. The result is whatever those return.
    ''' </summary>
    Public Function SaveRentRoll(ByVal rentroll As clsRentRoll) As Boolean
        If Val(rentroll.RentRollUC) = 0 Then
            ' The new code is written back onto the object before the insert, so the insert
            ' carries it and the caller sees the key afterwards.
            rentroll.RentRollUC = GetNextUniqueCode("tblRentRoll", "RentRollUC", "", 0, False)
            Return AddRentRoll(rentroll)
        Else
            Return UpdateRentRoll(rentroll)
        End If
    End Function

    ''' <summary>
    ''' Sends the same 25 parameters, in the same order and types, as UpdateRentRoll, so a column
    ''' added to one must be added to the other. RentRollPropertyClassificationUC_FK is not sent;
    ''' SaveRentRollCollection writes classification to tblProperty instead.
    ''' </summary>
    Private Function AddRentRoll(ByVal rentroll As clsRentRoll) As Boolean

        SQL = "usp_AddRentRoll"
        ' Runs after SQL is set and before any AddParameter, the order every method in this class
        ' follows.
        InitializeCommand()

        ' Numbers go through SqlFormatNumberValue with True and -1, dates through
        ' SqlFormatDateValue and text through SqlFormatCharValue.
        AddParameter("@RentRollUC", SqlDbType.Int, 4, SqlFormatNumberValue(rentroll.RentRollUC, True, -1))
        AddParameter("@RentRollPropertyUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(rentroll.RentRollPropertyUC_FK, True, -1))
        AddParameter("@RentRollTenantNameUC_FK", SqlDbType.Char, 100, SqlFormatCharValue(rentroll.RentRollTenantNameUC_FK))
        AddParameter("@RentRollUnitNumber", SqlDbType.Char, 50, SqlFormatCharValue(rentroll.RentRollUnitNumber))
        AddParameter("@RentRollStartDate", SqlDbType.DateTime, 16, SqlFormatDateValue(rentroll.RentRollStartDate))
        AddParameter("@RentRollEndDate", SqlDbType.DateTime, 16, SqlFormatDateValue(rentroll.RentRollEndDate))
        AddParameter("@RentRollMonthlyRent", SqlDbType.Money, 8, SqlFormatNumberValue(rentroll.RentRollMonthlyRent, True, -1))
        AddParameter("@RentRollAnnualRent", SqlDbType.Money, 8, SqlFormatNumberValue(rentroll.RentRollAnnualRent, True, -1))
        AddParameter("@RentRollAnnualRentPSF", SqlDbType.Money, 8, SqlFormatNumberValue(rentroll.RentRollAnnualRentPSF, True, -1))
        AddParameter("@RentRollSqFeet", SqlDbType.Int, 4, SqlFormatNumberValue(rentroll.RentRollSqFeet, True, -1))
        AddParameter("@RentRollSecurityDeposit", SqlDbType.Char, 20, SqlFormatCharValue(rentroll.RentRollSecurityDeposit))
        AddParameter("@RentRollComments", SqlDbType.Char, 8000, SqlFormatCharValue(rentroll.RentRollComments))
        AddParameter("@RentRollDateTimeEntered", SqlDbType.DateTime, 16, SqlFormatDateValue(rentroll.RentRollDateTimeEntered))
        AddParameter("@RentRollWhoEnteredUserLogin_FK", SqlDbType.Char, 100, SqlFormatCharValue(rentroll.RentRollWhoEnteredUserLogin_FK))
        AddParameter("@RentRollDateTimeModified", SqlDbType.DateTime, 16, SqlFormatDateValue(rentroll.RentRollDateTimeModified))
        AddParameter("@RentRollWhoModifiedUserLogin_FK", SqlDbType.Char, 100, SqlFormatCharValue(rentroll.RentRollWhoModifiedUserLogin_FK))
        AddParameter("@RentRollCAM", SqlDbType.Money, 8, SqlFormatNumberValue(rentroll.RentRollCAM, True, -1))
        AddParameter("@RentRollTaxes", SqlDbType.Money, 8, SqlFormatNumberValue(rentroll.RentRollTaxes, True, -1))
        AddParameter("@RentRollInsurance", SqlDbType.Money, 8, SqlFormatNumberValue(rentroll.RentRollInsurance, True, -1))

        AddParameter("@RentRollBedrooms", SqlDbType.Int, 4, SqlFormatNumberValue(rentroll.RentRollBedrooms, True, -1))
        ' Bathrooms and Rooms are declared SmallInt although a size of 4 is passed.
        AddParameter("@RentRollBathrooms", SqlDbType.SmallInt, 4, SqlFormatNumberValue(rentroll.RentRollBathrooms, True, -1))
        AddParameter("@RentRollRooms", SqlDbType.SmallInt, 4, SqlFormatNumberValue(rentroll.RentRollRooms, True, -1))
        AddParameter("@RentRollPropSpaceTypeUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(rentroll.RentRollPropSpaceTypeUC_FK, True, -1))
        ' The percentage is the only Decimal parameter and the only number formatted with 4 rather
        ' than -1.
        AddParameter("@RentRollPercentOfSqFt", SqlDbType.Decimal, 4, SqlFormatNumberValue(rentroll.RentRollPercentOfSqFt, True, 4))
        AddParameter("@RentRollTenantName", SqlDbType.Char, 100, SqlFormatCharValue(rentroll.RentRollTenantName))

        ' Nothing returned by the procedure is read, so the True below only means no exception was
        ' raised.
        ExecuteStoredProcedure()

        Return True
    End Function
    Private Function UpdateRentRoll(ByVal rentroll As clsRentRoll) As Boolean

        SQL = "usp_UpdateRentRoll"
        InitializeCommand()

        AddParameter("@RentRollUC", SqlDbType.Int, 4, SqlFormatNumberValue(rentroll.RentRollUC, True, -1))
        AddParameter("@RentRollPropertyUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(rentroll.RentRollPropertyUC_FK, True, -1))
        AddParameter("@RentRollTenantNameUC_FK", SqlDbType.Char, 100, SqlFormatCharValue(rentroll.RentRollTenantNameUC_FK))
        AddParameter("@RentRollUnitNumber", SqlDbType.Char, 50, SqlFormatCharValue(rentroll.RentRollUnitNumber))
        AddParameter("@RentRollStartDate", SqlDbType.DateTime, 16, SqlFormatDateValue(rentroll.RentRollStartDate))
        AddParameter("@RentRollEndDate", SqlDbType.DateTime, 16, SqlFormatDateValue(rentroll.RentRollEndDate))
        AddParameter("@RentRollMonthlyRent", SqlDbType.Money, 8, SqlFormatNumberValue(rentroll.RentRollMonthlyRent, True, -1))
        AddParameter("@RentRollAnnualRent", SqlDbType.Money, 8, SqlFormatNumberValue(rentroll.RentRollAnnualRent, True, -1))
        AddParameter("@RentRollAnnualRentPSF", SqlDbType.Money, 8, SqlFormatNumberValue(rentroll.RentRollAnnualRentPSF, True, -1))
        AddParameter("@RentRollSqFeet", SqlDbType.Int, 4, SqlFormatNumberValue(rentroll.RentRollSqFeet, True, -1))
        AddParameter("@RentRollSecurityDeposit", SqlDbType.Char, 20, SqlFormatCharValue(rentroll.RentRollSecurityDeposit))
        AddParameter("@RentRollComments", SqlDbType.Char, 8000, SqlFormatCharValue(rentroll.RentRollComments))
        AddParameter("@RentRollDateTimeEntered", SqlDbType.DateTime, 16, SqlFormatDateValue(rentroll.RentRollDateTimeEntered))
        AddParameter("@RentRollWhoEnteredUserLogin_FK", SqlDbType.Char, 100, SqlFormatCharValue(rentroll.RentRollWhoEnteredUserLogin_FK))
        AddParameter("@RentRollDateTimeModified", SqlDbType.DateTime, 16, SqlFormatDateValue(rentroll.RentRollDateTimeModified))
        AddParameter("@RentRollWhoModifiedUserLogin_FK", SqlDbType.Char, 100, SqlFormatCharValue(rentroll.RentRollWhoModifiedUserLogin_FK))
        AddParameter("@RentRollCAM", SqlDbType.Money, 8, SqlFormatNumberValue(rentroll.RentRollCAM, True, -1))
        AddParameter("@RentRollTaxes", SqlDbType.Money, 8, SqlFormatNumberValue(rentroll.RentRollTaxes, True, -1))
        AddParameter("@RentRollInsurance", SqlDbType.Money, 8, SqlFormatNumberValue(rentroll.RentRollInsurance, True, -1))
        AddParameter("@RentRollBedrooms", SqlDbType.Int, 4, SqlFormatNumberValue(rentroll.RentRollBedrooms, True, -1))
        AddParameter("@RentRollBathrooms", SqlDbType.SmallInt, 4, SqlFormatNumberValue(rentroll.RentRollBathrooms, True, -1))
        AddParameter("@RentRollRooms", SqlDbType.SmallInt, 4, SqlFormatNumberValue(rentroll.RentRollRooms, True, -1))
        AddParameter("@RentRollPropSpaceTypeUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(rentroll.RentRollPropSpaceTypeUC_FK, True, -1))
        AddParameter("@RentRollPercentOfSqFt", SqlDbType.Decimal, 4, SqlFormatNumberValue(rentroll.RentRollPercentOfSqFt, True, 4))
        AddParameter("@RentRollTenantName", SqlDbType.Char, 100, SqlFormatCharValue(rentroll.RentRollTenantName))

        ExecuteStoredProcedure()

        Return True

    End Function


    '-------------------------------------------------------------------------------
    'Name:		GetRentRoll
    'Purpose:	Fills an clsRentRoll object with the values in the database
    'Arguments:	UniqueCode - Unique ID to identify the field
    '-------------------------------------------------------------------------------
    Public Function GetRentRoll(ByVal UniqueCode As Long) As clsRentRoll


        ' Set up our Data Source

        Dim ds As DataSet = New DataSet


        ' Create oour stored procedure and parameters on the Data Access Base class, then fill our table
        SQL = "usp_GetRentRoll"
        ' The key is sent as an Int parameter, while the method accepts a Long.
        InitializeCommand()
        AddParameter("@RentRollUC", SqlDbType.Int, 4, UniqueCode)
        ' The filled table is named after the procedure, and the lookup below uses that same name.
        FillDataSet(ds, "usp_GetRentRoll")

        Dim dt As DataTable

        dt = ds.Tables("usp_GetRentRoll")

        ' Only the first row is used. A missing key yields an empty clsRentRoll instead of
        ' Nothing, so callers must check its fields rather than test for Nothing.
        If dt.Rows.Count > 0 Then
            Return ConvertrentrollDataRowToClass(dt.Rows(0))
        Else
            Return New clsRentRoll
        End If

    End Function

    ''' <summary>
    ''' Removes one rent roll by key and returns True whenever the procedure runs without an
    ''' exception.
    ''' </summary>
    Public Function DeleteRentRoll(ByVal UniqueCode As Long) As Boolean

        SQL = "usp_DeleteRentRoll"
        InitializeCommand()
        AddParameter("@RentRollUC", SqlDbType.Int, 4, UniqueCode)

        ExecuteStoredProcedure()

        Return True

    End Function

    ''' <summary>
    ''' Removes every rent roll on a property with a statement built as text. Because the id is a
    ''' Long, the appended part is only digits.
    ''' </summary>
    Public Function DeleteRentRollsOnProperty(ByVal Propertyuc As Long) As Boolean

        SQL = "DELETE FROM tblRentRoll WHERE [RentRollPropertyUC_FK] = " & Propertyuc
        InitializeCommand()
        ExecuteStoredProcedure()

        Return True

    End Function
    ''' <summary>
    ''' Works only from the comma-separated list. For "12,,abc,40", Val gives 12, 0, 0 and 40, so
    ''' only properties 12 and 40 lose all their rent rolls and are then passed to
    ''' DeletePropertyFake. The other two parameters are not read.
    ''' </summary>
    Public Function DeleteRentRollsOnPropertyNotInCollection(ByVal Propertyuc As Long, ByVal rentrollcol As clsRentRollCollection, ByVal PropertyUCstoDeleteRentRoll As String) As Boolean

        Dim DAProperty As SYSATRAProperty
        ' A separate property data-access object is created with fixed company and application
        ' names and used for the property deletions.
        DAProperty = New SYSATRAProperty("TalneVio LLC", "TalneVio")

        Dim tempstr() As String
        Dim i As Integer
        Dim uc As Long
        tempstr = Split(PropertyUCstoDeleteRentRoll, ",")
        For i = 0 To UBound(tempstr)
            If (Val(tempstr(i)) > 0) Then
                uc = CLng(tempstr(i))
                SQL = "DELETE FROM tblRentRoll WHERE [RentRollPropertyUC_FK] = " & uc
                InitializeCommand()
                ExecuteStoredProcedure()
                ' Rent rolls on the property are deleted before the property itself.
                DAProperty.DeletePropertyFake(uc)
            End If
        Next

        Return True

    End Function
    ''' <summary>
    ''' Deletions run first, so properties listed in ParentProp.DeletedRentRollPropertyUCs lose
    ''' their rent rolls before any item in the collection is handled. Always returns True when
    ''' nothing throws.
    ''' </summary>
    Public Function SaveRentRollCollection(ByVal ParentPropertyuc As Long, ByVal rentrollcol As clsRentRollCollection, ByVal ParentProp As clsProperty) As Boolean
        Dim DAProperty As SYSATRAProperty
        DAProperty = New SYSATRAProperty("TalneVio LLC", "TalneVio")

        ' Passes the parent's comma-separated list of property codes whose rent rolls are to be
        ' removed.
        DeleteRentRollsOnPropertyNotInCollection(ParentPropertyuc, rentrollcol, ParentProp.DeletedRentRollPropertyUCs)

        Dim NewProp As clsProperty

        Dim rentroll As clsRentRoll

        For Each rentroll In rentrollcol
            ' A fresh property object is built for every item, and it is flagged as auto-entered
            ' even when it is never saved.
            NewProp = New clsProperty
            NewProp.AutoEntryFromRentRoll = "true"
            ' An item with no linked property gets a new child property built from the parent's
            ' address and ownership fields plus the item's own unit number and classification.
            If Val(rentroll.RentRollPropertyUC_FK) = 0 Then
                '------- Get ParentProp Info for the new property to be created.......
                NewProp.PropertyFileAsName = ParentProp.PropertyFileAsName & ", " & rentroll.RentRollUnitNumber 'needs to be called FileAsName because the next routine derives the PropertyFileAs Collection
                NewProp.PropertyStreetName = ParentProp.PropertyStreetName
                NewProp.PropertyStreetNumber = ParentProp.PropertyStreetNumber
                NewProp.PropertyBlock = ParentProp.PropertyBlock
                NewProp.PropertyCity = ParentProp.PropertyCity
                ' Classification comes from the rent roll item, not from the parent.
                NewProp.PropertyClassificationUC_FK = rentroll.RentRollPropertyClassificationUC_FK
                NewProp.PropertyHouseType = ParentProp.PropertyHouseType
                NewProp.PropertyLocation = ParentProp.PropertyLocation
                NewProp.PropertyLot = ParentProp.PropertyLot
                NewProp.PropertyMainContactABookUC_FK = ParentProp.PropertyMainContactABookUC_FK
                NewProp.PropertyMyOwn = ParentProp.PropertyMyOwn
                NewProp.PropertyNeighborhoodUC_FK = ParentProp.PropertyNeighborhoodUC_FK
                NewProp.PropertyOwningEntityABookUC_FK = ParentProp.PropertyOwningEntityABookUC_FK
                NewProp.PropertyPrivate = ParentProp.PropertyPrivate
                NewProp.PropertyState = ParentProp.PropertyState
                NewProp.PropertyTypeUC_FK = ParentProp.PropertyTypeUC_FK
                NewProp.PropertyZip = ParentProp.PropertyZip
                NewProp.PropertyUnitNumber = rentroll.RentRollUnitNumber
                ' The child is tied to the parent by a parent count of "1" and by
                ' PropertyParentUCs set further down.
                NewProp.PropertyParentCount = "1"
                NewProp.PropertyRelatedSalespeopleCollection = ParentProp.PropertyRelatedSalespeopleCollection
                ' The child's creator is the parent's last modifier when one is recorded,
                ' otherwise the parent's creator.
                If Len(ParentProp.PropertyWhoModifiedUserLogin_FK) > 0 Then
                    NewProp.PropertyWhoEnteredUserLogin_FK = ParentProp.PropertyWhoModifiedUserLogin_FK
                Else
                    NewProp.PropertyWhoEnteredUserLogin_FK = ParentProp.PropertyWhoEnteredUserLogin_FK
                End If
                ' The entry time is the item's entry time, or its modified time when that is
                ' empty.
                If Len(rentroll.RentRollDateTimeEntered) > 0 Then
                    NewProp.PropertyDateTimeEntered = rentroll.RentRollDateTimeEntered
                Else
                    NewProp.PropertyDateTimeEntered = rentroll.RentRollDateTimeModified
                End If
                NewProp.PropertyParentUCs = ParentProp.PropertyUC

                '------- Save the property....
                DAProperty.SaveProperty(NewProp, False)
                ' This link reaches the database only when the item is marked to save below.
                ' Otherwise the new property exists with no rent roll pointing at it.
                rentroll.RentRollPropertyUC_FK = NewProp.PropertyUC 'save ourselves doing a trip back to the DB
            ElseIf Val(rentroll.RentRollPropertyClassificationUC_FK) > 0 Then
                ' Since they can change the classification (drop lists) on the rentroll item, check to see if we need to update it
                SQL = "UPDATE tblProperty " & "SET PropertyClassificationUC_FK = " & Val(rentroll.RentRollPropertyClassificationUC_FK) & ", " & " PropertyWhoModifiedUserLogin_FK = '" & Replace(rentroll.RentRollWhoModifiedUserLogin_FK, "'", "''") & "', " & " PropertyDateTimeModified = '" & Now & "' WHERE PropertyUC = " & Val(rentroll.RentRollPropertyUC_FK)
                ' For a linked item with a classification above zero, the linked property's
                ' classification and modifier are overwritten every time, whether or not they
                ' changed. Single quotes in the login are doubled, and Now is inserted as text.
                InitializeCommand()
                ExecuteStoredProcedure()
            End If

            ' Only marked items are written. The property creation or update above happens for
            ' every item.
            If rentroll.MarkToSave Then
                SaveRentRoll(rentroll)
            End If

        Next rentroll

        Return True

    End Function

    ''' <summary>
    ''' Returns an empty collection, never Nothing, when the property has no rent rolls. Rows are
    ''' added in the order the procedure returns them.
    ''' </summary>
    Public Function GetRentRollCollection(ByVal PropertyUC As Long) As clsRentRollCollection

        ' Set up our Data Source
        Dim ds As DataSet = New DataSet
        Dim dt As DataTable
        Dim i As Int32

        ' Create our stored procedure and parameters on the Data Access Base class, then fill our table
        SQL = "usp_GetRentRollsOnProperty"
        InitializeCommand()
        ' The property key goes to usp_GetRentRollsOnProperty as an Int parameter.
        AddParameter("@PropertyUC", SqlDbType.Int, 4, PropertyUC)
        FillDataSet(ds, "usp_GetRentRollsOnProperty")

        Dim ThePropertyRentRollCol As clsRentRollCollection
        ThePropertyRentRollCol = New clsRentRollCollection

        ' Read back by the same table name used in FillDataSet.
        dt = ds.Tables("usp_GetRentRollsOnProperty")

        If dt.Rows.Count > 0 Then

            'Loop through each of the rows in the table to load the collection
            For i = 0 To dt.Rows.Count - 1
                ' Each row is converted and appended by AddrentrollRowToCollection.
                AddrentrollRowToCollection(dt.Rows(i), ThePropertyRentRollCol)
            Next i

        End If

        Return ThePropertyRentRollCol
    End Function

    ''' <summary>
    ''' Appending "" to each column turns a DBNull into an empty string instead of failing, so a
    ''' NULL end date reads back as "". The classification comes from a column named
    ''' PropertyClassificationUC_FK, so both get procedures must return that joined column.
    ''' </summary>
    Private Function ConvertrentrollDataRowToClass(ByVal row As DataRow) As clsRentRoll

        ' Use a data row and convert it into a rentroll object
        Dim rent_roll As clsRentRoll = New clsRentRoll
        rent_roll.RentRollUC = row("RentRollUC") & ""
        rent_roll.RentRollPropertyUC_FK = row("RentRollPropertyUC_FK") & ""
        rent_roll.RentRollPropertyClassificationUC_FK = row("PropertyClassificationUC_FK") & ""
        rent_roll.RentRollTenantNameUC_FK = row("RentRollTenantNameUC_FK") & ""
        rent_roll.RentRollUnitNumber = row("RentRollUnitNumber") & ""
        rent_roll.RentRollStartDate = row("RentRollStartDate") & ""
        rent_roll.RentRollEndDate = row("RentRollEndDate") & ""
        rent_roll.RentRollMonthlyRent = row("RentRollMonthlyRent") & ""
        rent_roll.RentRollAnnualRent = row("RentRollAnnualRent") & ""
        rent_roll.RentRollAnnualRentPSF = row("RentRollAnnualRentPSF") & ""
        rent_roll.RentRollSqFeet = row("RentRollSqFeet") & ""
        rent_roll.RentRollSecurityDeposit = row("RentRollSecurityDeposit") & ""
        rent_roll.RentRollComments = row("RentRollComments") & ""
        rent_roll.RentRollDateTimeEntered = row("RentRollDateTimeEntered") & ""
        rent_roll.RentRollWhoEnteredUserLogin_FK = row("RentRollWhoEnteredUserLogin_FK") & ""
        rent_roll.RentRollDateTimeModified = row("RentRollDateTimeModified") & ""
        rent_roll.RentRollWhoModifiedUserLogin_FK = row("RentRollWhoModifiedUserLogin_FK") & ""
        ' The column is asked for as RentRollCam. DataRow lookup falls back to a case-insensitive
        ' match, so RentRollCAM also resolves.
        rent_roll.RentRollCAM = row("RentRollCam") & ""
        rent_roll.RentRollTaxes = row("RentRollTaxes") & ""
        rent_roll.RentRollInsurance = row("RentRollInsurance") & ""
        rent_roll.RentRollBedrooms = row("RentRollBedrooms") & ""
        rent_roll.RentRollBathrooms = row("RentRollBathrooms") & ""
        rent_roll.RentRollRooms = row("RentRollRooms") & ""
        rent_roll.RentRollPropSpaceTypeUC_FK = row("RentRollPropSpaceTypeUC_FK") & ""
        rent_roll.RentRollPercentOfSqFt = row("RentRollPercentOfSqFt") & ""
        rent_roll.RentRollTenantName = row("RentRollTenantName") & ""
        Return rent_roll

    End Function

    ''' <summary>
    ''' Converts the row with the same mapping GetRentRoll uses and appends the result to the
    ''' caller's collection.
    ''' </summary>
    Private Sub AddrentrollRowToCollection(ByVal row As DataRow, ByVal coll As clsRentRollCollection)

        ' Use a data row and add it to a collection as an clsRentRoll object
        Dim rent_roll As clsRentRoll = ConvertrentrollDataRowToClass(row)
        coll.Add(rent_roll)

    End Sub

End Class
