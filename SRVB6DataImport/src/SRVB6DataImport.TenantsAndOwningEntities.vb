' Copies legacy tenant and owning-entity rows into the address book, then attaches each owning
' entity's members. Each import fills the shared dt table, raises begin, progress and finish
' events, and stops early when CancelProcess is set. For each row it looks for an address-book
' entry with the same company name and entity type (2 for tenants, 3 for owning entities), creates
' and saves one only when none is found, and then writes the resulting unique code back to the
' source row's SRNetID. ImportOwningEntityMembers reads those SRNetID values, so it must run after
' ImportOwningEntities.
Option Strict Off
Option Explicit On

Imports System.Data
Imports FenriLio
Imports ZallaLix
Imports SRBusinessLogic
Imports RalneTo
Imports System.Data.SqlClient


Partial Public Class SRVB6DataImport
	
	'Oct 2009
	
	Private Sub ImportTenants()
		
		Dim thisbl As New SRBLAddressBook
		
		Dim c As clsAddressBookCompany
		Dim srnetid As String
		Dim j As Integer
		Dim contactucs As String
		
		Dim dtc As DataTable
		Dim l As clsAddressBookLocation
		
		' The Jet IIf picks OtherReferral when it is not blank and otherwise the joined referral
		' name, with & '' turning Null into an empty string; the left join keeps tenants that have
		' no referral.
		sql = "SELECT T.*, IIf(T.OtherReferral & ''='', R.ReferralName, T.OtherReferral & '') AS TheReferral" & _
			" FROM Tenants T LEFT JOIN Referrals R ON T.ReferralUC=R.UniqueCode WHERE T.UniqueCode>0"
		
		FillDataTable(sql)
		totalcount = dt.Rows.Count
		
		RaiseEvent BeginningImportSet(totalcount, "Importing Tenants (" & currentstepnumber & " of " & totalnumbersteps & ")")
		
		For i = 0 To dt.Rows.Count - 1
			
			' Leaving here skips DisposeObjects and the FinishedImportSet event.
			If CancelProcess Then Exit Sub
			
			count = i + 1
			RaiseEvent ProcessingImportSet(count, totalcount, "Importing Tenant " & count & " of " & totalcount)
			
			
			' Coalesce lets a Null company name match a blank tenant name, and the entity type
			' filter keeps tenants from matching other kinds of entries with the same name.
			sql = "SELECT ABookUniqueCode FROM tblAddressBook WHERE Coalesce(AbookCompanyName, '')='" & Apostrophe(dt.Rows(i).Item("TenantName") & "") & "' AND ABookEntityTypeUC_FK=" _
				& 2

			' An empty result means no match; otherwise the existing code is reused, so tenants
			' sharing a name all map to one address-book entry.
			srnetid = SqlGetDuplicateUCMSDE(sql)
			
			If srnetid = "" Then
				
				'Oct 09, 2009
				'BEGIN TENANT-FILING -------------
				c = New clsAddressBookCompany
				c.Notes = dt.Rows(i).Item("Notes") & ""
				c.CompanyName = dt.Rows(i).Item("TenantName") & ""
				c.ABookCompanyEntityDescription = dt.Rows(i).Item("Description") & ""
				
				' A location is added when any one of the four fields has text; for example, a row
				' with only City filled still gets a Business location with the other fields
				' empty.
				If Not ((dt.Rows(i).Item("Address") & "" = "") _
				And (dt.Rows(i).Item("City") & "" = "") _
				And (dt.Rows(i).Item("State") & "" = "") _
				And (dt.Rows(i).Item("Zip") & "" = "")) Then
					l = New clsAddressBookLocation
					l.LocationTypeUC_FK = "Business"
					l.Address1 = dt.Rows(i).Item("Address") & ""
					l.City = dt.Rows(i).Item("City") & ""
					l.State = dt.Rows(i).Item("State") & ""
					l.ZipCode = dt.Rows(i).Item("Zip") & ""
					l.DefaultAddress = True
					l.ChangedFlag = True
					c.AddLocation(l)
				End If
				
				c.RelatedEntryTypes = GetDefaultEntryTypeUCOnClassType(eABookClassTypes.eTenant)
				c.EMail1 = dt.Rows(i).Item("Email") & ""
				c.url = dt.Rows(i).Item("WebAddress") & ""
				c.ABookMainContactUC_FK = GetSRNetID("Contacts", dt.Rows(i).Item("MainContact") & "", "UniqueCode")
				c.ABookAddressToContactUC_FK = GetSRNetID("Contacts", dt.Rows(i).Item("AddressTo") & "", "UniqueCode")
				c.PhoneBusiness1 = dt.Rows(i).Item("TelMain") & ""
				c.StatusUC_FK = 22
				
				
				dtc = GetDataTable("SELECT SRNetID FROM TenantContacts INNER JOIN Contacts ON TenantContacts.ContactUC=Contacts.UniqueCode WHERE TenantUC=" _
					& dt.Rows(i).Item("UniqueCode"))
				
				If dtc.Rows.Count > 0 Then
					contactucs = ""
					For j = 0 To dtc.Rows.Count - 1
						' Wrapping both the list and the candidate in commas makes the match
						' whole-item, so 12 is not found inside "112"; for SRNetID rows 5, 12, 5
						' and an empty value the list becomes "5,12".
						If (dtc.Rows(j).Item("SRNetID") & "" <> "") _
							And (InStr("," & contactucs & ",", "," & dtc.Rows(j).Item("SRNetID") & ",") = 0) Then
							contactucs &= IIf(contactucs = "", "", ",") & dtc.Rows(j).Item("SRNetID")
						End If
					Next
					c.CompanyContactUCList = contactucs
				End If
				
				
				'additionally store tenant values in some fields
				
				'Change on Aug 09, 2010 ------------
				' - importing extra fields as custom fields or as notes
				fieldnames = "TaxIDNum,TheReferral"
				' fieldnames, fieldtitles and fieldtypes are parallel comma lists, one entry per
				' extra column.
				fieldtitles = "Tax ID,Referral"
				fieldtypes = 1 & "," & 1
				
				' With any other extra-field setting the tax ID and referral are not stored at
				' all.
				If spec.extrafieldsetting = eExtraFieldSetting.eAddAsCustomFields Then
					DoCustomAttributesOnFields(c.CustomAttributeCollection, dt.Rows(i), fieldnames,fieldtitles,fieldtypes)
				ElseIf spec.extrafieldsetting = eExtraFieldSetting.eAddToNotes Then
					DoNotesOnFields(c.Notes,dt.Rows(i), fieldnames,fieldtitles,fieldtypes)
				End If
				
				SetFileAsName(c)
				
				thisbl.SaveContactInfo(spec.UserLogin, c)
				' UniqueCode is read after SaveContactInfo and before Dispose.
				srnetid = CStr(c.UniqueCode)
				c.Dispose()
				
				'END TENANT-FILING ---------------
				'Oct 09, 2009
				
			End If
			' This runs for new and matched entries alike, with srnetid placed unquoted in the SQL
			' as a number.
			sql = "UPDATE Tenants SET SRNetID=" & srnetid & _
				" WHERE UniqueCode=" & dt.Rows(i).Item("UniqueCode")
			
			ExecuteSQL(sql)
		Next i
		thisbl = Nothing
		c = Nothing
		DisposeObjects()
		
		RaiseEvent FinishedImportSet()
	End Sub
	
	'Dec 2010
	Private Sub ImportOwningEntities()
		Dim thisbl As New SRBLAddressBook
		Dim c As clsAddressBookEntity
		Dim srnetid As String
		Dim coname As String
		
		sql = "SELECT * FROM OwningEntities WHERE UniqueCode>0"
		
		FillDataTable(sql)
		totalcount = dt.Rows.Count
		
		RaiseEvent BeginningImportSet(totalcount, "Importing Owning Entities (" & currentstepnumber & " of " & totalnumbersteps & ")")
		
		For i = 0 To dt.Rows.Count - 1
			
			If CancelProcess Then Exit Sub
			
			count = i + 1
			RaiseEvent ProcessingImportSet(count, totalcount, "Importing Owning Entity " & count & " of " & totalcount)
			
			
			' OEType 1 names the entity after its individual owner contact, built from first and
			' last name; other types use the Name column.
			If Val(dt.Rows(i).Item("OEType") & "") = 1 Then
				coname = GetDataFromSql("SELECT FName & ' ' & Lname FROM Contacts WHERE UniqueCode=" & Val(dt.Rows(i).Item("IndividualOwnerUC") & ""))
			Else
				coname = dt.Rows(i).Item("Name") & ""
			End If
			
			' The same name lookup as for tenants, but against entity type 3.
			sql = "SELECT ABookUniqueCode FROM tblAddressBook WHERE Coalesce(AbookCompanyName, '')='" & Apostrophe(coname) & "' AND ABookEntityTypeUC_FK=" _
				& 3
			
			srnetid = SqlGetDuplicateUCMSDE(sql)
			
			If srnetid = "" Then
				
				c = New clsAddressBookEntity
				
				c.ABookOwningEntityTypeUC_FK = Val(dt.Rows(i).Item("OEType") & "")
				If Val(dt.Rows(i).Item("OEType") & "") = 1 Then
					c.CompanyName = coname
				Else
					c.CompanyName = coname
				End If
				c.Deleted = dt.Rows(i).Item("Deleted") & ""
				c.RelatedEntryTypes = GetDefaultEntryTypeUCOnClassType(eABookClassTypes.eLandlord)
				c.ABookMainContactUC_FK = GetSRNetID("Contacts", dt.Rows(i).Item("MainContactUC") & "", "UniqueCode")
				c.StatusUC_FK = 22
				SetFileAsName(c)
				
				thisbl.SaveContactInfo(spec.UserLogin, c)
				srnetid = CStr(c.UniqueCode)
				c.Dispose()
				
			End If
			
			sql = "UPDATE OwningEntities SET SRNetID=" & srnetid & _
			" WHERE UniqueCode=" & dt.Rows(i).Item("UniqueCode")
			
			ExecuteSQL(sql)
			
		Next i
		
		thisbl = Nothing
		c = Nothing
		DisposeObjects()
		
		RaiseEvent FinishedImportSet()
	End Sub
	
	Private Sub ImportOwningEntityMembers()
		Dim thisbl As New SRBLAddressBook
		Dim c As clsAddressBookEntity
		Dim d As clsAddressBookEntityMember
		Dim dtOem As DataTable
		Dim j As Integer
		
		' These are the same rows ImportOwningEntities processed, so their SRNetID column now
		' holds address-book codes.
		sql = "SELECT * FROM OwningEntities WHERE UniqueCode>0"
		
		FillDataTable(sql)
		totalcount = dt.Rows.Count
		
		RaiseEvent BeginningImportSet(totalcount, "Importing Owning Entity Members (" & currentstepnumber & " of " & totalnumbersteps & ")")
		
		For i = 0 To dt.Rows.Count - 1
			
			If CancelProcess Then Exit Sub
			
			count = i + 1
			RaiseEvent ProcessingImportSet(count, totalcount, "Importing Owning Entity Member " & count & " of " & totalcount)
			
			' The union gathers member contacts (ComponentTableUC 1) and member owning entities
			' (ComponentTableUC 2), each returning its address-book code and ownership percentage.
			sql = "SELECT Contacts.SRNetID, OwnershipPercentage FROM OwningEntityRelatedComponents INNER JOIN Contacts ON OwningEntityRelatedComponents.ComponentUC=Contacts.UniqueCode" _
			& " WHERE ComponentTableUC = 1 AND OwningEntityUC=" & dt.Rows(i).Item("UniqueCode") _
			& " UNION SELECT OwningEntities.SRNetID, OwnershipPercentage FROM OwningEntityRelatedComponents INNER JOIN OwningEntities ON OwningEntityRelatedComponents.ComponentUC=OwningEntities.UniqueCode" _
			& " WHERE ComponentTableUC = 2 AND OwningEntityUC=" & dt.Rows(i).Item("UniqueCode")
			dtOem = GetDataTable(sql)
			
			If dtOem.Rows.Count > 0 Then
				' The entry is loaded by the SRNetID written back during ImportOwningEntities; a
				' blank value becomes 0 through Val.
				c = thisbl.GetContactInfo(Val(dt.Rows(i).Item("SRNetID") & ""))
				For j = 0 To dtOem.Rows.Count - 1
					d = New clsAddressBookEntityMember
					d.MemberABookUC_FK = dtOem.Rows(j).Item("SRNetID")
					d.PercentOwnership = dtOem.Rows(j).Item("OwnershipPercentage")
					
					c.EntityMemberCollection.Add(d)
				Next
				' UpdateContactInfo is used because the entry already exists and only its member
				' collection has changed.
				thisbl.UpdateContactInfo(spec.UserLogin, c)
				c.Dispose()
			End If
			
		Next
		
		thisbl = Nothing
		c = Nothing
		DisposeObjects()
		
		RaiseEvent FinishedImportSet()
	End Sub
End Class
