' Holds one contact's home and business details plus its group memberships, kept as a single
' comma-terminated string that the group methods search and rewrite.
Option Compare Text

Class clsContact
	Private Const Modulename As String = "clsContact"
	
	Public strName As String
	Public strEmail As String
	
	
	Public strHomeAddr1 As String '- Home details
	Public strHomeAddr2 As String
	Public strHomeAddr3 As String
	Public strHomeState As String
	Public strHomeSuburb As String
	Public strHomePostcode As String
	Public strHomeCountry As String
	Public strHomePhone As String
	Public strHomeFax As String
	Public strMobile As String
	
	Public strBusAddr1 As String '- Bus address
	Public strBusAddr2 As String
	Public strBusAddr3 As String
	Public strBusState As String
	Public strBusSuburb As String
	Public strBusPostcode As String
	Public strBusCountry As String
	Public strHint As String
	Public strBusPhone As String
	Public strBusFax As String
	
	Public strGroupList As String
	
	Public strTags As String
	
	''' <summary>
	''' strGroupList looks like "Work,Family,", and the added leading comma lets each name be
	''' matched as ",name,", so "Family" finds ",Family," but not "MyFamily"; case is ignored.
	''' </summary>
	Function InGroup(ByVal GroupName As String) As Boolean
		InGroup = False
		
		If InStr(1, "," & strGroupList, "," & Trim(GroupName) & ",", CompareMethod.Text) > 0 Then
			InGroup = True
		End If
	End Function
	
	Public Sub AddToGroup(ByVal GroupName As String)
		If InGroup(GroupName) = False Then
			' New names are appended with a trailing comma to keep that shape.
			strGroupList = strGroupList & GroupName & ","
		End If
	End Sub
	
	Sub RemoveFromGroup(ByVal GroupName As String)
		' Example: ",Work,Family," with "Work" becomes ",Family,", and Mid from 2 drops the added
		' leading comma, leaving "Family,".
		strGroupList = Mid(Replace("," & strGroupList, "," & GroupName & ",", ",", Compare:=CompareMethod.Text), 2)
	End Sub
	
	Sub RenameGroup(ByVal OldGroupName As String, ByVal NewGroupName As String)
		strGroupList = Mid(Replace("," & strGroupList, "," & OldGroupName & ",", "," & NewGroupName & ",", Compare:=CompareMethod.Text), 2)
	End Sub
End Class
