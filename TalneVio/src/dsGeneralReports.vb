' Gives report code typed, named access to each cell of one residential property listing row
' inside the dsGeneralReports data set, instead of indexing the row and casting by hand. Every
' property follows one pattern: the getter reads the cell through the DataRow indexer, keyed by a
' column object taken from tableCrystal_PropertyData_ResidentialList, converts it with CType, and
' turns an InvalidCastException into a StrongTypingException. The setter writes the typed value
' back through the same indexer. Every accessor dereferences
' tableCrystal_PropertyData_ResidentialList, so it must be set before any property is used. Option
' Strict Off is what lets CType apply VB's runtime conversions to the Object that the indexer
' returns.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data

Partial Public Class dsGeneralReports
    Inherits System.Data.DataSet

    Partial Public Class Crystal_PropertyData_ResidentialListRow
        Inherits System.Data.DataRow

        ''' <summary>
        ''' Read-write string view of the county cell. The getter throws on a null cell and never
        ''' returns Nothing or an empty string in its place.
        ''' </summary>
        Public Property PropertyCounty() As String
            Get
                ' Only InvalidCastException is caught. Other exceptions from the indexer pass
                ' through unchanged, such as the one DataRow raises when values of a row removed
                ' with Delete are read.
                Try
                    ' The indexer returns the Default version of the cell: the proposed value
                    ' while the row is between BeginEdit and EndEdit, otherwise the current value.
                    ' CType of DBNull.Value to String raises InvalidCastException, and the Catch
                    ' below relies on that.
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyCountyColumn), String)
                Catch e As InvalidCastException
                    ' The original InvalidCastException is kept as the inner exception, so the
                    ' underlying conversion failure stays visible in a stack trace.
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' Writing through the DataRow indexer converts Value to the column's DataType and
                ' raises the table's ColumnChanging and ColumnChanged events. An Unchanged row
                ' becomes Modified once the write is accepted.
                Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyCountyColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Same read-write string pattern as PropertyCounty, applied to the location column.
        ''' </summary>
        Public Property PropertyLocation() As String
            Get
                Try
                    ' Indexing by the DataColumn object rather than by column name avoids a name
                    ' lookup on every read.
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyLocationColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyLocationColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' String accessor for the block cell. No parsing or trimming is applied in either
        ''' direction.
        ''' </summary>
        Public Property PropertyBlock() As String
            Get
                Try
                    ' Under Option Strict Off, CType from Object to String uses VB's runtime
                    ' conversion. A numeric cell value such as 12 therefore comes back as the
                    ' string "12" instead of failing.
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyBlockColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyBlockColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' String accessor for the lot cell, with the same null-cell behaviour as the other string
        ''' properties.
        ''' </summary>
        Public Property PropertyLot() As String
            Get
                Try
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyLotColumn), String)
                Catch e As InvalidCastException
                    ' Wrapping in StrongTypingException gives callers one exception type to catch
                    ' when a typed property of this row meets a null cell.
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyLotColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Integer view of the square-feet cell. An Integer cannot represent an absent value, which
        ''' is why a null cell throws instead of reading as zero.
        ''' </summary>
        Public Property PropertySqFeet() As Integer
            Get
                Try
                    ' CType to Integer on an Object goes through VB's runtime conversion. A stored
                    ' Decimal 1500.5 rounds to even and yields 1500, and a string such as "1500"
                    ' is parsed. A null cell throws InvalidCastException because DBNull has no
                    ' numeric conversion.
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialList.PropertySqFeetColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                ' Value is boxed as Integer. If the column's DataType differs, the DataRow indexer
                ' converts it, and it throws ArgumentException when the conversion is not
                ' possible.
                Me(Me.tableCrystal_PropertyData_ResidentialList.PropertySqFeetColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Integer counterpart of PropertySqFeet for the floors cell. It carries the same rounding
        ''' and null behaviour.
        ''' </summary>
        Public Property PropertyNumberFloors() As Integer
            Get
                Try
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyNumberFloorsColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyNumberFloorsColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Integer accessor for the beds cell.
        ''' </summary>
        Public Property PropertyNumberBeds() As Integer
            Get
                Try
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyNumberBedsColumn), Integer)
                Catch e As InvalidCastException
                    ' Because the getter throws on a null cell, report code that loops over rows
                    ' should test the cell with the row's IsNull method before reading this
                    ' property.
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyNumberBedsColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Decimal keeps fractional values exact. A cell holding 2.5 reads back as 2.5, where an
        ''' Integer cast would round it to 2.
        ''' </summary>
        Public Property PropertyNumberBaths() As Decimal
            Get
                Try
                    ' A Double cell such as 1.75 converts to Decimal 1.75. Converting DBNull
                    ' raises InvalidCastException, as in the other numeric getters.
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyNumberBathsColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyNumberBathsColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Returns the login key exactly as the row stores it. No lookup against any related row or
        ''' table happens here.
        ''' </summary>
        Public Property PropertyWhoModifiedUserLogin_FK() As String
            Get
                Try
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyWhoModifiedUserLogin_FKColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyWhoModifiedUserLogin_FKColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Decimal accessor for the rooms cell, so a value like 4.5 survives a round trip
        ''' unchanged.
        ''' </summary>
        Public Property PropertyNumberRooms() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyNumberRoomsColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                ' If the column holds another numeric type, the DataRow indexer converts this
                ' Decimal on write, which may round it or fail depending on that type.
                Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyNumberRoomsColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' String accessor for the room layout cell.
        ''' </summary>
        Public Property PropertyRoomLayout() As String
            Get
                Try
                    ' An empty string stored in the cell is returned as is. Only DBNull takes the
                    ' exception path.
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyRoomLayoutColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyRoomLayoutColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Held as a string, so the lot size keeps whatever text was stored, and no numeric parsing
        ''' or unit handling happens here.
        ''' </summary>
        Public Property PropertyLotSize() As String
            Get
                Try
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyLotSizeColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyLotSizeColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' String accessor for the building size cell. Like PropertyLotSize, it is text and not a
        ''' number.
        ''' </summary>
        Public Property PropertyBuildingSize() As String
            Get
                Try
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyBuildingSizeColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' Every assignment goes through the indexer, including one that stores the value
                ' already present, so the table's column change events fire for it as well.
                Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyBuildingSizeColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Integer accessor for the buildings count.
        ''' </summary>
        Public Property PropertyNumberBuildings() As Integer
            Get
                Try
                    ' A Boolean cell would convert too under Option Strict Off: True becomes -1
                    ' and False becomes 0, as VB's CInt defines.
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyNumberBuildingsColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyNumberBuildingsColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Integer accessor for the total units cell.
        ''' </summary>
        Public Property PropertyNumberTotalUnits() As Integer
            Get
                Try
                    ' No relation between total, commercial, residential and retail unit counts is
                    ' checked by these accessors. Each one reads its own cell only.
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyNumberTotalUnitsColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyNumberTotalUnitsColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Integer accessor for the commercial units count.
        ''' </summary>
        Public Property PropertyNumberCommercialUnits() As Integer
            Get
                Try
                    ' A stored Long or Decimal above 2,147,483,647 makes this conversion throw
                    ' OverflowException. The Catch does not wrap that exception, so it reaches the
                    ' caller as is.
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyNumberCommercialUnitsColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyNumberCommercialUnitsColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Integer accessor for the residential units count.
        ''' </summary>
        Public Property PropertyNumberResidentialUnits() As Integer
            Get
                Try
                    ' Inside an edit, a value just assigned through the setter is read back here
                    ' before EndEdit commits it, because the indexer returns the Default version.
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyNumberResidentialUnitsColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyNumberResidentialUnitsColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Integer accessor for the retail units count.
        ''' </summary>
        Public Property PropertyNumberRetailUnits() As Integer
            Get
                Try
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyNumberRetailUnitsColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                ' Writing this count leaves PropertyNumberTotalUnits untouched, so any total shown
                ' in a report is only what that cell stores.
                Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyNumberRetailUnitsColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Kept as a string, so unit numbers with letters or leading zeros, such as "04B", survive
        ''' unchanged.
        ''' </summary>
        Public Property PropertyUnitNumber() As String
            Get
                Try
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyUnitNumberColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyUnitNumberColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' String accessor for the unit line cell.
        ''' </summary>
        Public Property PropertyUnitLine() As String
            Get
                Try
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyUnitLineColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyUnitLineColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Integer key stored on the row. PropertyClassificationType and the classification flags
        ''' are read from their own cells, and nothing here checks that they agree with this key.
        ''' </summary>
        Public Property PropertyClassificationUC_FK() As Integer
            Get
                Try
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyClassificationUC_FKColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyClassificationUC_FKColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' String accessor for the owning entity name.
        ''' </summary>
        Public Property PropertyOwningEntityName() As String
            Get
                Try
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyOwningEntityNameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyOwningEntityNameColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Integer key for the main contact. The getter returns the stored number only and resolves
        ''' nothing.
        ''' </summary>
        Public Property PropertyMainContactABookUC_FK() As Integer
            Get
                Try
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyMainContactABookUC_FKColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyMainContactABookUC_FKColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Boolean accessor for the MyOwn cell.
        ''' </summary>
        Public Property PropertyMyOwn() As Boolean
            Get
                Try
                    ' CType to Boolean under Option Strict Off accepts more than Boolean cells. A
                    ' numeric 0 gives False, any other number gives True, and the strings "True"
                    ' and "False" are parsed.
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyMyOwnColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyMyOwnColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' String accessor for the environmental issues text.
        ''' </summary>
        Public Property PropertyEnviroIssues() As String
            Get
                Try
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyEnviroIssuesColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyEnviroIssuesColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Boolean getters cannot express an unknown value, so a DBNull cell throws rather than
        ''' reading as False.
        ''' </summary>
        Public Property PropertyPrivate() As Boolean
            Get
                Try
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyPrivateColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyPrivateColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' String accessor for the free-text comments cell.
        ''' </summary>
        Public Property PropertyComments() As String
            Get
                Try
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyCommentsColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyCommentsColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' This flag is an ordinary column. Setting it does not call DataRow.Delete or put the row
        ''' into the Deleted RowState.
        ''' </summary>
        Public Property PropertyDeleted() As Boolean
            Get
                Try
                    ' For a row that has been removed with Delete, the indexer throws before CType
                    ' runs, and that exception is not wrapped.
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyDeletedColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyDeletedColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Date accessor for the entry timestamp.
        ''' </summary>
        Public Property PropertyDateTimeEntered() As Date
            Get
                Try
                    ' CType to Date on a string cell parses the text with the current culture, so
                    ' the same text can yield different dates under different regional settings. A
                    ' DateTime cell is returned directly.
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyDateTimeEnteredColumn), Date)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Date)
                ' Date is a value type, so this setter cannot store a null. Clearing the cell
                ' requires assigning DBNull.Value through the row indexer.
                Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyDateTimeEnteredColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' String login key of whoever entered the row, returned as stored.
        ''' </summary>
        Public Property PropertyWhoEnteredUserLogin_FK() As String
            Get
                Try
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyWhoEnteredUserLogin_FKColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyWhoEnteredUserLogin_FKColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Nothing in this class updates this timestamp when other properties change. It changes
        ''' only when this setter or the indexer writes it.
        ''' </summary>
        Public Property PropertyDateTimeModified() As Date
            Get
                Try
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyDateTimeModifiedColumn), Date)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Date)
                Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyDateTimeModifiedColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' The descriptive text properties that follow share the string pattern: a null cell
        ''' throws, and any other value is converted to text.
        ''' </summary>
        Public Property PropertyHouseType() As String
            Get
                Try
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyHouseTypeColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyHouseTypeColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' String accessor for the facade description.
        ''' </summary>
        Public Property PropertyFacade() As String
            Get
                Try
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyFacadeColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyFacadeColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' String accessor for the heating description.
        ''' </summary>
        Public Property PropertyHeat() As String
            Get
                Try
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyHeatColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyHeatColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' String accessor for the water supply description.
        ''' </summary>
        Public Property PropertyWater() As String
            Get
                Try
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyWaterColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyWaterColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' String accessor for the waste description.
        ''' </summary>
        Public Property PropertyWaste() As String
            Get
                Try
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyWasteColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyWasteColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' String accessor for the water heating description.
        ''' </summary>
        Public Property PropertyWaterHeat() As String
            Get
                Try
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyWaterHeatColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyWaterHeatColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Boolean accessor for the pool flag. A null cell throws here rather than reading as
        ''' False.
        ''' </summary>
        Public Property PropertyPool() As Boolean
            Get
                Try
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyPoolColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyPoolColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Boolean accessor for the garage flag, with the same conversions as PropertyMyOwn.
        ''' </summary>
        Public Property PropertyGarage() As Boolean
            Get
                Try
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyGarageColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyGarageColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' String accessor for the classification type text, read independently of
        ''' PropertyClassificationUC_FK.
        ''' </summary>
        Public Property PropertyClassificationType() As String
            Get
                Try
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyClassificationTypeColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyClassificationTypeColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Boolean classification flag. It is stored per row, not derived from
        ''' PropertyClassificationType.
        ''' </summary>
        Public Property PropertyClassificationIsUnit() As Boolean
            Get
                Try
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyClassificationIsUnitColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyClassificationIsUnitColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Boolean classification flag for single-family. Nothing here keeps it consistent with the
        ''' other classification flags.
        ''' </summary>
        Public Property PropertyClassificationIsSingleFamily() As Boolean
            Get
                Try
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyClassificationIsSingleFamilyColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyClassificationIsSingleFamilyColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Boolean classification flag for residential, following the same read and write path.
        ''' </summary>
        Public Property PropertyClassificationIsResidential() As Boolean
            Get
                Try
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyClassificationIsResidentialColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyClassificationIsResidentialColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' String accessor for the building code description, the last typed column of this row.
        ''' </summary>
        Public Property BuildingCodeDescription() As String
            Get
                Try
                    ' Reading this cell when it is DBNull raises the same StrongTypingException as
                    ' every other getter in this row.
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialList.BuildingCodeDescriptionColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableCrystal_PropertyData_ResidentialList.BuildingCodeDescriptionColumn) = Value
            End Set
        End Property

    End Class

End Class
