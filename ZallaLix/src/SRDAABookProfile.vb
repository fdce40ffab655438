' Persists and loads address-book profiles through stored procedures: a profile is one main row
' plus extra rows whose tables depend on its concrete class, one of eight buyer, investor, lender
' or tenant classes, each commercial or residential. Saving writes the main row, clears detail for
' other type pairs, then dispatches by class to overloaded savers; loading reads the main row,
' picks a class from the stored type and deal-view codes, then dispatches to matching fillers.
' Each stored-procedure call here sets SQL, calls InitializeCommand, adds parameters and executes
' or fills before the next begins. Two search methods return matching rows as DataTables.
Imports System.Data.SqlClient
Imports FenriLio

''' <summary>
''' Every method here reuses the SQL field and the command that InitializeCommand prepares, so two
''' calls on one instance must not overlap; nested helpers are only called after the outer command
''' has executed or filled its DataSet.
''' </summary>
Public Class SRDAABookProfile
	Inherits SYSATRABase
	''' <summary>
	''' Company and Application go straight to the base constructor; nothing else is set up here.
	''' </summary>
	Public Sub New(ByVal Company As String, ByVal Application As String)
		MyBase.New(Company, Application)
	End Sub

	''' <summary>
	''' Overloads hides the base Dispose by signature and forwards to it, so disposing this object
	''' runs the base disposal and nothing more.
	''' </summary>
	Overloads Sub Dispose()
		MyBase.Dispose()
	End Sub
#Region "Save & Delete Profile"
	''' <summary>
	''' Writes one profile and all of its type-specific detail in a fixed order: a unique code is
	''' assigned if absent, the main row is saved, detail for other type/deal-view pairs is cleared,
	''' then the subclass-specific savers run. Every specific saver returns early when
	''' ABookProfileUC is zero, so the code assignment at the top is what lets a brand-new profile
	''' get any detail rows at all.
	''' </summary>
	Public Function SaveABookProfile(ByVal profile As clsAddressBookProfile) As Boolean
		' Val turns a blank or non-numeric code into 0, so a new profile such as one with
		' ABookProfileUC = "" gets the next code from tblABookProfile before anything is written;
		' the code is stored back on the object, where the later calls and the caller see it.
		If Val(profile.ABookProfileUC) = 0 Then
			profile.ABookProfileUC = GetNextUniqueCode("tblABookProfile", "ABookProfileUC", "", 0, False)
		End If

		' Main profile row. The type and deal-view codes come from GetProfileTypeUC and
		' GetDealViewTypeUC rather than from the stored foreign-key properties, so any of the
		' eight recognised subclasses saves the pair that matches its class even if those
		' properties hold something else.
		SQL = "usp_SaveABookProfile"
		InitializeCommand()
		AddParameter("@ABookProfileUC", SqlDbType.Int, 4, SqlFormatNumberValue(profile.ABookProfileUC, True, -1))
		AddParameter("@ABookUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(profile.ABookUC_FK, True, -1))
		AddParameter("@ABookProfileNum", SqlDbType.Int, 4, SqlFormatNumberValue(profile.ABookProfileNum, True, -1))
		AddParameter("@ABookProfileClassTypeUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(GetProfileTypeUC(profile), True, -1))
		AddParameter("@ABookProfileDealViewTypeUC_Fk", SqlDbType.Int, 4, SqlFormatNumberValue(GetDealViewTypeUC(profile), True, -1))
		AddParameter("@ABookProfileDealStatusIsActive", SqlDbType.Bit, 2, SqlFormatBooleanValue(profile.ABookProfileDealStatusIsActive, False))
		AddParameter("@ABookProfilePropertyTypes", SqlDbType.VarChar, 4000, SqlFormatCharValue(profile.ABookProfilePropertyTypes))
		AddParameter("@ABookProfileStates", SqlDbType.VarChar, 4000, SqlFormatCharValue(profile.ABookProfileStates))
		AddParameter("@ABookProfileCities", SqlDbType.VarChar, 4000, SqlFormatCharValue(profile.ABookProfileCities))
		AddParameter("@ABookProfileNeighborhoods", SqlDbType.VarChar, 4000, SqlFormatCharValue(profile.ABookProfileNeighborhoods))
		AddParameter("@ABookProfileNotes", SqlDbType.VarChar, 4000, SqlFormatCharValue(profile.ABookProfileNotes))
		AddParameter("@ABookProfileDateTimeEntered", SqlDbType.DateTime, 16, SqlFormatDateValue(profile.ABookProfileDateTimeEntered))
		AddParameter("@ABookProfileWhoEnteredUserLogin_FK", SqlDbType.VarChar, 100, SqlFormatCharValue(profile.ABookProfileWhoEnteredUserLogin_FK))
		AddParameter("@ABookProfileDateTimeModified", SqlDbType.DateTime, 16, SqlFormatDateValue(profile.ABookProfileDateTimeModified))
		AddParameter("@ABookProfileWhoModifiedUserLogin_FK", SqlDbType.VarChar, 100, SqlFormatCharValue(profile.ABookProfileWhoModifiedUserLogin_FK))
		ExecuteStoredProcedure()

		' Sends the same type/deal-view pair computed for the main row as the pair to keep. It
		' runs after the main save and before the specific savers, so the detail written next
		' belongs to the pair just passed in.
		SQL = "usp_DeleteABookProfileExtraneousInfo"
		InitializeCommand()
		AddParameter("@ABookProfileUC", SqlDbType.Int, 4, SqlFormatNumberValue(profile.ABookProfileUC, True, -1))
		AddParameter("@KeepProfileTypeClassUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(GetProfileTypeUC(profile), True, -1))
		AddParameter("@KeepProfileDealViewTypeUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(GetDealViewTypeUC(profile), True, -1))
		ExecuteStoredProcedure()

		' Dispatch comes last because every specific saver needs the non-zero code assigned above
		' and prepares its own command, replacing the one just executed.
		SaveTheABookProfileSpecificInfo(profile)

		' There is no path that returns False; the result says nothing about whether the
		' procedures did anything.
		Return True
	End Function

	''' <summary>
	''' Derives the profile type from the object's class: the commercial and residential variant of
	''' each role map to the same value, for example both tenant classes give eTenant. Any other
	''' object, including a plain clsAddressBookProfile, falls through to its stored
	''' ABookProfileClassTypeUC_FK.
	''' </summary>
	Function GetProfileTypeUC(ByVal profile As clsAddressBookProfile) As Enums.eABookProfileTypes
		If TypeOf profile Is clsAddressBookProfileBuyerCommercial Then
			Return Enums.eABookProfileTypes.eBuyer
		ElseIf TypeOf profile Is clsAddressBookProfileBuyerResidential Then
			Return Enums.eABookProfileTypes.eBuyer
		ElseIf TypeOf profile Is clsAddressBookProfileInvestorCommercial Then
			Return Enums.eABookProfileTypes.eInvestor
		ElseIf TypeOf profile Is clsAddressBookProfileInvestorResidential Then
			Return Enums.eABookProfileTypes.eInvestor
		ElseIf TypeOf profile Is clsAddressBookProfileLenderCommercial Then
			Return Enums.eABookProfileTypes.eLender
		ElseIf TypeOf profile Is clsAddressBookProfileLenderResidential Then
			Return Enums.eABookProfileTypes.eLender
		ElseIf TypeOf profile Is clsAddressBookProfileTenantCommercial Then
			Return Enums.eABookProfileTypes.eTenant
		ElseIf TypeOf profile Is clsAddressBookProfileTenantResidential Then
			Return Enums.eABookProfileTypes.eTenant
		End If

		' Fallback for objects that are none of the eight subclasses, so a base profile keeps
		' whatever type code it was loaded or set with.
		Return CType(profile.ABookProfileClassTypeUC_FK, Enums.eABookProfileTypes)
	End Function

	''' <summary>
	''' Counterpart of GetProfileTypeUC for the second axis: each of the eight subclasses is
	''' hard-mapped to eCommercial or eResidential, e.g. clsAddressBookProfileLenderResidential
	''' gives eResidential. Together the two results form the pair SaveABookProfile writes and
	''' GetABookProfileFromDTRow later uses to rebuild the same subclass.
	''' </summary>
	Function GetDealViewTypeUC(ByVal profile As clsAddressBookProfile) As Enums.eABookProfileDealViewTypes
		If TypeOf profile Is clsAddressBookProfileBuyerCommercial Then
			Return Enums.eABookProfileDealViewTypes.eCommercial
		ElseIf TypeOf profile Is clsAddressBookProfileBuyerResidential Then
			Return Enums.eABookProfileDealViewTypes.eResidential
		ElseIf TypeOf profile Is clsAddressBookProfileInvestorCommercial Then
			Return Enums.eABookProfileDealViewTypes.eCommercial
		ElseIf TypeOf profile Is clsAddressBookProfileInvestorResidential Then
			Return Enums.eABookProfileDealViewTypes.eResidential
		ElseIf TypeOf profile Is clsAddressBookProfileLenderCommercial Then
			Return Enums.eABookProfileDealViewTypes.eCommercial
		ElseIf TypeOf profile Is clsAddressBookProfileLenderResidential Then
			Return Enums.eABookProfileDealViewTypes.eResidential
		ElseIf TypeOf profile Is clsAddressBookProfileTenantCommercial Then
			Return Enums.eABookProfileDealViewTypes.eCommercial
		ElseIf TypeOf profile Is clsAddressBookProfileTenantResidential Then
			Return Enums.eABookProfileDealViewTypes.eResidential
		End If

		' Same fallback rule: other objects keep their stored ABookProfileDealViewTypeUC_FK.
		Return CType(profile.ABookProfileDealViewTypeUC_FK, Enums.eABookProfileDealViewTypes)
	End Function

	''' <summary>
	''' Loads a single profile by code, including all type-specific detail through
	''' GetABookProfileFromDTRow; only the first returned row is used.
	''' </summary>
	Function GetABookProfile(ByVal UniqueCode As Long) As clsAddressBookProfile
		Dim ds As DataSet = New DataSet
		SQL = "usp_GetABookProfile"
		InitializeCommand()
		AddParameter("@ABookProfileUC", SqlDbType.Int, 4, UniqueCode)
		FillDataSet(ds, "usp_GetABookProfile")
		Dim dt As DataTable

		dt = ds.Tables("usp_GetABookProfile")
		' When no row comes back the function ends without a Return, which in VB yields Nothing,
		' so callers must check for Nothing.
		If dt.Rows.Count > 0 Then
			Return GetABookProfileFromDTRow(dt.Rows(0))
		End If

	End Function

	''' <summary>
	''' Rebuilds a profile object from one main-table row. The type and deal-view codes choose one
	''' of eight subclasses, the common columns are copied, and the subclass tables are read through
	''' FillTheABookProfileSpecificInfo. This inverts SaveABookProfile's use of GetProfileTypeUC and
	''' GetDealViewTypeUC: a row saved from clsAddressBookProfileInvestorCommercial comes back as
	''' that same class.
	''' </summary>
	Function GetABookProfileFromDTRow(ByVal dr As DataRow) As clsAddressBookProfile
		Dim profile As clsAddressBookProfile
		' Appending "" turns a DBNull column into an empty string before Val, so a null code
		' becomes 0 instead of raising an error; a value like "3" becomes 3 and is then cast to
		' the enum.
		Dim ProfileType As Enums.eABookProfileTypes = CType(Val(dr("ABookProfileClassTypeUC_FK") & ""), Enums.eABookProfileTypes)
		Dim DealViewType As Enums.eABookProfileDealViewTypes = CType(Val(dr("ABookProfileDealViewTypeUC_Fk") & ""), Enums.eABookProfileDealViewTypes)

		' Only a type/deal-view pair matching one of the eight cases creates a subclass; any other
		' code, or a null one, leaves profile as Nothing for the fallback below.
		Select Case ProfileType
			Case Enums.eABookProfileTypes.eBuyer
				Select Case DealViewType
					Case Enums.eABookProfileDealViewTypes.eCommercial
						profile = New clsAddressBookProfileBuyerCommercial

					Case Enums.eABookProfileDealViewTypes.eResidential
						profile = New clsAddressBookProfileBuyerResidential
				End Select
			Case Enums.eABookProfileTypes.eInvestor
				Select Case DealViewType
					Case Enums.eABookProfileDealViewTypes.eCommercial
						profile = New clsAddressBookProfileInvestorCommercial

					Case Enums.eABookProfileDealViewTypes.eResidential
						profile = New clsAddressBookProfileInvestorResidential
				End Select
			Case Enums.eABookProfileTypes.eLender
				Select Case DealViewType
					Case Enums.eABookProfileDealViewTypes.eCommercial
						profile = New clsAddressBookProfileLenderCommercial

					Case Enums.eABookProfileDealViewTypes.eResidential
						profile = New clsAddressBookProfileLenderResidential
				End Select
			Case Enums.eABookProfileTypes.eTenant
				Select Case DealViewType
					Case Enums.eABookProfileDealViewTypes.eCommercial
						profile = New clsAddressBookProfileTenantCommercial

					Case Enums.eABookProfileDealViewTypes.eResidential
						profile = New clsAddressBookProfileTenantResidential
				End Select
		End Select

		' Unmatched pairs get a plain clsAddressBookProfile, which carries only the common columns
		' because none of the dispatcher's TypeOf tests match it.
		If profile Is Nothing Then profile = New clsAddressBookProfile

		' Each assignment appends "" so a DBNull column is stored as an empty string; numbers and
		' dates therefore arrive in string form, and the savers pass them back through the
		' SqlFormat helpers.
		profile.ABookProfileUC = dr("ABookProfileUC") & ""
		profile.ABookUC_FK = dr("ABookUC_FK") & ""
		profile.ABookProfileNum = dr("ABookProfileNum") & ""
		' The raw stored codes are also kept on the object; they are what GetProfileTypeUC and
		' GetDealViewTypeUC fall back to when the object is a plain profile.
		profile.ABookProfileClassTypeUC_FK = dr("ABookProfileClassTypeUC_FK") & ""
		profile.ABookProfileDealViewTypeUC_FK = dr("ABookProfileDealViewTypeUC_Fk") & ""
		profile.ABookProfileDealStatusIsActive = dr("ABookProfileDealStatusIsActive") & ""
		profile.ABookProfilePropertyTypes = dr("ABookProfilePropertyTypes") & ""
		profile.ABookProfileStates = dr("ABookProfileStates") & ""
		profile.ABookProfileCities = dr("ABookProfileCities") & ""
		profile.ABookProfileNeighborhoods = dr("ABookProfileNeighborhoods") & ""
		profile.ABookProfileNotes = dr("ABookProfileNotes") & ""
		profile.ABookProfileDateTimeEntered = dr("ABookProfileDateTimeEntered") & ""
		profile.ABookProfileWhoEnteredUserLogin_FK = dr("ABookProfileWhoEnteredUserLogin_FK") & ""
		profile.ABookProfileDateTimeModified = dr("ABookProfileDateTimeModified") & ""
		profile.ABookProfileWhoModifiedUserLogin_FK = dr("ABookProfileWhoModifiedUserLogin_FK") & ""

		' Runs only after the common fields are set because every filler queries by
		' profile.ABookProfileUC; the caller's DataSet is already filled, so reusing the shared
		' command here does not disturb the row being read.
		FillTheABookProfileSpecificInfo(profile)

		Return profile
	End Function

	''' <summary>
	''' Routes a profile typed as the base class to the overload for its concrete class. The CType
	''' in each branch is what lets the compiler pick the matching FillABookProfileSpecificInfo
	''' overload; an object of any other class is left untouched.
	''' </summary>
	Private Sub FillTheABookProfileSpecificInfo(ByVal profile As clsAddressBookProfile)
		If TypeOf profile Is clsAddressBookProfileBuyerCommercial Then
			Dim bbc As clsAddressBookProfileBuyerCommercial = CType(profile, clsAddressBookProfileBuyerCommercial)
			FillABookProfileSpecificInfo(bbc)
		ElseIf TypeOf profile Is clsAddressBookProfileBuyerResidential Then
			Dim bbr As clsAddressBookProfileBuyerResidential = CType(profile, clsAddressBookProfileBuyerResidential)
			FillABookProfileSpecificInfo(bbr)
		ElseIf TypeOf profile Is clsAddressBookProfileInvestorCommercial Then
			Dim ic As clsAddressBookProfileInvestorCommercial = CType(profile, clsAddressBookProfileInvestorCommercial)
			FillABookProfileSpecificInfo(ic)
		ElseIf TypeOf profile Is clsAddressBookProfileInvestorResidential Then
			Dim ir As clsAddressBookProfileInvestorResidential = CType(profile, clsAddressBookProfileInvestorResidential)
			FillABookProfileSpecificInfo(ir)
		ElseIf TypeOf profile Is clsAddressBookProfileLenderCommercial Then
			Dim lc As clsAddressBookProfileLenderCommercial = CType(profile, clsAddressBookProfileLenderCommercial)
			FillABookProfileSpecificInfo(lc)
		ElseIf TypeOf profile Is clsAddressBookProfileLenderResidential Then
			Dim lr As clsAddressBookProfileLenderResidential = CType(profile, clsAddressBookProfileLenderResidential)
			FillABookProfileSpecificInfo(lr)
		ElseIf TypeOf profile Is clsAddressBookProfileTenantCommercial Then
			Dim tc As clsAddressBookProfileTenantCommercial = CType(profile, clsAddressBookProfileTenantCommercial)
			FillABookProfileSpecificInfo(tc)
		ElseIf TypeOf profile Is clsAddressBookProfileTenantResidential Then
			Dim tr As clsAddressBookProfileTenantResidential = CType(profile, clsAddressBookProfileTenantResidential)
			FillABookProfileSpecificInfo(tr)
		End If
	End Sub

#Region "Fill Profiles"
	''' <summary>
	''' Buyer commercial: shared buyer/investor ranges, then commercial criteria, which also load
	''' the commercial calculation values.
	''' </summary>
	Private Sub FillABookProfileSpecificInfo(ByVal profile As clsAddressBookProfileBuyerCommercial)
		FillABookProfileBuyerInvestorBase(profile)
		FillABookProfileBuyerInvestorCommercialBase(profile)
	End Sub

	''' <summary>
	''' Buyer residential: shared buyer/investor ranges, then residential criteria together with
	''' their residential calculation values.
	''' </summary>
	Private Sub FillABookProfileSpecificInfo(ByVal profile As clsAddressBookProfileBuyerResidential)
		FillABookProfileBuyerInvestorBase(profile)
		FillABookProfileBuyerInvestorResidentialBase(profile)
	End Sub


	''' <summary>
	''' Investor variants read the same two buyer/investor tables as buyers and add the investor
	''' table, so an investor commercial profile costs four detail queries: buyer/investor,
	''' commercial, commercial calcs and investor.
	''' </summary>
	Private Sub FillABookProfileSpecificInfo(ByVal profile As clsAddressBookProfileInvestorCommercial)
		FillABookProfileBuyerInvestorBase(profile)
		FillABookProfileBuyerInvestorCommercialBase(profile)
		FillABookProfileInvestor(profile)
	End Sub

	Private Sub FillABookProfileSpecificInfo(ByVal profile As clsAddressBookProfileInvestorResidential)
		FillABookProfileBuyerInvestorBase(profile)
		FillABookProfileBuyerInvestorResidentialBase(profile)
		FillABookProfileInvestor(profile)
	End Sub

	''' <summary>
	''' Lender variants skip the buyer/investor tables: more-info with its closing-cost list comes
	''' first, then the commercial lending terms.
	''' </summary>
	Private Sub FillABookProfileSpecificInfo(ByVal profile As clsAddressBookProfileLenderCommercial)
		FillABookProfileMoreInfoLender(profile)
		FillABookProfileLenderCommercial(profile)
	End Sub

	''' <summary>
	''' Residential lender: more-info and closing costs, then the conforming and non-conforming
	''' terms.
	''' </summary>
	Private Sub FillABookProfileSpecificInfo(ByVal profile As clsAddressBookProfileLenderResidential)
		FillABookProfileMoreInfoLender(profile)
		FillABookProfileLenderResidential(profile)
	End Sub

	''' <summary>
	''' Tenant variants read the shared size and availability row first, then the commercial space
	''' criteria and their expense calculations.
	''' </summary>
	Private Sub FillABookProfileSpecificInfo(ByVal profile As clsAddressBookProfileTenantCommercial)
		FillABookProfileTenant(profile)
		FillABookProfileTenantCommercial(profile)
	End Sub

	''' <summary>
	''' Residential tenant: shared tenant row, then rent and room ranges; this variant has no
	''' calculation table.
	''' </summary>
	Private Sub FillABookProfileSpecificInfo(ByVal profile As clsAddressBookProfileTenantResidential)
		FillABookProfileTenant(profile)
		FillABookProfileTenantResidential(profile)
	End Sub
#End Region

#Region "Save Profiles"
	''' <summary>
	''' Save-side twin of FillTheABookProfileSpecificInfo: the same eight TypeOf tests pick the
	''' overload, and a plain clsAddressBookProfile saves nothing beyond its main row.
	''' </summary>
	Private Sub SaveTheABookProfileSpecificInfo(ByVal profile As clsAddressBookProfile)
		If TypeOf profile Is clsAddressBookProfileBuyerCommercial Then
			Dim bbc As clsAddressBookProfileBuyerCommercial = CType(profile, clsAddressBookProfileBuyerCommercial)
			SaveABookProfileSpecificInfo(bbc)
		ElseIf TypeOf profile Is clsAddressBookProfileBuyerResidential Then
			Dim bbr As clsAddressBookProfileBuyerResidential = CType(profile, clsAddressBookProfileBuyerResidential)
			SaveABookProfileSpecificInfo(bbr)
		ElseIf TypeOf profile Is clsAddressBookProfileInvestorCommercial Then
			Dim ic As clsAddressBookProfileInvestorCommercial = CType(profile, clsAddressBookProfileInvestorCommercial)
			SaveABookProfileSpecificInfo(ic)
		ElseIf TypeOf profile Is clsAddressBookProfileInvestorResidential Then
			Dim ir As clsAddressBookProfileInvestorResidential = CType(profile, clsAddressBookProfileInvestorResidential)
			SaveABookProfileSpecificInfo(ir)
		ElseIf TypeOf profile Is clsAddressBookProfileLenderCommercial Then
			Dim lc As clsAddressBookProfileLenderCommercial = CType(profile, clsAddressBookProfileLenderCommercial)
			SaveABookProfileSpecificInfo(lc)
		ElseIf TypeOf profile Is clsAddressBookProfileLenderResidential Then
			Dim lr As clsAddressBookProfileLenderResidential = CType(profile, clsAddressBookProfileLenderResidential)
			SaveABookProfileSpecificInfo(lr)
		ElseIf TypeOf profile Is clsAddressBookProfileTenantCommercial Then
			Dim tc As clsAddressBookProfileTenantCommercial = CType(profile, clsAddressBookProfileTenantCommercial)
			SaveABookProfileSpecificInfo(tc)
		ElseIf TypeOf profile Is clsAddressBookProfileTenantResidential Then
			Dim tr As clsAddressBookProfileTenantResidential = CType(profile, clsAddressBookProfileTenantResidential)
			SaveABookProfileSpecificInfo(tr)
		End If
	End Sub

	''' <summary>
	''' Each Save overload mirrors the Fill overload of the same class and calls the savers in the
	''' same order, so every table written here is read back by its paired filler.
	''' </summary>
	Private Sub SaveABookProfileSpecificInfo(ByVal profile As clsAddressBookProfileBuyerCommercial)
		SaveABookProfileBuyerInvestorBase(profile)
		SaveABookProfileBuyerInvestorCommercialBase(profile)
	End Sub

	Private Sub SaveABookProfileSpecificInfo(ByVal profile As clsAddressBookProfileBuyerResidential)
		SaveABookProfileBuyerInvestorBase(profile)
		SaveABookProfileBuyerInvestorResidentialBase(profile)
	End Sub


	''' <summary>
	''' Investor saves write the buyer/investor rows first and the investor row last;
	''' SaveABookProfileInvestor then finds the amount and IRR fields by checking the concrete class
	''' again.
	''' </summary>
	Private Sub SaveABookProfileSpecificInfo(ByVal profile As clsAddressBookProfileInvestorCommercial)
		SaveABookProfileBuyerInvestorBase(profile)
		SaveABookProfileBuyerInvestorCommercialBase(profile)
		SaveABookProfileInvestor(profile)
	End Sub

	Private Sub SaveABookProfileSpecificInfo(ByVal profile As clsAddressBookProfileInvestorResidential)
		SaveABookProfileBuyerInvestorBase(profile)
		SaveABookProfileBuyerInvestorResidentialBase(profile)
		SaveABookProfileInvestor(profile)
	End Sub

	''' <summary>
	''' Lender commercial: more-info and closing costs first, then the short-term and permanent
	''' lending terms.
	''' </summary>
	Private Sub SaveABookProfileSpecificInfo(ByVal profile As clsAddressBookProfileLenderCommercial)
		SaveABookProfileMoreInfoLender(profile)
		SaveABookProfileLenderCommercial(profile)
	End Sub

	Private Sub SaveABookProfileSpecificInfo(ByVal profile As clsAddressBookProfileLenderResidential)
		SaveABookProfileMoreInfoLender(profile)
		SaveABookProfileLenderResidential(profile)
	End Sub

	''' <summary>
	''' Tenant commercial: shared tenant row, then commercial criteria, which may also write the
	''' expense calculations.
	''' </summary>
	Private Sub SaveABookProfileSpecificInfo(ByVal profile As clsAddressBookProfileTenantCommercial)
		SaveABookProfileTenant(profile)
		SaveABookProfileTenantCommercial(profile)
	End Sub

	Private Sub SaveABookProfileSpecificInfo(ByVal profile As clsAddressBookProfileTenantResidential)
		SaveABookProfileTenant(profile)
		SaveABookProfileTenantResidential(profile)
	End Sub
#End Region

	''' <summary>
	''' Deletes one profile by code. UniqueCode is passed as is, without the SqlFormatNumberValue
	''' wrapping the save methods use, and True comes back whenever the procedure call returns.
	''' </summary>
	Function DeleteABookProfile(ByVal UniqueCode As Long) As Boolean

		SQL = "usp_DeleteABookProfile"
		InitializeCommand()
		AddParameter("@ABookProfileUC", SqlDbType.Int, 4, UniqueCode)
		ExecuteStoredProcedure()

		Return True
	End Function

	''' <summary>
	''' Calls the contact-level delete procedure with only the contact code;
	''' DeleteABookProfilesOnContactNotInCollection calls the same procedure with an extra keep
	''' list.
	''' </summary>
	Function DeleteABookProfilesOnContact(ByVal Contactuc As Long) As Boolean

		SQL = "usp_DeleteABookProfilesOnContact"
		InitializeCommand()
		AddParameter("@ABookUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(Contactuc, True, -1))
		ExecuteStoredProcedure()

		Return True
	End Function

	''' <summary>
	''' Builds a comma-separated list of the codes already present in the collection and sends it
	''' with the contact code to the contact-level delete procedure. Profiles without a numeric
	''' code, i.e. not yet saved, are left out of the list because they have no row to keep.
	''' </summary>
	Function DeleteABookProfilesOnContactNotInCollection(ByVal Contactuc As Long, ByVal ABookProfilecol As clsAddressBookProfileCollection) As Boolean
		Dim ABookProfile As clsAddressBookProfile
		Dim KeepProfileUCString As String

		' For profiles with codes "12", "" and "15" the loop yields "12,15": IsNumeric rejects the
		' blank one, and the IIf adds a comma only once the string is non-empty.
		' KeepProfileUCString starts as Nothing, which VB compares equal to "".
		For Each ABookProfile In ABookProfilecol
			If IsNumeric(ABookProfile.ABookProfileUC) Then
				KeepProfileUCString = KeepProfileUCString & IIf(KeepProfileUCString = "", "", ",") & ABookProfile.ABookProfileUC
			End If
		Next

		SQL = "usp_DeleteABookProfilesOnContact"
		InitializeCommand()
		AddParameter("@ABookUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(Contactuc, True, -1))
		' With no saved profiles in the collection the keep parameter is left off rather than sent
		' as an empty string, so the call then matches DeleteABookProfilesOnContact.
		If KeepProfileUCString <> "" Then
			AddParameter("@KeepProfileUCString", SqlDbType.VarChar, 1000, KeepProfileUCString)
		End If
		ExecuteStoredProcedure()

		Return True
	End Function

#End Region

	''' <summary>
	''' Synchronises a contact's stored profiles with a collection: rows not in the collection are
	''' removed first, then each profile is tied to the contact and saved if flagged.
	''' </summary>
	Function SaveABookProfileCollection(ByVal Contactuc As Long, ByVal ABookProfilecol As clsAddressBookProfileCollection) As Boolean
		' Deleting before saving means the keep list holds only codes that existed on entry;
		' profiles created in the loop below get their codes afterwards and are not touched by
		' this delete.
		DeleteABookProfilesOnContactNotInCollection(Contactuc, ABookProfilecol)

		For Each profile As clsAddressBookProfile In ABookProfilecol
			' The contact code is written onto every profile, flagged or not, so each object in
			' the collection reflects the contact even when it is not saved.
			profile.ABookUC_FK = Contactuc
			' Only flagged profiles are saved and the flag is cleared afterwards; if
			' SaveABookProfile raises, the flag stays set for that profile and the exception
			' leaves the loop.
			If profile.MarkToSave Then
				SaveABookProfile(profile)
				profile.MarkToSave = False
			End If
		Next

		Return True
	End Function

	''' <summary>
	''' Returns every profile linked to a contact, each rebuilt with its subclass detail. The
	''' collection is empty rather than Nothing when no rows come back.
	''' </summary>
	Function GetABookProfileCollection(ByVal ContactUC As Long) As clsAddressBookProfileCollection
		Dim dt As DataTable
		Dim ds As DataSet = New DataSet
		Dim profilecol As New clsAddressBookProfileCollection
		SQL = "usp_GetABookProfilesOnContact"
		InitializeCommand()
		AddParameter("@ABookUC_FK", SqlDbType.Int, 4, ContactUC)
		FillDataSet(ds, "usp_GetABookProfilesOnContact")

		dt = ds.Tables("usp_GetABookProfilesOnContact")
		If dt.Rows.Count > 0 Then
			For i As Integer = 0 To dt.Rows.Count - 1
				' Each row triggers further queries through the fillers, none to four depending on
				' class; e.g. five buyer residential profiles mean one list query plus fifteen
				' detail queries.
				Dim profile As clsAddressBookProfile = GetABookProfileFromDTRow(dt.Rows(i))

				If Not profile Is Nothing Then profilecol.Add(profile)
			Next
		End If

		Return profilecol
	End Function

#Region "All profiles"
#Region "BuyerInvestor Base"
	''' <summary>
	''' Writes the price, GRM, price-per-square-foot, size and 1031 fields shared by buyer and
	''' investor profiles, keyed by the profile code.
	''' </summary>
	Private Function SaveABookProfileBuyerInvestorBase(ByVal profile As clsAddressBookProfileBuyerInvestorBase) As Boolean
		' Every specific saver starts with this guard: with no profile code there is nothing to
		' key the row on, and Exit Function in a Boolean function returns False. SaveABookProfile
		' assigns the code before reaching any saver.
		If Val((profile.ABookProfileUC & "")) = 0 Then Exit Function

		SQL = "usp_SaveABookProfileBuyerInvestor"
		InitializeCommand()
		AddParameter("@ABookProfileUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(profile.ABookProfileUC, True, -1))
		AddParameter("@Needs1031", SqlDbType.Bit, 2, SqlFormatBooleanValue(profile.Needs1031, False))
		AddParameter("@Needs1031ByDate", SqlDbType.DateTime, 16, SqlFormatDateValue(profile.Needs1031ByDate))
		AddParameter("@Needs1031Amount", SqlDbType.Money, 8, SqlFormatNumberValue(profile.Needs1031Amount, True, -1))
		AddParameter("@PriceFrom", SqlDbType.Money, 8, SqlFormatNumberValue(profile.PriceFrom, True, -1))
		AddParameter("@PriceTo", SqlDbType.Money, 8, SqlFormatNumberValue(profile.PriceTo, True, -1))
		AddParameter("@GRMFrom", SqlDbType.Money, 8, SqlFormatNumberValue(profile.GRMFrom, True, -1))
		AddParameter("@GRMTo", SqlDbType.Money, 8, SqlFormatNumberValue(profile.GRMTo, True, -1))
		AddParameter("@PricePerSqFtFrom", SqlDbType.Money, 8, SqlFormatNumberValue(profile.PricePerSqFtFrom, True, -1))
		AddParameter("@PricePerSqFtTo", SqlDbType.Money, 8, SqlFormatNumberValue(profile.PricePerSqFtTo, True, -1))
		AddParameter("@SqFtFrom", SqlDbType.Int, 4, SqlFormatNumberValue(profile.SqFtFrom, True, -1))
		AddParameter("@SqFtTo", SqlDbType.Int, 4, SqlFormatNumberValue(profile.SqFtTo, True, -1))
		ExecuteStoredProcedure()

		Return True
	End Function

	''' <summary>
	''' Reads the shared buyer/investor row into the profile. The code is passed without
	''' SqlFormatNumberValue, unlike the save side.
	''' </summary>
	Private Sub FillABookProfileBuyerInvestorBase(ByVal profile As clsAddressBookProfileBuyerInvestorBase)
		Dim ds As DataSet = New DataSet
		SQL = "usp_GetABookProfileBuyerInvestor"
		InitializeCommand()
		AddParameter("@ABookProfileUC_FK", SqlDbType.Int, 4, profile.ABookProfileUC)
		FillDataSet(ds, "usp_GetABookProfileBuyerInvestor")
		Dim dt As DataTable

		dt = ds.Tables("usp_GetABookProfileBuyerInvestor")
		' Without a row the profile keeps whatever values these fields already held; only the
		' first row is read.
		If dt.Rows.Count > 0 Then
			profile.Needs1031 = dt.Rows(0)("Needs1031") & ""
			profile.Needs1031ByDate = dt.Rows(0)("Needs1031ByDate") & ""
			profile.Needs1031Amount = dt.Rows(0)("Needs1031Amount") & ""
			profile.PriceFrom = dt.Rows(0)("PriceFrom") & ""
			profile.PriceTo = dt.Rows(0)("PriceTo") & ""
			profile.GRMFrom = dt.Rows(0)("GRMFrom") & ""
			profile.GRMTo = dt.Rows(0)("GRMTo") & ""
			profile.PricePerSqFtFrom = dt.Rows(0)("PricePerSqFtFrom") & ""
			profile.PricePerSqFtTo = dt.Rows(0)("PricePerSqFtTo") & ""
			profile.SqFtFrom = dt.Rows(0)("SqFtFrom") & ""
			profile.SqFtTo = dt.Rows(0)("SqFtTo") & ""
		End If

	End Sub
#End Region

#Region "BuyerInvestorCommercial Base"
	''' <summary>
	''' Commercial buyer/investor criteria: unit range, minimum cap rate, investment type and
	''' minimum cash-on-cash.
	''' </summary>
	Private Function SaveABookProfileBuyerInvestorCommercialBase(ByVal profile As clsAddressBookProfileBuyerInvestorCommercialBase) As Boolean
		If Val((profile.ABookProfileUC & "")) = 0 Then Exit Function

		SQL = "usp_SaveABookProfileBuyerInvestorCommercial"
		InitializeCommand()
		AddParameter("@ABookProfileUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(profile.ABookProfileUC, True, -1))
		AddParameter("@UnitsFrom", SqlDbType.Int, 4, SqlFormatNumberValue(profile.UnitsFrom, True, -1))
		AddParameter("@UnitsTo", SqlDbType.Int, 4, SqlFormatNumberValue(profile.UnitsTo, True, -1))
		AddParameter("@MinCapRate", SqlDbType.Decimal, 5, SqlFormatNumberValue(profile.MinCapRate, True, -1))
		AddParameter("@InvestmentTypeUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(profile.InvestmentTypeUC_FK, True, -1))
		AddParameter("@MinCashOnCash", SqlDbType.Decimal, 5, SqlFormatNumberValue(profile.MinCashOnCash, True, -1))
		ExecuteStoredProcedure()

		' The calculation row is written only when the calcs' own MarkToSave flag is set,
		' independently of the profile's flag; SaveABookProfileBuyerInvestorCalcCom clears it
		' after writing.
		If profile.Calcs.MarkToSave Then SaveABookProfileBuyerInvestorCalcCom(profile)

		Return True
	End Function

	''' <summary>
	''' Loads commercial criteria and then the commercial calculation values; the calc fill runs
	''' whether or not a criteria row was found.
	''' </summary>
	Private Sub FillABookProfileBuyerInvestorCommercialBase(ByVal profile As clsAddressBookProfileBuyerInvestorCommercialBase)
		Dim ds As DataSet = New DataSet
		SQL = "usp_GetABookProfileBuyerInvestorCommercial"
		InitializeCommand()
		AddParameter("@ABookProfileUC_FK", SqlDbType.Int, 4, profile.ABookProfileUC)
		FillDataSet(ds, "usp_GetABookProfileBuyerInvestorCommercial")
		Dim dt As DataTable

		dt = ds.Tables("usp_GetABookProfileBuyerInvestorCommercial")
		If dt.Rows.Count > 0 Then
			profile.UnitsFrom = dt.Rows(0)("UnitsFrom") & ""
			profile.UnitsTo = dt.Rows(0)("UnitsTo") & ""
			profile.MinCapRate = dt.Rows(0)("MinCapRate") & ""
			profile.InvestmentTypeUC_FK = dt.Rows(0)("InvestmentTypeUC_FK") & ""
			profile.MinCashOnCash = dt.Rows(0)("MinCashOnCash") & ""
		End If

		FillABookProfileBuyerInvestorCalcCom(profile)
	End Sub
#End Region

#Region "MoreInfo Lender Base"
	''' <summary>
	''' Writes the lender type and more-info text fields, which live on profile.MoreInfo rather than
	''' on the profile itself, then synchronises the closing-cost list.
	''' </summary>
	Private Function SaveABookProfileMoreInfoLender(ByVal profile As clsAddressBookProfileLenderBase) As Boolean
		If Val((profile.ABookProfileUC & "")) = 0 Then Exit Function

		SQL = "usp_SaveABookProfileLenderMoreInfo"
		InitializeCommand()
		AddParameter("@ABookProfileUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(profile.ABookProfileUC, True, -1))
		AddParameter("@LenderTypeUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(profile.MoreInfo.LenderTypeUC_FK, True, -1))
		AddParameter("@ItemsToRequestInModificationLetter", SqlDbType.VarChar, 4000, SqlFormatCharValue(profile.MoreInfo.ItemsToRequestInModificationLetter))
		AddParameter("@CautionaryPointers", SqlDbType.VarChar, 4000, SqlFormatCharValue(profile.MoreInfo.CautionaryPointers))
		AddParameter("@SpecialRestrictions", SqlDbType.VarChar, 4000, SqlFormatCharValue(profile.MoreInfo.SpecialRestrictions))
		ExecuteStoredProcedure()

		' Closing costs are saved after the more-info row and carry their own code guard, so a
		' profile with no code writes neither.
		SaveABookProfileMoreInfoLenderClosingCostCollection(profile)

		Return True
	End Function

	''' <summary>
	''' Reads the more-info row into profile.MoreInfo, then appends the stored closing costs.
	''' </summary>
	Private Sub FillABookProfileMoreInfoLender(ByVal profile As clsAddressBookProfileLenderBase)
		Dim ds As DataSet = New DataSet
		SQL = "usp_GetABookProfileLenderMoreInfo"
		InitializeCommand()
		AddParameter("@ABookProfileUC_FK", SqlDbType.Int, 4, profile.ABookProfileUC)
		FillDataSet(ds, "usp_GetABookProfileLenderMoreInfo")
		Dim dt As DataTable

		dt = ds.Tables("usp_GetABookProfileLenderMoreInfo")
		If dt.Rows.Count > 0 Then
			profile.MoreInfo.LenderTypeUC_FK = dt.Rows(0)("LenderTypeUC_FK") & ""
			profile.MoreInfo.ItemsToRequestInModificationLetter = dt.Rows(0)("ItemsToRequestInModificationLetter") & ""
			profile.MoreInfo.CautionaryPointers = dt.Rows(0)("CautionaryPointers") & ""
			profile.MoreInfo.SpecialRestrictions = dt.Rows(0)("SpecialRestrictions") & ""
		End If

		FillABookProfileMoreInfoLenderClosingCostCollection(profile)
	End Sub

	''' <summary>
	''' Replaces the stored closing costs for one profile with the current list: a keep list of
	''' existing codes goes to a delete procedure, then each item gets a code if it lacks one and is
	''' saved with one call per item, in collection order.
	''' </summary>
	Private Function SaveABookProfileMoreInfoLenderClosingCostCollection(ByVal profile As clsAddressBookProfileLenderBase) As Boolean
		If Val((profile.ABookProfileUC & "")) = 0 Then Exit Function
		Dim i As Integer
		Dim ClosingCostUCString As String

		For i = 0 To profile.MoreInfo.ClosingCostCollection.Count - 1
			' For items with codes "5", "" and "9" this yields "5,9": a zero or blank code adds
			' nothing, otherwise a comma precedes the code once the string is non-empty.
			ClosingCostUCString = ClosingCostUCString & IIf(Val(profile.MoreInfo.ClosingCostCollection(i).ABookProfileLenderMoreInfoClosingCostUC) = 0, "", IIf(ClosingCostUCString = "", "", ",") & profile.MoreInfo.ClosingCostCollection(i).ABookProfileLenderMoreInfoClosingCostUC)
		Next

		SQL = "usp_DeleteLenderMoreInfoClosingCostsOnABookProfile"
		InitializeCommand()
		AddParameter("@ABookProfileUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(profile.ABookProfileUC, True, -1))
		' Unlike the profile-level delete, the keep parameter is sent even when no item has a
		' code, in which case ClosingCostUCString is still Nothing.
		AddParameter("@KeepClosingCostUCString", SqlDbType.VarChar, 1000, ClosingCostUCString)
		ExecuteStoredProcedure()

		' Codes are assigned after the delete, so new items were not in the keep list and get
		' fresh codes from tblABookProfileLenderMoreInfoClosingCost; each code is written back to
		' its item, so a later save sends that code again instead of drawing a new one.
		For i = 0 To profile.MoreInfo.ClosingCostCollection.Count - 1
			If Val(profile.MoreInfo.ClosingCostCollection(i).ABookProfileLenderMoreInfoClosingCostUC) = 0 Then
				profile.MoreInfo.ClosingCostCollection(i).ABookProfileLenderMoreInfoClosingCostUC = GetNextUniqueCode("tblABookProfileLenderMoreInfoClosingCost", "ABookProfileLenderMoreInfoClosingCostUC", "", 0, False)
			End If

			' SQL is set and InitializeCommand called inside the loop, once per item, before that
			' item's parameters are added.
			SQL = "usp_SaveABookProfileLenderMoreInfoClosingCost"
			InitializeCommand()
			AddParameter("@ABookProfileLenderMoreInfoClosingCostUC", SqlDbType.Int, 4, SqlFormatNumberValue(profile.MoreInfo.ClosingCostCollection(i).ABookProfileLenderMoreInfoClosingCostUC, True, -1))
			AddParameter("@ABookProfileUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(profile.ABookProfileUC, True, -1))
			AddParameter("@ClosingCostName", SqlDbType.VarChar, 50, SqlFormatCharValue(profile.MoreInfo.ClosingCostCollection(i).ClosingCostName))
			AddParameter("@ClosingCostAmount", SqlDbType.Money, 8, SqlFormatNumberValue(profile.MoreInfo.ClosingCostCollection(i).ClosingCostAmount, True, -1))
			AddParameter("@ClosingCostComment", SqlDbType.VarChar, 50, SqlFormatCharValue(profile.MoreInfo.ClosingCostCollection(i).ClosingCostComment))
			ExecuteStoredProcedure()
		Next

		Return True
	End Function

	''' <summary>
	''' Appends one closing-cost object per returned row to MoreInfo.ClosingCostCollection without
	''' clearing it first, so it relies on running against a newly built profile, as in
	''' GetABookProfileFromDTRow.
	''' </summary>
	Private Sub FillABookProfileMoreInfoLenderClosingCostCollection(ByVal profile As clsAddressBookProfileLenderBase)
		Dim ds As DataSet = New DataSet
		SQL = "usp_GetLenderMoreInfoClosingCostsOnABookProfile"
		InitializeCommand()
		AddParameter("@ABookProfileUC_FK", SqlDbType.Int, 4, profile.ABookProfileUC)
		FillDataSet(ds, "usp_GetLenderMoreInfoClosingCostsOnABookProfile")
		Dim dt As DataTable

		dt = ds.Tables("usp_GetLenderMoreInfoClosingCostsOnABookProfile")
		If dt.Rows.Count > 0 Then
			For i As Integer = 0 To dt.Rows.Count - 1
				Dim ClosingCost As New clsAddressBookProfileMoreInfoLenderClosingCost
				ClosingCost.ABookProfileLenderMoreInfoClosingCostUC = dt.Rows(i)("ABookProfileLenderMoreInfoClosingCostUC") & ""
				ClosingCost.ABookProfileUC_FK = dt.Rows(i)("ABookProfileUC_FK") & ""
				ClosingCost.ClosingCostName = dt.Rows(i)("ClosingCostName") & ""
				ClosingCost.ClosingCostAmount = dt.Rows(i)("ClosingCostAmount") & ""
				ClosingCost.ClosingCostComment = dt.Rows(i)("ClosingCostComment") & ""

				profile.MoreInfo.ClosingCostCollection.Add(ClosingCost)
			Next
		End If

	End Sub

#End Region

#Region "BuyerInvestorResidential Base"
	''' <summary>
	''' Residential buyer/investor criteria: bathroom, bedroom and family-count ranges and home
	''' styles, then the residential calcs when flagged.
	''' </summary>
	Private Function SaveABookProfileBuyerInvestorResidentialBase(ByVal profile As clsAddressBookProfileBuyerInvestorResidentialBase) As Boolean
		If Val((profile.ABookProfileUC & "")) = 0 Then Exit Function

		SQL = "usp_SaveABookProfileBuyerInvestorResidential"
		InitializeCommand()
		AddParameter("@ABookProfileUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(profile.ABookProfileUC, True, -1))
		AddParameter("@BathroomsFrom", SqlDbType.Decimal, 5, SqlFormatNumberValue(profile.BathroomsFrom, True, -1))
		AddParameter("@BathroomsTo", SqlDbType.Decimal, 5, SqlFormatNumberValue(profile.BathroomsTo, True, -1))
		AddParameter("@BedroomsFrom", SqlDbType.Decimal, 5, SqlFormatNumberValue(profile.BedroomsFrom, True, -1))
		AddParameter("@BedroomsTo", SqlDbType.Decimal, 5, SqlFormatNumberValue(profile.BedroomsTo, True, -1))
		AddParameter("@NumFamiliesFrom", SqlDbType.Int, 4, SqlFormatNumberValue(profile.NumFamiliesFrom, True, -1))
		AddParameter("@NumFamiliesTo", SqlDbType.Int, 4, SqlFormatNumberValue(profile.NumFamiliesTo, True, -1))
		AddParameter("@StylesOfHome", SqlDbType.VarChar, 4000, SqlFormatCharValue(profile.StylesOfHome))
		ExecuteStoredProcedure()

		' Same flag rule as the commercial branch; SaveABookProfileBuyerInvestorCalcRes clears
		' Calcs.MarkToSave after writing.
		If profile.Calcs.MarkToSave Then SaveABookProfileBuyerInvestorCalcRes(profile)

		Return True
	End Function

	''' <summary>
	''' Loads residential criteria and then the residential calculation values, the latter whether
	''' or not a criteria row existed.
	''' </summary>
	Private Sub FillABookProfileBuyerInvestorResidentialBase(ByVal profile As clsAddressBookProfileBuyerInvestorResidentialBase)
		Dim ds As DataSet = New DataSet
		SQL = "usp_GetABookProfileBuyerInvestorResidential"
		InitializeCommand()
		AddParameter("@ABookProfileUC_FK", SqlDbType.Int, 4, profile.ABookProfileUC)
		FillDataSet(ds, "usp_GetABookProfileBuyerInvestorResidential")
		Dim dt As DataTable

		dt = ds.Tables("usp_GetABookProfileBuyerInvestorResidential")
		If dt.Rows.Count > 0 Then
			profile.BathroomsFrom = dt.Rows(0)("BathroomsFrom") & ""
			profile.BathroomsTo = dt.Rows(0)("BathroomsTo") & ""
			profile.BedroomsFrom = dt.Rows(0)("BedroomsFrom") & ""
			profile.BedroomsTo = dt.Rows(0)("BedroomsTo") & ""
			profile.NumFamiliesFrom = dt.Rows(0)("NumFamiliesFrom") & ""
			profile.NumFamiliesTo = dt.Rows(0)("NumFamiliesTo") & ""
			profile.StylesOfHome = dt.Rows(0)("StylesOfHome") & ""
		End If

		FillABookProfileBuyerInvestorCalcRes(profile)
	End Sub
#End Region

#End Region

#Region "Investor Base"
	''' <summary>
	''' Writes the investor-only amount and IRR. The parameter is typed as the shared buyer/investor
	''' base, so the method checks the concrete class to reach the fields, which only the two
	''' investor classes have.
	''' </summary>
	Private Function SaveABookProfileInvestor(ByVal profile As clsAddressBookProfileBuyerInvestorBase) As Boolean
		If Val((profile.ABookProfileUC & "")) = 0 Then Exit Function

		SQL = "usp_SaveABookProfileInvestor"
		InitializeCommand()
		AddParameter("@ABookProfileUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(profile.ABookProfileUC, True, -1))

		' Both branches send identical parameters; they differ only in which investor class the
		' fields are read through. Any other class, such as a buyer, takes the Else, returns False
		' and never executes the command already initialised.
		If TypeOf profile Is clsAddressBookProfileInvestorCommercial Then
			Dim ic As clsAddressBookProfileInvestorCommercial = CType(profile, clsAddressBookProfileInvestorCommercial)
			AddParameter("@AmountToInvest", SqlDbType.Money, 8, SqlFormatNumberValue(ic.AmountToInvest, True, -1))
			AddParameter("@MinIRR", SqlDbType.Decimal, 5, SqlFormatNumberValue(ic.MinIRR, True, -1))

		ElseIf TypeOf profile Is clsAddressBookProfileInvestorResidential Then
			Dim ir As clsAddressBookProfileInvestorResidential = CType(profile, clsAddressBookProfileInvestorResidential)
			AddParameter("@AmountToInvest", SqlDbType.Money, 8, SqlFormatNumberValue(ir.AmountToInvest, True, -1))
			AddParameter("@MinIRR", SqlDbType.Decimal, 5, SqlFormatNumberValue(ir.MinIRR, True, -1))
		Else : Exit Function
		End If

		ExecuteStoredProcedure()

		Return True
	End Function

	''' <summary>
	''' Reads the investor row into whichever investor class the profile is; a buyer profile passed
	''' here is queried but nothing is assigned.
	''' </summary>
	Private Sub FillABookProfileInvestor(ByVal profile As clsAddressBookProfileBuyerInvestorBase)
		Dim ds As DataSet = New DataSet
		SQL = "usp_GetABookProfileInvestor"
		InitializeCommand()
		AddParameter("@ABookProfileUC_FK", SqlDbType.Int, 4, profile.ABookProfileUC)
		FillDataSet(ds, "usp_GetABookProfileInvestor")
		Dim dt As DataTable

		dt = ds.Tables("usp_GetABookProfileInvestor")
		If dt.Rows.Count > 0 Then
			If TypeOf profile Is clsAddressBookProfileInvestorCommercial Then
				Dim ic As clsAddressBookProfileInvestorCommercial = CType(profile, clsAddressBookProfileInvestorCommercial)
				ic.AmountToInvest = dt.Rows(0)("AmountToInvest") & ""
				ic.MinIRR = dt.Rows(0)("MinIRR") & ""
			ElseIf TypeOf profile Is clsAddressBookProfileInvestorResidential Then
				Dim ir As clsAddressBookProfileInvestorResidential = CType(profile, clsAddressBookProfileInvestorResidential)
				ir.AmountToInvest = dt.Rows(0)("AmountToInvest") & ""
				ir.MinIRR = dt.Rows(0)("MinIRR") & ""
			End If
		End If
	End Sub
#End Region

#Region "Lender Commercial & Residential"
	''' <summary>
	''' Writes the commercial lender terms as two parallel groups, short-term and permanent, each
	''' with a Does flag, amount, rate, spread and term ranges, maximum amortization and index text.
	''' </summary>
	Private Function SaveABookProfileLenderCommercial(ByVal profile As clsAddressBookProfileLenderCommercial) As Boolean
		If Val((profile.ABookProfileUC & "")) = 0 Then Exit Function

		SQL = "usp_SaveABookProfileLenderCommercial"
		InitializeCommand()
		AddParameter("@ABookProfileUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(profile.ABookProfileUC, True, -1))
		AddParameter("@DoesShortTerm", SqlDbType.Bit, 2, SqlFormatBooleanValue(profile.DoesShortTerm, False))
		AddParameter("@ShortTermLoanAmountFrom", SqlDbType.Money, 8, SqlFormatNumberValue(profile.ShortTermLoanAmountFrom, True, -1))
		AddParameter("@ShortTermLoanAmountTo", SqlDbType.Money, 8, SqlFormatNumberValue(profile.ShortTermLoanAmountTo, True, -1))
		AddParameter("@ShortTermInterestRateFrom", SqlDbType.Decimal, 5, SqlFormatNumberValue(profile.ShortTermInterestRateFrom, True, -1))
		AddParameter("@ShortTermInterestRateTo", SqlDbType.Decimal, 5, SqlFormatNumberValue(profile.ShortTermInterestRateTo, True, -1))
		AddParameter("@ShortTermSpreadRateFrom", SqlDbType.Decimal, 5, SqlFormatNumberValue(profile.ShortTermSpreadRateFrom, True, -1))
		AddParameter("@ShortTermSpreadRateTo", SqlDbType.Decimal, 5, SqlFormatNumberValue(profile.ShortTermSpreadRateTo, True, -1))
		AddParameter("@ShortTermTermFrom", SqlDbType.Int, 4, SqlFormatNumberValue(profile.ShortTermTermFrom, True, -1))
		AddParameter("@ShortTermTermTo", SqlDbType.Int, 4, SqlFormatNumberValue(profile.ShortTermTermTo, True, -1))
		AddParameter("@ShortTermMaxAmortization", SqlDbType.Int, 4, SqlFormatNumberValue(profile.ShortTermMaxAmortization, True, -1))
		AddParameter("@ShortTermIndexes", SqlDbType.VarChar, 4000, SqlFormatCharValue(profile.ShortTermIndexes))
		AddParameter("@DoesPermanent", SqlDbType.Bit, 2, SqlFormatBooleanValue(profile.DoesPermanent, False))
		AddParameter("@PermanentLoanAmountFrom", SqlDbType.Money, 8, SqlFormatNumberValue(profile.PermanentLoanAmountFrom, True, -1))
		AddParameter("@PermanentLoanAmountTo", SqlDbType.Money, 8, SqlFormatNumberValue(profile.PermanentLoanAmountTo, True, -1))
		AddParameter("@PermanentInterestRateFrom", SqlDbType.Decimal, 5, SqlFormatNumberValue(profile.PermanentInterestRateFrom, True, -1))
		AddParameter("@PermanentInterestRateTo", SqlDbType.Decimal, 5, SqlFormatNumberValue(profile.PermanentInterestRateTo, True, -1))
		AddParameter("@PermanentSpreadRateFrom", SqlDbType.Decimal, 5, SqlFormatNumberValue(profile.PermanentSpreadRateFrom, True, -1))
		AddParameter("@PermanentSpreadRateTo", SqlDbType.Decimal, 5, SqlFormatNumberValue(profile.PermanentSpreadRateTo, True, -1))
		AddParameter("@PermanentTermFrom", SqlDbType.Int, 4, SqlFormatNumberValue(profile.PermanentTermFrom, True, -1))
		AddParameter("@PermanentTermTo", SqlDbType.Int, 4, SqlFormatNumberValue(profile.PermanentTermTo, True, -1))
		AddParameter("@PermanentMaxAmortization", SqlDbType.Int, 4, SqlFormatNumberValue(profile.PermanentMaxAmortization, True, -1))
		AddParameter("@PermanentIndexes", SqlDbType.VarChar, 4000, SqlFormatCharValue(profile.PermanentIndexes))
		ExecuteStoredProcedure()

		Return True
	End Function

	''' <summary>
	''' Loads the short-term and permanent groups back from the first returned row; with no row the
	''' fields keep their prior values.
	''' </summary>
	Private Sub FillABookProfileLenderCommercial(ByVal profile As clsAddressBookProfileLenderCommercial)
		Dim ds As DataSet = New DataSet
		SQL = "usp_GetABookProfileLenderCommercial"
		InitializeCommand()
		AddParameter("@ABookProfileUC_FK", SqlDbType.Int, 4, profile.ABookProfileUC)
		FillDataSet(ds, "usp_GetABookProfileLenderCommercial")
		Dim dt As DataTable

		dt = ds.Tables("usp_GetABookProfileLenderCommercial")
		If dt.Rows.Count > 0 Then
			profile.DoesShortTerm = dt.Rows(0)("DoesShortTerm") & ""
			profile.ShortTermLoanAmountFrom = dt.Rows(0)("ShortTermLoanAmountFrom") & ""
			profile.ShortTermLoanAmountTo = dt.Rows(0)("ShortTermLoanAmountTo") & ""
			profile.ShortTermInterestRateFrom = dt.Rows(0)("ShortTermInterestRateFrom") & ""
			profile.ShortTermInterestRateTo = dt.Rows(0)("ShortTermInterestRateTo") & ""
			profile.ShortTermSpreadRateFrom = dt.Rows(0)("ShortTermSpreadRateFrom") & ""
			profile.ShortTermSpreadRateTo = dt.Rows(0)("ShortTermSpreadRateTo") & ""
			profile.ShortTermTermFrom = dt.Rows(0)("ShortTermTermFrom") & ""
			profile.ShortTermTermTo = dt.Rows(0)("ShortTermTermTo") & ""
			profile.ShortTermMaxAmortization = dt.Rows(0)("ShortTermMaxAmortization") & ""
			profile.ShortTermIndexes = dt.Rows(0)("ShortTermIndexes") & ""
			profile.DoesPermanent = dt.Rows(0)("DoesPermanent") & ""
			profile.PermanentLoanAmountFrom = dt.Rows(0)("PermanentLoanAmountFrom") & ""
			profile.PermanentLoanAmountTo = dt.Rows(0)("PermanentLoanAmountTo") & ""
			profile.PermanentInterestRateFrom = dt.Rows(0)("PermanentInterestRateFrom") & ""
			profile.PermanentInterestRateTo = dt.Rows(0)("PermanentInterestRateTo") & ""
			profile.PermanentSpreadRateFrom = dt.Rows(0)("PermanentSpreadRateFrom") & ""
			profile.PermanentSpreadRateTo = dt.Rows(0)("PermanentSpreadRateTo") & ""
			profile.PermanentTermFrom = dt.Rows(0)("PermanentTermFrom") & ""
			profile.PermanentTermTo = dt.Rows(0)("PermanentTermTo") & ""
			profile.PermanentMaxAmortization = dt.Rows(0)("PermanentMaxAmortization") & ""
			profile.PermanentIndexes = dt.Rows(0)("PermanentIndexes") & ""
		End If
	End Sub

	''' <summary>
	''' Writes residential lender terms in two parallel groups, conforming and non-conforming, each
	''' with a Does flag, document type code, LTV and combined-LTV limits with caps, minimum credit
	''' score, maximum debt-to-income ratio and loan-term text.
	''' </summary>
	Private Function SaveABookProfileLenderResidential(ByVal profile As clsAddressBookProfileLenderResidential) As Boolean
		If Val((profile.ABookProfileUC & "")) = 0 Then Exit Function

		SQL = "usp_SaveABookProfileLenderResidential"
		InitializeCommand()
		AddParameter("@ABookProfileUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(profile.ABookProfileUC, True, -1))
		AddParameter("@DoesConforming", SqlDbType.Bit, 2, SqlFormatBooleanValue(profile.DoesConforming, False))
		AddParameter("@ConformingDocsUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(profile.ConformingDocsUC_FK, True, -1))
		AddParameter("@ConformingMaxLTV", SqlDbType.Decimal, 5, SqlFormatNumberValue(profile.ConformingMaxLTV, True, -1))
		AddParameter("@ConformingMaxLTVCap", SqlDbType.Money, 8, SqlFormatNumberValue(profile.ConformingMaxLTVCap, True, -1))
		AddParameter("@ConformingCombinedMaxLTV", SqlDbType.Decimal, 5, SqlFormatNumberValue(profile.ConformingCombinedMaxLTV, True, -1))
		AddParameter("@ConformingCombinedMaxLTVCap", SqlDbType.Money, 8, SqlFormatNumberValue(profile.ConformingCombinedMaxLTVCap, True, -1))
		AddParameter("@ConformingMinCreditScore", SqlDbType.Int, 4, SqlFormatNumberValue(profile.ConformingMinCreditScore, True, -1))
		AddParameter("@ConformingMaxDebtToIncomeRatio", SqlDbType.Decimal, 5, SqlFormatNumberValue(profile.ConformingMaxDebtToIncomeRatio, True, -1))
		AddParameter("@ConformingLoanTerms", SqlDbType.VarChar, 4000, SqlFormatCharValue(profile.ConformingLoanTerms))
		AddParameter("@DoesNonConforming", SqlDbType.Bit, 2, SqlFormatBooleanValue(profile.DoesNonConforming, False))
		AddParameter("@NonConformingDocsUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(profile.NonConformingDocsUC_FK, True, -1))
		AddParameter("@NonConformingMaxLTV", SqlDbType.Decimal, 5, SqlFormatNumberValue(profile.NonConformingMaxLTV, True, -1))
		AddParameter("@NonConformingMaxLTVCap", SqlDbType.Money, 8, SqlFormatNumberValue(profile.NonConformingMaxLTVCap, True, -1))
		AddParameter("@NonConformingCombinedMaxLTV", SqlDbType.Decimal, 5, SqlFormatNumberValue(profile.NonConformingCombinedMaxLTV, True, -1))
		AddParameter("@NonConformingCombinedMaxLTVCap", SqlDbType.Money, 8, SqlFormatNumberValue(profile.NonConformingCombinedMaxLTVCap, True, -1))
		AddParameter("@NonConformingMinCreditScore", SqlDbType.Int, 4, SqlFormatNumberValue(profile.NonConformingMinCreditScore, True, -1))
		AddParameter("@NonConformingMaxDebtToIncomeRatio", SqlDbType.Decimal, 5, SqlFormatNumberValue(profile.NonConformingMaxDebtToIncomeRatio, True, -1))
		AddParameter("@NonConformingLoanTerms", SqlDbType.VarChar, 4000, SqlFormatCharValue(profile.NonConformingLoanTerms))
		ExecuteStoredProcedure()

		Return True
	End Function

	''' <summary>
	''' Mirror of the residential lender save, reading both groups from the first row.
	''' </summary>
	Private Sub FillABookProfileLenderResidential(ByVal profile As clsAddressBookProfileLenderResidential)
		Dim ds As DataSet = New DataSet
		SQL = "usp_GetABookProfileLenderResidential"
		InitializeCommand()
		AddParameter("@ABookProfileUC_FK", SqlDbType.Int, 4, profile.ABookProfileUC)
		FillDataSet(ds, "usp_GetABookProfileLenderResidential")
		Dim dt As DataTable

		dt = ds.Tables("usp_GetABookProfileLenderResidential")
		If dt.Rows.Count > 0 Then
			profile.DoesConforming = dt.Rows(0)("DoesConforming") & ""
			profile.ConformingDocsUC_FK = dt.Rows(0)("ConformingDocsUC_FK") & ""
			profile.ConformingMaxLTV = dt.Rows(0)("ConformingMaxLTV") & ""
			profile.ConformingMaxLTVCap = dt.Rows(0)("ConformingMaxLTVCap") & ""
			profile.ConformingCombinedMaxLTV = dt.Rows(0)("ConformingCombinedMaxLTV") & ""
			profile.ConformingCombinedMaxLTVCap = dt.Rows(0)("ConformingCombinedMaxLTVCap") & ""
			profile.ConformingMinCreditScore = dt.Rows(0)("ConformingMinCreditScore") & ""
			profile.ConformingMaxDebtToIncomeRatio = dt.Rows(0)("ConformingMaxDebtToIncomeRatio") & ""
			profile.ConformingLoanTerms = dt.Rows(0)("ConformingLoanTerms") & ""
			profile.DoesNonConforming = dt.Rows(0)("DoesNonConforming") & ""
			profile.NonConformingDocsUC_FK = dt.Rows(0)("NonConformingDocsUC_FK") & ""
			profile.NonConformingMaxLTV = dt.Rows(0)("NonConformingMaxLTV") & ""
			profile.NonConformingMaxLTVCap = dt.Rows(0)("NonConformingMaxLTVCap") & ""
			profile.NonConformingCombinedMaxLTV = dt.Rows(0)("NonConformingCombinedMaxLTV") & ""
			profile.NonConformingCombinedMaxLTVCap = dt.Rows(0)("NonConformingCombinedMaxLTVCap") & ""
			profile.NonConformingMinCreditScore = dt.Rows(0)("NonConformingMinCreditScore") & ""
			profile.NonConformingMaxDebtToIncomeRatio = dt.Rows(0)("NonConformingMaxDebtToIncomeRatio") & ""
			profile.NonConformingLoanTerms = dt.Rows(0)("NonConformingLoanTerms") & ""
		End If
	End Sub

#End Region

#Region "Tenant Base"
	''' <summary>
	''' Writes the size range and availability window shared by both tenant variants.
	''' </summary>
	Private Function SaveABookProfileTenant(ByVal profile As clsAddressBookProfileTenantBase) As Boolean
		If Val((profile.ABookProfileUC & "")) = 0 Then Exit Function

		SQL = "usp_SaveABookProfileTenant"
		InitializeCommand()
		AddParameter("@ABookProfileUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(profile.ABookProfileUC, True, -1))
		AddParameter("@SqFtFrom", SqlDbType.Int, 4, SqlFormatNumberValue(profile.SqFtFrom, True, -1))
		AddParameter("@SqFtTo", SqlDbType.Int, 4, SqlFormatNumberValue(profile.SqFtTo, True, -1))
		AddParameter("@AvailabilityDateFrom", SqlDbType.DateTime, 16, SqlFormatDateValue(profile.AvailabilityDateFrom))
		AddParameter("@AvailabilityDateTo", SqlDbType.DateTime, 16, SqlFormatDateValue(profile.AvailabilityDateTo))
		ExecuteStoredProcedure()

		Return True
	End Function

	''' <summary>
	''' Reads the shared tenant row; the commercial or residential filler runs after it.
	''' </summary>
	Private Sub FillABookProfileTenant(ByVal profile As clsAddressBookProfileTenantBase)
		Dim ds As DataSet = New DataSet
		SQL = "usp_GetABookProfileTenant"
		InitializeCommand()
		AddParameter("@ABookProfileUC_FK", SqlDbType.Int, 4, profile.ABookProfileUC)
		FillDataSet(ds, "usp_GetABookProfileTenant")
		Dim dt As DataTable

		dt = ds.Tables("usp_GetABookProfileTenant")
		If dt.Rows.Count > 0 Then
			profile.SqFtFrom = dt.Rows(0)("SqFtFrom") & ""
			profile.SqFtTo = dt.Rows(0)("SqFtTo") & ""
			profile.AvailabilityDateFrom = dt.Rows(0)("AvailabilityDateFrom") & ""
			profile.AvailabilityDateTo = dt.Rows(0)("AvailabilityDateTo") & ""
		End If
	End Sub
#End Region

#Region "Tenant Commercial"
	''' <summary>
	''' Writes commercial tenant criteria: net and gross rent per square foot, frontage, space
	''' class, minimum ceiling height and industries, then the expense calcs when flagged.
	''' </summary>
	Private Function SaveABookProfileTenantCommercial(ByVal profile As clsAddressBookProfileTenantCommercial) As Boolean
		If Val((profile.ABookProfileUC & "")) = 0 Then Exit Function

		SQL = "usp_SaveABookProfileTenantCommercial"
		InitializeCommand()
		AddParameter("@ABookProfileUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(profile.ABookProfileUC, True, -1))
		AddParameter("@NetRentPerSqFtFrom", SqlDbType.Money, 8, SqlFormatNumberValue(profile.NetRentPerSqFtFrom, True, -1))
		AddParameter("@NetRentPerSqFtTo", SqlDbType.Money, 8, SqlFormatNumberValue(profile.NetRentPerSqFtTo, True, -1))
		AddParameter("@GrossRentPerSqFtFrom", SqlDbType.Money, 8, SqlFormatNumberValue(profile.GrossRentPerSqFtFrom, True, -1))
		AddParameter("@GrossRentPerSqFtTo", SqlDbType.Money, 8, SqlFormatNumberValue(profile.GrossRentPerSqFtTo, True, -1))
		AddParameter("@FrontageFrom", SqlDbType.Int, 4, SqlFormatNumberValue(profile.FrontageFrom, True, -1))
		AddParameter("@FrontageTo", SqlDbType.Int, 4, SqlFormatNumberValue(profile.FrontageTo, True, -1))
		AddParameter("@SpaceClassTypeUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(profile.SpaceClassTypeUC_FK, True, -1))
		AddParameter("@MinCeilingHeight", SqlDbType.Int, 4, SqlFormatNumberValue(profile.MinCeilingHeight, True, -1))
		AddParameter("@Industries", SqlDbType.VarChar, 4000, SqlFormatCharValue(profile.Industries))
		ExecuteStoredProcedure()

		' As with buyers and investors, the expense row depends on Calcs.MarkToSave, which the
		' calc saver clears.
		If profile.Calcs.MarkToSave Then SaveABookProfileTenantCalcCom(profile)

		Return True
	End Function

	''' <summary>
	''' Loads commercial tenant criteria and then the expense calcs, the calcs whether or not a
	''' criteria row was found.
	''' </summary>
	Private Sub FillABookProfileTenantCommercial(ByVal profile As clsAddressBookProfileTenantCommercial)
		Dim ds As DataSet = New DataSet
		SQL = "usp_GetABookProfileTenantCommercial"
		InitializeCommand()
		AddParameter("@ABookProfileUC_FK", SqlDbType.Int, 4, profile.ABookProfileUC)
		FillDataSet(ds, "usp_GetABookProfileTenantCommercial")
		Dim dt As DataTable

		dt = ds.Tables("usp_GetABookProfileTenantCommercial")
		If dt.Rows.Count > 0 Then
			profile.NetRentPerSqFtFrom = dt.Rows(0)("NetRentPerSqFtFrom") & ""
			profile.NetRentPerSqFtTo = dt.Rows(0)("NetRentPerSqFtTo") & ""
			profile.GrossRentPerSqFtFrom = dt.Rows(0)("GrossRentPerSqFtFrom") & ""
			profile.GrossRentPerSqFtTo = dt.Rows(0)("GrossRentPerSqFtTo") & ""
			profile.FrontageFrom = dt.Rows(0)("FrontageFrom") & ""
			profile.FrontageTo = dt.Rows(0)("FrontageTo") & ""
			profile.SpaceClassTypeUC_FK = dt.Rows(0)("SpaceClassTypeUC_FK") & ""
			profile.MinCeilingHeight = dt.Rows(0)("MinCeilingHeight") & ""
			profile.Industries = dt.Rows(0)("Industries") & ""
		End If

		FillABookProfileTenantCalcCom(profile)
	End Sub
#End Region

#Region "Tenant Residential"
	''' <summary>
	''' Writes residential tenant ranges for monthly rent, rooms, bedrooms and bathrooms; unlike the
	''' commercial variant there is no calculation step.
	''' </summary>
	Private Function SaveABookProfileTenantResidential(ByVal profile As clsAddressBookProfileTenantResidential) As Boolean
		If Val((profile.ABookProfileUC & "")) = 0 Then Exit Function

		SQL = "usp_SaveABookProfileTenantResidential"
		InitializeCommand()
		AddParameter("@ABookProfileUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(profile.ABookProfileUC, True, -1))
		AddParameter("@MonthlyRentFrom", SqlDbType.Money, 8, SqlFormatNumberValue(profile.MonthlyRentFrom, True, -1))
		AddParameter("@MonthlyRentTo", SqlDbType.Money, 8, SqlFormatNumberValue(profile.MonthlyRentTo, True, -1))
		AddParameter("@RoomsFrom", SqlDbType.Decimal, 5, SqlFormatNumberValue(profile.RoomsFrom, True, -1))
		AddParameter("@RoomsTo", SqlDbType.Decimal, 5, SqlFormatNumberValue(profile.RoomsTo, True, -1))
		AddParameter("@BedroomsFrom", SqlDbType.Decimal, 5, SqlFormatNumberValue(profile.BedroomsFrom, True, -1))
		AddParameter("@BedroomsTo", SqlDbType.Decimal, 5, SqlFormatNumberValue(profile.BedroomsTo, True, -1))
		AddParameter("@BathroomsFrom", SqlDbType.Decimal, 5, SqlFormatNumberValue(profile.BathroomsFrom, True, -1))
		AddParameter("@BathroomsTo", SqlDbType.Decimal, 5, SqlFormatNumberValue(profile.BathroomsTo, True, -1))
		ExecuteStoredProcedure()

		Return True
	End Function

	''' <summary>
	''' Mirror of the residential tenant save, reading the eight range fields from the first row.
	''' </summary>
	Private Sub FillABookProfileTenantResidential(ByVal profile As clsAddressBookProfileTenantResidential)
		Dim ds As DataSet = New DataSet
		SQL = "usp_GetABookProfileTenantResidential"
		InitializeCommand()
		AddParameter("@ABookProfileUC_FK", SqlDbType.Int, 4, profile.ABookProfileUC)
		FillDataSet(ds, "usp_GetABookProfileTenantResidential")
		Dim dt As DataTable

		dt = ds.Tables("usp_GetABookProfileTenantResidential")
		If dt.Rows.Count > 0 Then
			profile.MonthlyRentFrom = dt.Rows(0)("MonthlyRentFrom") & ""
			profile.MonthlyRentTo = dt.Rows(0)("MonthlyRentTo") & ""
			profile.RoomsFrom = dt.Rows(0)("RoomsFrom") & ""
			profile.RoomsTo = dt.Rows(0)("RoomsTo") & ""
			profile.BedroomsFrom = dt.Rows(0)("BedroomsFrom") & ""
			profile.BedroomsTo = dt.Rows(0)("BedroomsTo") & ""
			profile.BathroomsFrom = dt.Rows(0)("BathroomsFrom") & ""
			profile.BathroomsTo = dt.Rows(0)("BathroomsTo") & ""
		End If
	End Sub
#End Region

#Region "Calcs"
#Region "Tenant Commercial"
	''' <summary>
	''' Writes the commercial tenant expense figures. TotalExtras is sent as stored on Calcs; it is
	''' not derived from the other four here.
	''' </summary>
	Private Function SaveABookProfileTenantCalcCom(ByVal profile As clsAddressBookProfileTenantCommercial) As Boolean
		If Val((profile.ABookProfileUC & "")) = 0 Then Exit Function

		SQL = "usp_SaveABookProfileTenantCalcCom"
		InitializeCommand()
		AddParameter("@ABookProfileUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(profile.ABookProfileUC, True, -1))
		AddParameter("@Taxes", SqlDbType.Money, 8, SqlFormatNumberValue(profile.Calcs.Taxes, True, -1))
		AddParameter("@Insurance", SqlDbType.Money, 8, SqlFormatNumberValue(profile.Calcs.Insurance, True, -1))
		AddParameter("@CAM", SqlDbType.Money, 8, SqlFormatNumberValue(profile.Calcs.CAM, True, -1))
		AddParameter("@Miscellaneous", SqlDbType.Money, 8, SqlFormatNumberValue(profile.Calcs.Miscellaneous, True, -1))
		AddParameter("@TotalExtras", SqlDbType.Money, 8, SqlFormatNumberValue(profile.Calcs.TotalExtras, True, -1))
		ExecuteStoredProcedure()
		' Clearing the flag after the execute means a second save of the same object skips this
		' row until MarkToSave is set again.
		profile.Calcs.MarkToSave = False

		Return True
	End Function

	''' <summary>
	''' Reads the expense figures into profile.Calcs without touching MarkToSave, so loading alone
	''' does not mark the calcs for saving.
	''' </summary>
	Private Sub FillABookProfileTenantCalcCom(ByVal profile As clsAddressBookProfileTenantCommercial)
		Dim ds As DataSet = New DataSet
		SQL = "usp_GetABookProfileTenantCalcCom"
		InitializeCommand()
		AddParameter("@ABookProfileUC_FK", SqlDbType.Int, 4, profile.ABookProfileUC)
		FillDataSet(ds, "usp_GetABookProfileTenantCalcCom")
		Dim dt As DataTable

		dt = ds.Tables("usp_GetABookProfileTenantCalcCom")
		If dt.Rows.Count > 0 Then
			profile.Calcs.Taxes = dt.Rows(0)("Taxes") & ""
			profile.Calcs.Insurance = dt.Rows(0)("Insurance") & ""
			profile.Calcs.CAM = dt.Rows(0)("CAM") & ""
			profile.Calcs.Miscellaneous = dt.Rows(0)("Miscellaneous") & ""
			profile.Calcs.TotalExtras = dt.Rows(0)("TotalExtras") & ""
		End If
	End Sub
#End Region

#Region "Buyer Investor Commercial Base"
	''' <summary>
	''' Writes the commercial buyer/investor calculation: available down payment, maximum LTV and
	''' maximum purchase price, each taken as stored on Calcs rather than computed here.
	''' </summary>
	Private Function SaveABookProfileBuyerInvestorCalcCom(ByVal profile As clsAddressBookProfileBuyerInvestorCommercialBase) As Boolean
		If Val((profile.ABookProfileUC & "")) = 0 Then Exit Function

		SQL = "usp_SaveABookProfileBuyerInvestorCalcCom"
		InitializeCommand()
		AddParameter("@ABookProfileUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(profile.ABookProfileUC, True, -1))
		AddParameter("@AvailableDownPayment", SqlDbType.Money, 8, SqlFormatNumberValue(profile.Calcs.AvailableDownPayment, True, -1))
		AddParameter("@MaxLTV", SqlDbType.Decimal, 5, SqlFormatNumberValue(profile.Calcs.MaxLTV, True, -1))
		AddParameter("@MaxPurchasePrice", SqlDbType.Money, 8, SqlFormatNumberValue(profile.Calcs.MaxPurchasePrice, True, -1))
		ExecuteStoredProcedure()
		profile.Calcs.MarkToSave = False

		Return True
	End Function

	''' <summary>
	''' Reads the commercial calculation row into profile.Calcs, first row only.
	''' </summary>
	Private Sub FillABookProfileBuyerInvestorCalcCom(ByVal profile As clsAddressBookProfileBuyerInvestorCommercialBase)
		Dim ds As DataSet = New DataSet
		SQL = "usp_GetABookProfileBuyerInvestorCalcCom"
		InitializeCommand()
		AddParameter("@ABookProfileUC_FK", SqlDbType.Int, 4, profile.ABookProfileUC)
		FillDataSet(ds, "usp_GetABookProfileBuyerInvestorCalcCom")
		Dim dt As DataTable

		dt = ds.Tables("usp_GetABookProfileBuyerInvestorCalcCom")
		If dt.Rows.Count > 0 Then
			profile.Calcs.AvailableDownPayment = dt.Rows(0)("AvailableDownPayment") & ""
			profile.Calcs.MaxLTV = dt.Rows(0)("MaxLTV") & ""
			profile.Calcs.MaxPurchasePrice = dt.Rows(0)("MaxPurchasePrice") & ""
		End If
	End Sub
#End Region

#Region "Buyer Investor Residential Base"
	''' <summary>
	''' Writes the residential buyer/investor calculation inputs and results together, from down
	''' payment, income and debt figures to the three BasedOn amounts; nothing is recalculated here.
	''' DebtRatio, LTV and Rate use a larger Decimal size than the other decimal parameters in this
	''' class.
	''' </summary>
	Private Function SaveABookProfileBuyerInvestorCalcRes(ByVal profile As clsAddressBookProfileBuyerInvestorResidentialBase) As Boolean
		If Val((profile.ABookProfileUC & "")) = 0 Then Exit Function

		SQL = "usp_SaveABookProfileBuyerInvestorCalcRes"
		InitializeCommand()
		AddParameter("@ABookProfileUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(profile.ABookProfileUC, True, -1))
		AddParameter("@DownPayment", SqlDbType.Money, 8, SqlFormatNumberValue(profile.Calcs.DownPayment, True, -1))
		AddParameter("@Income", SqlDbType.Money, 8, SqlFormatNumberValue(profile.Calcs.Income, True, -1))
		AddParameter("@TotalDebt", SqlDbType.Money, 8, SqlFormatNumberValue(profile.Calcs.TotalDebt, True, -1))
		AddParameter("@DebtRatio", SqlDbType.Decimal, 9, SqlFormatNumberValue(profile.Calcs.DebtRatio, True, -1))
		AddParameter("@LTV", SqlDbType.Decimal, 9, SqlFormatNumberValue(profile.Calcs.LTV, True, -1))
		AddParameter("@Rate", SqlDbType.Decimal, 9, SqlFormatNumberValue(profile.Calcs.Rate, True, -1))
		AddParameter("@Amort", SqlDbType.Int, 4, SqlFormatNumberValue(profile.Calcs.Amort, True, -1))
		AddParameter("@BasedOnMtgDown", SqlDbType.Money, 8, SqlFormatNumberValue(profile.Calcs.BasedOnMtgDown, True, -1))
		AddParameter("@BasedOnDownLTV", SqlDbType.Money, 8, SqlFormatNumberValue(profile.Calcs.BasedOnDownLTV, True, -1))
		AddParameter("@BasedOnMtgLTV", SqlDbType.Money, 8, SqlFormatNumberValue(profile.Calcs.BasedOnMtgLTV, True, -1))
		AddParameter("@MonthlyIncome", SqlDbType.Money, 8, SqlFormatNumberValue(profile.Calcs.MonthlyIncome, True, -1))
		AddParameter("@MonthlyCarPayment", SqlDbType.Money, 8, SqlFormatNumberValue(profile.Calcs.MonthlyCarPayment, True, -1))
		AddParameter("@MonthlyCCPayment", SqlDbType.Money, 8, SqlFormatNumberValue(profile.Calcs.MonthlyCCPayment, True, -1))
		AddParameter("@MonthlyOtherPayment", SqlDbType.Money, 8, SqlFormatNumberValue(profile.Calcs.MonthlyOtherPayment, True, -1))
		ExecuteStoredProcedure()
		profile.Calcs.MarkToSave = False

		Return True
	End Function

	''' <summary>
	''' Reads all fourteen residential calculation fields from the first returned row.
	''' </summary>
	Private Sub FillABookProfileBuyerInvestorCalcRes(ByVal profile As clsAddressBookProfileBuyerInvestorResidentialBase)
		Dim ds As DataSet = New DataSet
		SQL = "usp_GetABookProfileBuyerInvestorCalcRes"
		InitializeCommand()
		AddParameter("@ABookProfileUC_FK", SqlDbType.Int, 4, profile.ABookProfileUC)
		FillDataSet(ds, "usp_GetABookProfileBuyerInvestorCalcRes")
		Dim dt As DataTable

		dt = ds.Tables("usp_GetABookProfileBuyerInvestorCalcRes")
		If dt.Rows.Count > 0 Then
			profile.Calcs.DownPayment = dt.Rows(0)("DownPayment") & ""
			profile.Calcs.Income = dt.Rows(0)("Income") & ""
			profile.Calcs.TotalDebt = dt.Rows(0)("TotalDebt") & ""
			profile.Calcs.DebtRatio = dt.Rows(0)("DebtRatio") & ""
			profile.Calcs.LTV = dt.Rows(0)("LTV") & ""
			profile.Calcs.Rate = dt.Rows(0)("Rate") & ""
			profile.Calcs.Amort = dt.Rows(0)("Amort") & ""
			profile.Calcs.BasedOnMtgDown = dt.Rows(0)("BasedOnMtgDown") & ""
			profile.Calcs.BasedOnDownLTV = dt.Rows(0)("BasedOnDownLTV") & ""
			profile.Calcs.BasedOnMtgLTV = dt.Rows(0)("BasedOnMtgLTV") & ""
			profile.Calcs.MonthlyIncome = dt.Rows(0)("MonthlyIncome") & ""
			profile.Calcs.MonthlyCarPayment = dt.Rows(0)("MonthlyCarPayment") & ""
			profile.Calcs.MonthlyCCPayment = dt.Rows(0)("MonthlyCCPayment") & ""
			profile.Calcs.MonthlyOtherPayment = dt.Rows(0)("MonthlyOtherPayment") & ""
		End If
	End Sub
#End Region
#End Region

#Region "Search Profile"
	''' <summary>
	''' Runs the profile search for one stored profile, identified only by its code, limited by user
	''' codes, user IDs and a team string. The result table goes into PropTable only when it has
	''' rows, and the Boolean tells the caller which happened; on False, PropTable keeps the value
	''' the caller passed in.
	''' </summary>
	Function SearchProfile(ByRef PropTable As DataTable, ByVal Profile As clsAddressBookProfile, ByVal UserUCs As String, ByVal UserIDs As String) As Boolean
		Dim ds As DataSet = New DataSet
		SQL = "usp_SearchProfile"
		InitializeCommand()
		AddParameter("@ABookProfileUC", SqlDbType.Int, 4, Profile.ABookProfileUC)
		AddParameter("@UserUCs", SqlDbType.VarChar, 1000, UserUCs)
		AddParameter("@UserIDs", SqlDbType.VarChar, 4000, UserIDs)
		Dim TeamString As String
		' With teams disabled the string is "0"; with teams enabled it is the MyTeams list, with
		' "0" prepended when FilterByTeams is off. So MyTeams "3,7" gives "3,7" when filtering and
		' "0,3,7" when not, and an empty MyTeams gives "" or "0".
		If FenriLio.Functions.DataFormat.GetBooleanFromString([Global].PublicVariables.AdminSettings.TeamSettings.EnableTeams) Then
			TeamString = FenriLio.PublicVariables.MyTeams
			If Not FenriLio.Functions.DataFormat.GetBooleanFromString([Global].PublicVariables.AdminSettings.TeamSettings.FilterByTeams) Then TeamString = "0" & IIf(TeamString = "", "", ",") & TeamString
		Else
			TeamString = "0"
		End If
		AddParameter("@TeamString", SqlDbType.VarChar, 4000, TeamString)
		' The table is named "Profile" here rather than after the procedure as in the load
		' methods, and that name is what the row check reads.
		FillDataSet(ds, "Profile")
		If ds.Tables("Profile").Rows.Count > 0 Then
			PropTable = ds.Tables("Profile")
			Return True
		Else
			Return False
		End If
	End Function
#End Region

#Region "Search Profile Reverse"
	''' <summary>
	''' Reverse search: takes criteria from a search-profile object and returns the stored profiles
	''' that match. Common criteria and the team string are added first; the object's class then
	''' adds more parameters and switches to a procedure for that subtype. A search profile of none
	''' of the handled classes runs usp_SearchProfileReverse with the common parameters only.
	''' </summary>
	Public Function SearchProfileReverse(ByVal Profile As clsAddressBookSearchProfile, ByVal IncludeInactive As Boolean, ByVal IncludeProfileBlanks As Boolean, ByVal UserIDs As String) As DataTable
		Dim ds As DataSet = New DataSet
		SQL = "usp_SearchProfileReverse"
		InitializeCommand()
		' Both flags go through SqlFormatBooleanValue with False as the second argument, the form
		' used for every Bit parameter in this class.
		AddParameter("@ABookProfileIncludeInactive", SqlDbType.Bit, 2, SqlFormatBooleanValue(IncludeInactive, False))
		AddParameter("@ABookProfileIncludeProfileBlanks", SqlDbType.Bit, 2, SqlFormatBooleanValue(IncludeProfileBlanks, False))
		AddParameter("@ABookProfilePropertyTypes", SqlDbType.VarChar, 4000, SqlFormatCharValue(Profile.ABookProfilePropertyTypes))
		AddParameter("@ABookProfileStates", SqlDbType.VarChar, 4000, SqlFormatCharValue(Profile.ABookProfileStates))
		AddParameter("@ABookProfileCities", SqlDbType.VarChar, 4000, SqlFormatCharValue(Profile.ABookProfileCities))
		AddParameter("@ABookProfileNeighborhoods", SqlDbType.VarChar, 4000, SqlFormatCharValue(Profile.ABookProfileNeighborhoods))
		AddParameter("@ABookProfileNotes", SqlDbType.VarChar, 4000, SqlFormatCharValue(Profile.ABookProfileNotes))
		AddParameter("@UserIDs", SqlDbType.VarChar, 4000, UserIDs)
		Dim TeamString As String
		' Same team string rule as in SearchProfile, built again here.
		If FenriLio.Functions.DataFormat.GetBooleanFromString([Global].PublicVariables.AdminSettings.TeamSettings.EnableTeams) Then
			TeamString = FenriLio.PublicVariables.MyTeams
			If Not FenriLio.Functions.DataFormat.GetBooleanFromString([Global].PublicVariables.AdminSettings.TeamSettings.FilterByTeams) Then TeamString = "0" & IIf(TeamString = "", "", ",") & TeamString
		Else
			TeamString = "0"
		End If
		AddParameter("@TeamString", SqlDbType.VarChar, 4000, TeamString)
		' The checks walk down the class hierarchy: a base class adds its shared fields, then the
		' concrete class adds its own and sets SQL. A buyer/investor base object of neither
		' commercial nor residential kind ends up with the base fields but the general procedure
		' name.
		If TypeOf Profile Is clsAddressBookSearchProfileBuyerInvestorBase Then
			Dim bi As clsAddressBookSearchProfileBuyerInvestorBase = CType(Profile, clsAddressBookSearchProfileBuyerInvestorBase)
			AddParameter("@Needs1031", SqlDbType.Bit, 2, SqlFormatBooleanValue(bi.Needs1031, False))
			AddParameter("@Needs1031ByDate", SqlDbType.DateTime, 16, SqlFormatDateValue(bi.Needs1031ByDate))
			AddParameter("@Needs1031Amount", SqlDbType.Money, 8, SqlFormatNumberValue(bi.Needs1031Amount, True, -1))
			AddParameter("@Price", SqlDbType.Money, 8, SqlFormatNumberValue(bi.Price, True, -1))
			AddParameter("@GRM", SqlDbType.Money, 8, SqlFormatNumberValue(bi.GRM, True, -1))
			AddParameter("@PricePerSqFt", SqlDbType.Money, 8, SqlFormatNumberValue(bi.PricePerSqFt, True, -1))
			AddParameter("@SqFt", SqlDbType.Int, 4, SqlFormatNumberValue(bi.SqFt, True, -1))
			If TypeOf Profile Is clsAddressBookSearchProfileBuyerInvestorCommercialBase Then
				Dim bic As clsAddressBookSearchProfileBuyerInvestorCommercialBase = CType(Profile, clsAddressBookSearchProfileBuyerInvestorCommercialBase)
				AddParameter("@Units", SqlDbType.Int, 4, SqlFormatNumberValue(bic.Units, True, -1))
				AddParameter("@CapRate", SqlDbType.Decimal, 5, SqlFormatNumberValue(bic.CapRate, True, -1))
				AddParameter("@InvestmentTypeUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(bic.InvestmentTypeUC_FK, True, -1))
				AddParameter("@CashOnCash", SqlDbType.Decimal, 5, SqlFormatNumberValue(bic.CashOnCash, True, -1))
				' Buyer commercial adds nothing beyond the commercial base fields; only the
				' procedure changes.
				If TypeOf Profile Is clsAddressBookSearchProfileBuyerCommercial Then
					Dim bc As clsAddressBookSearchProfileBuyerCommercial = CType(Profile, clsAddressBookSearchProfileBuyerCommercial)
					SQL = "usp_SearchProfileReverseBuyerCommercial"
				ElseIf TypeOf Profile Is clsAddressBookSearchProfileInvestorCommercial Then
					Dim ic As clsAddressBookSearchProfileInvestorCommercial = CType(Profile, clsAddressBookSearchProfileInvestorCommercial)
					AddParameter("@AmountToInvest", SqlDbType.Money, 8, SqlFormatNumberValue(ic.AmountToInvest, True, -1))
					AddParameter("@IRR", SqlDbType.Decimal, 5, SqlFormatNumberValue(ic.IRR, True, -1))
					SQL = "usp_SearchProfileReverseInvestorCommercial"
				End If
			ElseIf TypeOf Profile Is clsAddressBookSearchProfileBuyerInvestorResidentialBase Then
				Dim bir As clsAddressBookSearchProfileBuyerInvestorResidentialBase = CType(Profile, clsAddressBookSearchProfileBuyerInvestorResidentialBase)
				AddParameter("@Bathrooms", SqlDbType.Decimal, 5, SqlFormatNumberValue(bir.Bathrooms, True, -1))
				AddParameter("@Bedrooms", SqlDbType.Decimal, 5, SqlFormatNumberValue(bir.Bedrooms, True, -1))
				AddParameter("@NumFamilies", SqlDbType.Int, 4, SqlFormatNumberValue(bir.NumFamilies, True, -1))
				AddParameter("@StylesOfHome", SqlDbType.VarChar, 4000, SqlFormatCharValue(bir.StylesOfHome))
				If TypeOf Profile Is clsAddressBookSearchProfileBuyerResidential Then
					Dim br As clsAddressBookSearchProfileBuyerResidential = CType(Profile, clsAddressBookSearchProfileBuyerResidential)
					SQL = "usp_SearchProfileReverseBuyerResidential"
				ElseIf TypeOf Profile Is clsAddressBookSearchProfileInvestorResidential Then
					Dim ir As clsAddressBookSearchProfileInvestorResidential = CType(Profile, clsAddressBookSearchProfileInvestorResidential)
					AddParameter("@AmountToInvest", SqlDbType.Money, 8, SqlFormatNumberValue(ir.AmountToInvest, True, -1))
					AddParameter("@IRR", SqlDbType.Decimal, 5, SqlFormatNumberValue(ir.IRR, True, -1))
					SQL = "usp_SearchProfileReverseInvestorResidential"
				End If
			End If
		ElseIf TypeOf Profile Is clsAddressBookSearchProfileLenderBase Then
			' Lender search objects add no shared base fields; each lender class sends one value
			' per criterion where the stored lender profile holds From/To ranges.
			If TypeOf Profile Is clsAddressBookSearchProfileLenderCommercial Then
				Dim lc As clsAddressBookSearchProfileLenderCommercial = CType(Profile, clsAddressBookSearchProfileLenderCommercial)
				AddParameter("@DoesShortTerm", SqlDbType.Bit, 2, SqlFormatBooleanValue(lc.DoesShortTerm, False))
				AddParameter("@ShortTermLoanAmount", SqlDbType.Money, 8, SqlFormatNumberValue(lc.ShortTermLoanAmount, True, -1))
				AddParameter("@ShortTermInterestRate", SqlDbType.Decimal, 5, SqlFormatNumberValue(lc.ShortTermInterestRate, True, -1))
				AddParameter("@ShortTermSpreadRate", SqlDbType.Decimal, 5, SqlFormatNumberValue(lc.ShortTermSpreadRate, True, -1))
				AddParameter("@ShortTermTerm", SqlDbType.Int, 4, SqlFormatNumberValue(lc.ShortTermTerm, True, -1))
				AddParameter("@ShortTermAmortization", SqlDbType.Int, 4, SqlFormatNumberValue(lc.ShortTermAmortization, True, -1))
				AddParameter("@ShortTermIndexes", SqlDbType.VarChar, 4000, SqlFormatCharValue(lc.ShortTermIndexes))
				AddParameter("@DoesPermanent", SqlDbType.Bit, 2, SqlFormatBooleanValue(lc.DoesPermanent, False))
				AddParameter("@PermanentLoanAmount", SqlDbType.Money, 8, SqlFormatNumberValue(lc.PermanentLoanAmount, True, -1))
				AddParameter("@PermanentInterestRate", SqlDbType.Decimal, 5, SqlFormatNumberValue(lc.PermanentInterestRate, True, -1))
				AddParameter("@PermanentSpreadRate", SqlDbType.Decimal, 5, SqlFormatNumberValue(lc.PermanentSpreadRate, True, -1))
				AddParameter("@PermanentTerm", SqlDbType.Int, 4, SqlFormatNumberValue(lc.PermanentTerm, True, -1))
				AddParameter("@PermanentAmortization", SqlDbType.Int, 4, SqlFormatNumberValue(lc.PermanentAmortization, True, -1))
				AddParameter("@PermanentIndexes", SqlDbType.VarChar, 4000, SqlFormatCharValue(lc.PermanentIndexes))
				SQL = "usp_SearchProfileReverseLenderCommercial"
			ElseIf TypeOf Profile Is clsAddressBookSearchProfileLenderResidential Then
				Dim lr As clsAddressBookSearchProfileLenderResidential = CType(Profile, clsAddressBookSearchProfileLenderResidential)
				AddParameter("@DoesConforming", SqlDbType.Bit, 2, SqlFormatBooleanValue(lr.DoesConforming, False))
				AddParameter("@ConformingDocsUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(lr.ConformingDocsUC_FK, True, -1))
				AddParameter("@ConformingLTV", SqlDbType.Decimal, 5, SqlFormatNumberValue(lr.ConformingLTV, True, -1))
				AddParameter("@ConformingLTVCap", SqlDbType.Money, 8, SqlFormatNumberValue(lr.ConformingLTVCap, True, -1))
				AddParameter("@ConformingCombinedLTV", SqlDbType.Decimal, 5, SqlFormatNumberValue(lr.ConformingCombinedLTV, True, -1))
				AddParameter("@ConformingCombinedLTVCap", SqlDbType.Money, 8, SqlFormatNumberValue(lr.ConformingCombinedLTVCap, True, -1))
				AddParameter("@ConformingCreditScore", SqlDbType.Int, 4, SqlFormatNumberValue(lr.ConformingCreditScore, True, -1))
				AddParameter("@ConformingDebtToIncomeRatio", SqlDbType.Decimal, 5, SqlFormatNumberValue(lr.ConformingDebtToIncomeRatio, True, -1))
				AddParameter("@ConformingLoanTerms", SqlDbType.VarChar, 4000, SqlFormatCharValue(lr.ConformingLoanTerms))
				AddParameter("@DoesNonConforming", SqlDbType.Bit, 2, SqlFormatBooleanValue(lr.DoesNonConforming, False))
				AddParameter("@NonConformingDocsUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(lr.NonConformingDocsUC_FK, True, -1))
				AddParameter("@NonConformingLTV", SqlDbType.Decimal, 5, SqlFormatNumberValue(lr.NonConformingLTV, True, -1))
				AddParameter("@NonConformingLTVCap", SqlDbType.Money, 8, SqlFormatNumberValue(lr.NonConformingLTVCap, True, -1))
				AddParameter("@NonConformingCombinedLTV", SqlDbType.Decimal, 5, SqlFormatNumberValue(lr.NonConformingCombinedLTV, True, -1))
				AddParameter("@NonConformingCombinedLTVCap", SqlDbType.Money, 8, SqlFormatNumberValue(lr.NonConformingCombinedLTVCap, True, -1))
				AddParameter("@NonConformingCreditScore", SqlDbType.Int, 4, SqlFormatNumberValue(lr.NonConformingCreditScore, True, -1))
				AddParameter("@NonConformingDebtToIncomeRatio", SqlDbType.Decimal, 5, SqlFormatNumberValue(lr.NonConformingDebtToIncomeRatio, True, -1))
				AddParameter("@NonConformingLoanTerms", SqlDbType.VarChar, 4000, SqlFormatCharValue(lr.NonConformingLoanTerms))
				SQL = "usp_SearchProfileReverseLenderResidential"
			End If
		ElseIf TypeOf Profile Is clsAddressBookSearchProfileTenantBase Then
			' Tenant search sends the shared size and availability date, then commercial or
			' residential criteria matching the stored tenant tables, each as one value rather
			' than a range.
			Dim t As clsAddressBookSearchProfileTenantBase = CType(Profile, clsAddressBookSearchProfileTenantBase)
			AddParameter("@SqFt", SqlDbType.Int, 4, SqlFormatNumberValue(t.SqFt, True, -1))
			AddParameter("@AvailabilityDate", SqlDbType.DateTime, 16, SqlFormatDateValue(t.AvailabilityDate))
			If TypeOf Profile Is clsAddressBookSearchProfileTenantCommercial Then
				Dim tc As clsAddressBookSearchProfileTenantCommercial = CType(Profile, clsAddressBookSearchProfileTenantCommercial)
				AddParameter("@NetRentPerSqFt", SqlDbType.Money, 8, SqlFormatNumberValue(tc.NetRentPerSqFt, True, -1))
				AddParameter("@GrossRentPerSqFt", SqlDbType.Money, 8, SqlFormatNumberValue(tc.GrossRentPerSqFt, True, -1))
				AddParameter("@Frontage", SqlDbType.Int, 4, SqlFormatNumberValue(tc.Frontage, True, -1))
				AddParameter("@SpaceClassTypeUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(tc.SpaceClassTypeUC_FK, True, -1))
				AddParameter("@CeilingHeight", SqlDbType.Int, 4, SqlFormatNumberValue(tc.CeilingHeight, True, -1))
				AddParameter("@Industries", SqlDbType.VarChar, 4000, SqlFormatCharValue(tc.Industries))
				SQL = "usp_SearchProfileReverseTenantCommercial"
			ElseIf TypeOf Profile Is clsAddressBookSearchProfileTenantResidential Then
				Dim tr As clsAddressBookSearchProfileTenantResidential = CType(Profile, clsAddressBookSearchProfileTenantResidential)
				AddParameter("@MonthlyRent", SqlDbType.Money, 8, SqlFormatNumberValue(tr.MonthlyRent, True, -1))
				AddParameter("@Rooms", SqlDbType.Decimal, 5, SqlFormatNumberValue(tr.Rooms, True, -1))
				AddParameter("@Bedrooms", SqlDbType.Decimal, 5, SqlFormatNumberValue(tr.Bedrooms, True, -1))
				AddParameter("@Bathrooms", SqlDbType.Decimal, 5, SqlFormatNumberValue(tr.Bathrooms, True, -1))
				SQL = "usp_SearchProfileReverseTenantResidential"
			End If
		End If
		' InitializeCommand ran while SQL still held the general procedure name and the branches
		' above only changed SQL, so the chosen name is copied onto the command here, keeping
		' every parameter already added; without this line the general procedure would run with
		' the subtype parameters.
		Command.CommandText = SQL
		FillDataSet(ds, "Profile")
		' Returns the table even when it has no rows; unlike SearchProfile there is no Boolean, so
		' callers check Rows.Count.
		Return ds.Tables("Profile")
	End Function
#End Region

End Class
