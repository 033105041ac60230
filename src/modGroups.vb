' Caches player groups and their attributes from the database, answers attribute lookups with a
' fallback to the DEFAULT group, and writes groups and attributes back. GetGroups builds a
' dictionary from one joined query, and the lookup functions fill PlayerGroups lazily on first
' use. When a group or key is missing, the lookups catch the failure and retry against DEFAULT.
' UpdateAttr first resolves the existing attribute through GetGroupAttrObj and then hands it to
' SaveAttr, which chooses between UPDATE and INSERT and finally reloads PlayerGroups. The write
' paths treat group id 1 as the DEFAULT group.
Option Strict Off

Imports System.Data.SQLite

Namespace RAT4
Module modGroups
    ''' <summary>
    ''' Read from frmMain once, when the module is first initialized, so frmMain.ratDB must already
    ''' be set by then.
    ''' </summary>
    Private ratDB As DBSQLite._dbSQLite = frmMain.ratDB
    ''' <summary>
    ''' Keys are group tags exactly as stored, while every lookup upper-cases the name it is given,
    ''' so only tags stored in upper case (as SaveGroup writes them) can be found. The value is
    ''' Nothing until the first lookup, and SaveAttr replaces it with a fresh load after each write.
    ''' </summary>
    Friend PlayerGroups As Dictionary(Of String, _Groups)
    Friend CurrentGroup As _Groups
    Friend CurrentAttr As _GroupAttrs

    ''' <summary>
    ''' One group row with its attributes. GAttrs is a reference-type list, so copies of this
    ''' structure returned by the dictionary still share and modify the same list.
    ''' </summary>
    Friend Structure _Groups
        Friend Property GId As String
        Friend Property GName As String
        Friend Property GTag As String
        Friend Property GDesc As String
        Friend Property GAttrs As List(Of _GroupAttrs)
    End Structure

    ''' <summary>
    ''' One group_attrs row. On a miss, FirstOrDefault returns a default instance whose fields are
    ''' all Nothing, which is why callers test AKey with IsNothing.
    ''' </summary>
    Friend Structure _GroupAttrs
        Friend Property Id As String
        Friend Property AName As String
        Friend Property ADesc As String
        Friend Property AKey As String
        Friend Property AValue As String
        Friend Property ACategory As String
        Friend Property AScope As String
    End Structure

    ''' <summary>
    ''' Returns the whole attribute record for a key, looking first in the named group and then in
    ''' DEFAULT, and compares keys without regard to case. On a complete miss it returns an instance
    ''' whose AKey is Nothing rather than throwing.
    ''' </summary>
    Friend Function GetGroupAttrObj(groupName As String, attr As String) As _GroupAttrs
        If IsNothing(PlayerGroups) Then PlayerGroups = GetGroups()

        Dim groupAttr As New _GroupAttrs

        Try
            ' A Nothing name also compares equal to "" in VB, so it is redirected to DEFAULT here
            ' as well.
            If groupName = "" Then groupName = "DEFAULT"

            ' PlayerGroups is keyed by group tag, not group name. An unknown key throws, and the
            ' outer catch logs it and tries DEFAULT.
            groupAttr = PlayerGroups(groupName.ToUpper).GAttrs.FirstOrDefault(Function(tmpAttr) tmpAttr.AKey.ToUpper = attr.ToUpper)
            ' Tokens are expanded only for a value found in the requested group; a value taken
            ' from DEFAULT below is returned as stored.
            groupAttr.AValue = cev.ParseAllTokens(groupAttr.AValue, Nothing, Nothing)

            If IsNothing(groupAttr.AKey) Then
                If groupName.ToUpper = "DEFAULT" Then
                    Utils.RATLog("Could not find group attribute (" & attr & ") in the DEFAULT group.", False, Nothing, False)
                    Return groupAttr
                Else
                    Try
                        ' Reached only when the group exists but lacks the key. A missing group
                        ' instead throws above and is handled by the outer catch.
                        groupAttr = PlayerGroups("DEFAULT").GAttrs.FirstOrDefault(Function(tmpAttr) tmpAttr.AKey.ToUpper = attr.ToUpper)
                        If IsNothing(groupAttr.AKey) Then
                            Utils.RATLog("Could not find group attribute (" & attr & ") in group: " & groupName & " or the DEFAULT group", False, Nothing, False)
                            Return groupAttr
                        End If
                    Catch ex As Exception
                        Utils.RATLog("Unable to retrieve group attribute: " & groupName & ", attribute name: " & attr, False, Nothing, False)
                        Return groupAttr
                    End Try
                End If
            End If
        Catch ex As Exception
            Utils.RATLog("Unable to retrieve group attribute: " & groupName & ", attribute name: " & attr, False, Nothing, False)
            ' The DEFAULT call does not recurse again, so this goes at most one level deep; if
            ' DEFAULT itself is missing, the empty instance is returned.
            If groupName.ToUpper <> "DEFAULT" Then Return GetGroupAttrObj("DEFAULT", attr)
        End Try
        Return groupAttr
    End Function

    ''' <summary>
    ''' String form of GetGroupAttrObj with the same lookup order. It returns "" for every miss or
    ''' error and also expands tokens in a value taken from DEFAULT. Example: asking group VIP for
    ''' key greeting when only DEFAULT defines it returns DEFAULT's value after ParseAllTokens.
    ''' </summary>
    Friend Function GetGroupAttr(groupName As String, attr As String) As String
        If IsNothing(PlayerGroups) Then PlayerGroups = GetGroups()

        Dim groupAttr As New _GroupAttrs

        Try
            If groupName = "" Then groupName = "DEFAULT"

            ' Same lookup as GetGroupAttrObj. An unknown group throws into the outer catch, which
            ' logs it and tries DEFAULT.
            groupAttr = PlayerGroups(groupName.ToUpper).GAttrs.FirstOrDefault(Function(tmpAttr) tmpAttr.AKey.ToUpper = attr.ToUpper)
            groupAttr.AValue = cev.ParseAllTokens(groupAttr.AValue, Nothing, Nothing)

            If IsNothing(groupAttr.AKey) Then
                If groupName.ToUpper = "DEFAULT" Then
                    Utils.RATLog("Could not find group attribute (" & attr & ") in the DEFAULT group.", False, Nothing, False)
                    Return ""
                Else
                    Try
                        groupAttr = PlayerGroups("DEFAULT").GAttrs.FirstOrDefault(Function(tmpAttr) tmpAttr.AKey.ToUpper = attr.ToUpper)
                        If IsNothing(groupAttr.AKey) Then
                            Utils.RATLog("Could not find group attribute (" & attr & ") in group: " & groupName & " or the DEFAULT group", False, Nothing, False)
                            Return ""
                        End If
                        groupAttr.AValue = cev.ParseAllTokens(groupAttr.AValue, Nothing, Nothing)
                    Catch ex As Exception
                        Utils.RATLog("Unable to retrieve group attribute: " & groupName & ", attribute name: " & attr, False, Nothing, False)
                        Return ""
                    End Try
                End If
            End If
        Catch ex As Exception
            Utils.RATLog("Unable to retrieve group attribute: " & groupName & ", attribute name: " & attr, False, Nothing, False)
            If groupName.ToUpper <> "DEFAULT" Then Return GetGroupAttr("DEFAULT", attr)
            ' Reached when the DEFAULT lookup itself failed, so the retry never repeats.
            Return ""
        End Try
        Return groupAttr.AValue
    End Function

    ''' <summary>
    ''' Returns the group_tag, which is the PlayerGroups key, and SaveAttr relies on this to find
    ''' attributes by id. Single quotes are doubled so the id stays inside the SQL literal.
    ''' </summary>
    Friend Function GetGroupNameById(groupId As String) As String
        Try
            Dim sqlQuery As String = $"SELECT group_tag FROM groups WHERE group_id = '{Replace(groupId, "'", "''")}'"
            Dim result As DataTableReader = ratDB.QueryResultsNew(sqlQuery, Nothing)
            If Not result Is Nothing Then
                If result.HasRows Then
                    While result.Read
                        ' Returns from the first row, so any further rows for the same id are
                        ' ignored.
                        Return result("group_tag")
                    End While
                End If
            End If
        Catch ex As Exception
            Utils.RATLog("Error getting group name by ID: " & groupId & vbCrLf & ex.Message, False, Nothing, False)
        End Try

        ' "" covers no result, no rows and a failed query alike.
        Return "" 'If we got this far, something went wrong.
    End Function

    ''' <summary>
    ''' The join is an inner join, so a group with no attribute rows never appears in the
    ''' dictionary. The first row for a tag creates the entry and later rows append to its list, so
    ''' attributes keep the query's category-then-name order. NULL columns become "", and a Nothing
    ''' result yields an empty dictionary.
    ''' </summary>
    Friend Function GetGroups() As Dictionary(Of String, _Groups)
        Dim sqlQuery As String = "SELECT * FROM groups as g, group_attrs as ga WHERE g.group_id=ga.group_id ORDER BY g.group_name, ga.attr_category, ga.attr_name"
        Dim result As DataTableReader

        Dim groups As New Dictionary(Of String, _Groups)
        result = ratDB.QueryResultsNew(sqlQuery, Nothing)

        If Not result Is Nothing Then
            If result.HasRows Then
                While result.Read
                    Dim group As New _Groups
                    group.GId = Utils.NULLCheck(result("group_id"), "")
                    group.GName = Utils.NULLCheck(result("group_name"), "")
                    group.GTag = Utils.NULLCheck(result("group_tag"), "")
                    group.GDesc = Utils.NULLCheck(result("group_desc"), "")

                    Dim groupAttr As New _GroupAttrs
                    groupAttr.Id = Utils.NULLCheck(result("attr_id"), "")
                    groupAttr.AName = Utils.NULLCheck(result("attr_name"), "")
                    groupAttr.ADesc = Utils.NULLCheck(result("attr_desc"), "")
                    groupAttr.AKey = Utils.NULLCheck(result("attr_key"), "")
                    groupAttr.AValue = Utils.NULLCheck(result("attr_value"), "")
                    groupAttr.ACategory = Utils.NULLCheck(result("attr_category"), "")
                    groupAttr.AScope = Utils.NULLCheck(result("attr_scope"), "")

                    ' Two groups that share a tag merge into one entry, which keeps the first
                    ' row's id, name and description.
                    If groups.ContainsKey(group.GTag) Then
                        ' The indexer returns a copy of the structure, but the Add still reaches
                        ' the stored entry because GAttrs points to the same list.
                        groups(group.GTag).GAttrs.Add(groupAttr)
                    Else
                        group.GAttrs = New List(Of _GroupAttrs)
                        group.GAttrs.Add(groupAttr)
                        groups.Add(group.GTag, group)
                    End If
                End While
            End If
        End If

        Return groups
    End Function

    'Removes a group from the database
    Friend Function DeleteGroup(groupData As _Groups) As Boolean
        Dim sqlQuery As String
        Dim result As Integer
        Dim parameters As New Dictionary(Of String, Object)

        Try
            ' The parameters dictionary stays empty for all three deletes, so the WHERE text
            ' carries the whole condition. The group row goes first, then its own attributes.
            sqlQuery = ratDB.SqlCommandTextBuilder("DELETE", "groups", parameters, $"WHERE group_id = '{Replace(groupData.GId, "'", "''")}'")
            result = ratDB.SqlCommand(sqlQuery, parameters)

            sqlQuery = ratDB.SqlCommandTextBuilder("DELETE", "group_attrs", parameters, $"WHERE group_id = '{Replace(groupData.GId, "'", "''")}'")
            result = ratDB.SqlCommand(sqlQuery, parameters)

            'Delete any Default attributes assigned to the group - otherwise auto-created groups can't be deleted
            sqlQuery = ratDB.SqlCommandTextBuilder("DELETE", "group_attrs", parameters, $"WHERE group_id = '{1}' and attr_category = '{"RAT Default"}' and attr_value = '{Replace(groupData.GId, "'", "''")}'")
            ' The interpolated constants select DEFAULT rows (group id 1) in category RAT Default
            ' whose attr_value holds this group's id.
            result = ratDB.SqlCommand(sqlQuery, parameters)
        Catch ex As Exception
            Utils.RATLog("Error Deleting Group: " & groupData.GName & vbCrLf & ex.Message, False, Nothing, False)
            Return False
        End Try

        ' Only an exception gives False, so deleting zero rows still returns True. PlayerGroups is
        ' not reloaded here.
        Return True
    End Function

    'Saves the group record
    Friend Function SaveGroup(groupData As _Groups, newGroup As Boolean) As _Groups
        Dim sqlQuery As String
        Dim result As Integer
        Dim parameters As New Dictionary(Of String, Object)

        ' An empty name or tag is replaced by a fixed placeholder. The tag is upper-cased so that
        ' PlayerGroups lookups, which upper-case their key, can find it.
        parameters.Add("group_name", If(groupData.GName <> "", groupData.GName, "IDIDNTSETAGROUPNAME"))
        parameters.Add("group_tag", If(groupData.GTag <> "", groupData.GTag.ToUpper, "IDIDNTSETATAG"))
        parameters.Add("group_desc", If(groupData.GDesc <> "", groupData.GDesc, ""))
        Dim insertId As Integer = 0

        ' If the update throws, result stays at 0, and the check below logs that case.
        If newGroup = False Then
            Try
                sqlQuery = ratDB.SqlCommandTextBuilder("UPDATE", "groups", parameters, $"WHERE group_id = '{Replace(groupData.GId, "'", "''")}'")
                result = ratDB.SqlCommand(sqlQuery, parameters)
            Catch ex As Exception
                Utils.RATLog("Error Updating Group: " & groupData.GName & vbCrLf & ex.Message, False, Nothing, False)
            End Try
        Else
            sqlQuery = ratDB.SqlCommandTextBuilder("INSERT", "groups", parameters, "")
            ' For an insert, the value SqlCommand returns is used as the new row id and copied
            ' into GId, converted to text under Option Strict Off.
            insertId = ratDB.SqlCommand(sqlQuery, parameters)
            result = insertId
            If result > -1 Then
                parameters.Clear()
                groupData.GId = insertId
            End If
        End If

        ' Zero counts as failure here, even though 0 passes the insert check above and is still
        ' written into GId.
        If result <= 0 Then
            Utils.RATLog("ERROR: Updating player group " & groupData.GName & " failed.", False, Nothing, False)
        End If


        newGroup = False
        ' Returns the caller's copy, with GId filled in for a new group; PlayerGroups is not
        ' reloaded.
        Return groupData
    End Function

    ''' <summary>
    ''' Returns False only when the Try fails, for example when value is Nothing. A failed save
    ''' inside SaveAttr is logged there, but this function still returns True.
    ''' </summary>
    Friend Function UpdateAttr(GroupName As String, key As String, value As Object) As Boolean
        Try
            ' The lookup under GroupName supplies the row Id for an update. An attribute that only
            ' DEFAULT holds is inserted under the group's id instead. An unknown group saves under
            ' group id 1.
            Dim AttrObj As _GroupAttrs = GetGroupAttrObj(GroupName, key)
            ' A key unknown to both the group and DEFAULT becomes a new attribute named after its
            ' key, with scope RAT.
            If IsNothing(AttrObj.AKey) Then
                AttrObj.AName = key
                AttrObj.AScope = "RAT"
            End If
            AttrObj.AKey = key
            AttrObj.AValue = value.ToString

            Dim groupId As Integer = 1
            ' PlayerGroups cannot be Nothing here, because GetGroupAttrObj above loads it.
            If GroupName <> "" AndAlso PlayerGroups.ContainsKey(GroupName.ToUpper) Then groupId = CInt(PlayerGroups(GroupName.ToUpper).GId)
            ' When the record came from DEFAULT rather than from this group, its Id is cleared, so
            ' SaveAttr's UPDATE has no id to target. If that update changes no rows, SaveAttr
            ' inserts a new row under this group's id instead of editing DEFAULT's row.
            If groupId <> 1 AndAlso Not PlayerGroups(GroupName.ToUpper).GAttrs.Exists(Function(a) a.Id = AttrObj.Id) Then AttrObj.Id = Nothing
            SaveAttr(AttrObj, False, groupId)
        Catch ex As Exception
            Try
                Utils.RATLog($"Error setting attribute, group: {GroupName}, key: {key}, value: {value}", False, Nothing, False)
                Return False
            Catch ex2 As Exception
                Utils.RATLog("Error setting attribute: " & ex2.Message, False, Nothing, False)
            End Try

        End Try
        Return True
    End Function

    ''' <summary>
    ''' The existence check below overwrites newAttr, so the value passed in has no effect. Example:
    ''' saving key color for group VIP (id 5) when neither VIP nor DEFAULT has it inserts a row
    ''' under group 5, then a copy under group 1, then reloads PlayerGroups; the return value
    ''' reflects the last insert.
    ''' </summary>
    Friend Function SaveAttr(attrData As _GroupAttrs, newAttr As Boolean, groupId As Integer) As Boolean
        Dim sqlQuery As String
        Dim result As Integer
        Dim parameters As New Dictionary(Of String, Object)

        If IsNothing(attrData.AKey) OrElse attrData.AKey = "" Then
            ' Skip if no key has been specified
            Return False
        End If

        'Find if that group attr exists already.
        Dim groupName As String = GetGroupNameById(groupId)
        ' An id that matches no group is checked against DEFAULT.
        If groupName = "" Then groupName = "DEFAULT"

        ' Because the lookup falls back to DEFAULT, a key that only DEFAULT holds counts as
        ' existing and takes the UPDATE path, using whatever Id the caller supplied.
        If IsNothing(GetGroupAttrObj(groupName, attrData.AKey).AKey) Then
            ' No current attribute, so trigger an insert
            newAttr = True
        Else
            ' Updating existing attribute
            newAttr = False
        End If

        ' Empty fields get fallbacks: the name becomes NOT SET and the scope becomes USER, while
        ' the others are stored as empty text.
        parameters.Add("attr_name", If(attrData.AName <> "", attrData.AName, "NOT SET"))
        parameters.Add("attr_desc", If(attrData.ADesc <> "" And attrData.ADesc IsNot Nothing, attrData.ADesc, ""))
        parameters.Add("attr_key", If(attrData.AKey <> "", attrData.AKey, ""))
        parameters.Add("attr_value", If(attrData.AValue <> "", attrData.AValue, ""))
        parameters.Add("attr_category", If(attrData.ACategory <> "" And attrData.ACategory IsNot Nothing, attrData.ACategory, ""))
        parameters.Add("attr_scope", If(attrData.AScope <> "", attrData.AScope, "USER"))
        If Not newAttr Then
            Try
                sqlQuery = ratDB.SqlCommandTextBuilder("UPDATE", "group_attrs", parameters, $"WHERE attr_id = '{Replace(attrData.Id, "'", "''")}'")
                result = ratDB.SqlCommand(sqlQuery, parameters)
            Catch ex As Exception
                Utils.RATLog("Error Updating Group Attribute: " & ex.Message, False, Nothing, False)
            End Try
        End If

        ' Runs for new keys, and also whenever the UPDATE changed no rows or threw, because result
        ' then stays 0.
        If result < 1 Or newAttr Then
            parameters.Add("group_id", groupId)
            sqlQuery = ratDB.SqlCommandTextBuilder("INSERT", "group_attrs", parameters, "")
            result = ratDB.SqlCommand(sqlQuery, parameters)

            'If setting an attribute for a user inserts it, also check that it exists in default group. Otherwise things like Templates could get confusing.
            If result > 0 Then
                If Not groupId = 1 Then
                    Dim defaultAttr As _GroupAttrs = PlayerGroups("DEFAULT").GAttrs.FirstOrDefault(Function(tmpAttr2) tmpAttr2.AKey.ToUpper = attrData.AKey.ToUpper)

                    If IsNothing(defaultAttr.AKey) Then
                        ' The same parameters are reused with group_id swapped to 1, so DEFAULT
                        ' receives the same name, value, category and scope. The check above read
                        ' the cache as it was before this write.
                        parameters.Remove("group_id")
                        parameters.Add("group_id", 1)
                        sqlQuery = ratDB.SqlCommandTextBuilder("INSERT", "group_attrs", parameters, "")
                        result = ratDB.SqlCommand(sqlQuery, parameters)
                    End If
                End If

            End If
        End If

        If result <= 0 Then
            Utils.RATLog("ERROR: Updating player group attribute " & attrData.AName & " failed.", False, Nothing, False)
        End If


        newAttr = False
        ' Reloaded on every path that reaches here, failed ones included, so later lookups see the
        ' current database state.
        PlayerGroups = GetGroups()
        ' Any positive result counts as success.
        Return result > 0
    End Function

    ' Removes a attribute from database
    Friend Function DeleteAttr(attrId As Integer) As Boolean
        Dim sqlQuery As String
        Dim result As Integer
        Dim parameters As New Dictionary(Of String, Object)

        Try
            ' The id is an Integer, so it is interpolated without quote escaping. Only an
            ' exception gives False. PlayerGroups is not reloaded, so cached lookups still see the
            ' deleted attribute until the next reload.
            sqlQuery = ratDB.SqlCommandTextBuilder("DELETE", "group_attrs", parameters, $"WHERE attr_id = '{attrId}'")
            result = ratDB.SqlCommand(sqlQuery, parameters)
        Catch ex As Exception
            Utils.RATLog("Error Deleting Attribute ID: " & attrId & vbCrLf & ex.Message, False, Nothing, False)
            Return False
        End Try

        Return True
    End Function

End Module
End Namespace
