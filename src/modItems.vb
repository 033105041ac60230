' Keeps a catalogue of game items in the items table of the SQLite database reached through ratDB,
' the connection held by frmMain. importItems first calls ExportLocalItemXML, which reads the
' server's items.xml, gives each item a category from its name or its Tags property, appends fixed
' dye and variant-helper entries, and writes the list to items.json in the data folder.
' importItems then reads that JSON back, empties the table, and inserts every entry not filtered
' out by name, followed by any entries from items_custom.json. LoadAllItems and GetAll read the
' table afterwards: one fills the shared AllItems list, the other returns a name-to-description
' dictionary.
Imports System.Globalization
Imports System.Xml
Imports Newtonsoft.Json
Imports Telerik.WinControls

Namespace RAT4
Friend Module modItems
    ''' <summary>
    ''' Shared list that LoadAllItems rebuilds; names in it are unique because later rows with an
    ''' already-seen name are skipped.
    ''' </summary>
    Friend AllItems As New List(Of gameItem)

    Private ratDB As DBSQLite._dbSQLite = frmMain.ratDB

    ''' <summary>
    ''' Rows come sorted by category, then name. The list is cleared only when the query returns a
    ''' reader, so a Nothing reader leaves the previous contents in place. Description is always set
    ''' to an empty string and is never loaded from the column.
    ''' </summary>
    Friend Sub LoadAllItems()
        Dim strSQL As String = "SELECT item_name, item_category, item_description, item_custom_icon FROM items order by item_category, item_name"

        Dim dataReader As DataTableReader = ratDB.QueryResultsNew(strSQL, Nothing)

        If Not (dataReader Is Nothing) Then

            AllItems.Clear()

            If dataReader.HasRows Then
                While dataReader.Read

                    Dim newItem As New gameItem
                    newItem.Name = dataReader.Item("item_name")
                    newItem.Category = dataReader.Item("item_category")
                    ' A non-empty icon value is copied; otherwise the field becomes an empty
                    ' string.
                    newItem.CustomIcon = If(dataReader.Item("item_custom_icon") <> "", dataReader.Item("item_custom_icon"), "")
                    newItem.Description = ""

                    ' The first row with a given name wins, and the sort decides which one that
                    ' is. For example, a name stored under both Ammo and Tool keeps its Ammo row.
                    If Not AllItems.Exists(Function(i) i.Name = newItem.Name) Then
                        AllItems.Add(newItem)
                    End If

                End While
            End If

            ' The reader is closed and disposed only in the branch where the query returned one.
            dataReader.Close()
            dataReader.Dispose()

        End If
    End Sub

    ''' <summary>
    ''' Parses items.xml under the server path into gameItem records, adds hard-coded entries, and
    ''' overwrites items.json in the data folder with the whole list.
    ''' </summary>
    Friend Sub ExportLocalItemXML()


        Dim xmlDoc As New XmlDocument()
        ' With no resolver, Load does not fetch external resources such as DTDs that the XML
        ' refers to.
        xmlDoc.XmlResolver = Nothing
        Dim xmlNodes As XmlNodeList = xmlDoc.SelectNodes("item")


        Dim allItemsTemp As New List(Of gameItem)


        xmlDoc.Load(Server.Config.ServerPath & "\Data\Config\items.xml")

        xmlNodes = xmlDoc.GetElementsByTagName("item")

        For Each node As XmlElement In xmlNodes

            Dim newItem As New gameItem
            newItem.Description = ""

            Dim nameAttribute As String = node.GetAttribute("name")
            Dim itemTags As String
            Dim itemCustomIcon As String


            Dim ListTags As New List(Of String)
            If Not IsNothing(node.SelectSingleNode("property[@name='Tags']")) Then
                ' Takes the second attribute of the Tags property element and splits it on commas.
                ' For example, "weapon, melee" becomes "weapon" and " melee"; the spaces are
                ' trimmed later.
                ListTags = node.SelectSingleNode("property[@name='Tags']").Attributes.Item(1).Value.Split(",").ToList
            End If

            itemCustomIcon = ""
            If Not IsNothing(node.SelectSingleNode("property[@name='CustomIcon']")) Then
                itemCustomIcon = node.SelectSingleNode("property[@name='CustomIcon']").Attributes.Item(1).Value
            Else
                itemCustomIcon = ""
            End If

            itemTags = ""
            ' The order of these checks matters, and name rules always beat Tags. Names starting
            ' with ammoprojectile are caught before the ammo rule and get an empty category, so
            ' they are never exported. Names starting with meleetool and with tool both become
            ' Tool.
            If nameAttribute.ToLower().StartsWith("ammoprojectile") Then
                itemTags = ""
            ElseIf nameAttribute.ToLower().StartsWith("resource") Then
                itemTags = "Resource"
            ElseIf nameAttribute.ToLower().StartsWith("book") Then
                itemTags = "Book"
            ElseIf nameAttribute.ToLower().EndsWith("skillmagazine") Then
                itemTags = "Magazine"
            ElseIf nameAttribute.ToLower().StartsWith("medical") Then
                itemTags = "Medical"
            ElseIf nameAttribute.ToLower().StartsWith("ammo") Then
                itemTags = "Ammo"
            ElseIf nameAttribute.ToLower().StartsWith("vehicle") Then
                itemTags = "Vehicle"
            ElseIf nameAttribute.ToLower().StartsWith("meleetool") Then
                itemTags = "Tool"
            ElseIf nameAttribute.ToLower().StartsWith("drug") Then
                itemTags = "Drug"
            ElseIf nameAttribute.ToLower().StartsWith("food") Then
                itemTags = "Food"
            ElseIf nameAttribute.ToLower().StartsWith("tool") Then
                itemTags = "Tool"
            ElseIf nameAttribute.ToLower().StartsWith("armor") Then
                itemTags = "Armor"
            ElseIf nameAttribute.ToLower().StartsWith("mod") AndAlso nameAttribute.ToLower().EndsWith("schematic") Then
                itemTags = "Schematic"
            Else
                ' Every matching tag overwrites the previous one, so the last match wins. For
                ' example, "weapon,melee" ends as "melee", which becomes "Melee" below.
                For Each tag As String In ListTags
                    tag = tag.ToLower.Trim

                    If tag = "clothing" OrElse tag = "ammo" OrElse tag = "weapon" OrElse tag = "melee" OrElse tag = "food" OrElse tag = "armor" OrElse tag = "drinks" OrElse tag.StartsWith("schematic") OrElse tag = "dukes" Then
                        itemTags = tag.ToLower
                    End If

                Next
            End If

            ' Title-casing gives "schematic" → "Schematic", but "schematicxyz" → "Schematicxyz",
            ' so the Schematic test below misses tags that only start with schematic.
            itemTags = CultureInfo.CurrentCulture.TextInfo.ToTitleCase(itemTags)

            ' Items that end up with no category are left out of the export entirely.
            If Not IsNothing(itemTags) AndAlso itemTags <> "" Then
                newItem.Name = nameAttribute
                newItem.Category = itemTags
                newItem.CustomIcon = itemCustomIcon
                newItem.Description = ""
                allItemsTemp.Add(newItem)


                ' Schematic items are exported twice: once under their full name and once with the
                ' word Schematic removed.
                If itemTags = "Schematic" Then
                    Dim newSchemItem As New gameItem
                    ' Replace is case-sensitive. "modGunSchematic" becomes "modGun", but a name
                    ' ending in lowercase "schematic" stays unchanged and is added again under the
                    ' same name.
                    nameAttribute = nameAttribute.Replace("Schematic", "").Trim

                    newSchemItem.Name = nameAttribute
                    newSchemItem.Category = itemTags
                    newSchemItem.CustomIcon = If(itemCustomIcon <> "", itemCustomIcon, "")
                    allItemsTemp.Add(newSchemItem)

                End If

            End If

        Next

        'somehow this is already in the XML but not tagged with schematic
        Dim newItem1 As New gameItem
        ' Nine dye entries are added on every run, whatever the XML contains, all in the
        ' Decoration category with a readable description.
        newItem1.Category = "Decoration"
        newItem1.CustomIcon = ""
        newItem1.Description = "White Dye"
        newItem1.Name = "modDyeWhite"
        allItemsTemp.Add(newItem1)

        Dim newItem2 As New gameItem
        newItem2.Category = "Decoration"
        newItem2.CustomIcon = ""
        newItem2.Description = "Red Dye"
        newItem2.Name = "modDyeRed"
        allItemsTemp.Add(newItem2)

        Dim newItem3 As New gameItem
        newItem3.Category = "Decoration"
        newItem3.CustomIcon = ""
        newItem3.Description = "Green Dye"
        newItem3.Name = "modDyeGreen"
        allItemsTemp.Add(newItem3)

        Dim newItem4 As New gameItem
        newItem4.Category = "Decoration"
        newItem4.CustomIcon = ""
        newItem4.Description = "Black Dye"
        newItem4.Name = "modDyeBlack"
        allItemsTemp.Add(newItem4)

        Dim newItem5 As New gameItem
        newItem5.Category = "Decoration"
        newItem5.CustomIcon = ""
        newItem5.Description = "Blue Dye"
        newItem5.Name = "modDyeBlue"
        allItemsTemp.Add(newItem5)

        Dim newItem6 As New gameItem
        newItem6.Category = "Decoration"
        newItem6.CustomIcon = ""
        newItem6.Description = "Brown Dye"
        newItem6.Name = "modDyeBrown"
        allItemsTemp.Add(newItem6)

        Dim newItem7 As New gameItem
        newItem7.Category = "Decoration"
        newItem7.CustomIcon = ""
        newItem7.Description = "Ping Dye"
        newItem7.Name = "modDyePink"
        allItemsTemp.Add(newItem7)

        Dim newItem8 As New gameItem
        newItem8.Category = "Decoration"
        newItem8.CustomIcon = ""
        newItem8.Description = "Purple Dye"
        newItem8.Name = "modDyePurple"
        allItemsTemp.Add(newItem8)

        Dim newItem9 As New gameItem
        newItem9.Category = "Decoration"
        newItem9.CustomIcon = ""
        newItem9.Description = "Yellow Dye"
        newItem9.Name = "modDyeYellow"
        allItemsTemp.Add(newItem9)

        'these variantHelpers are probably handled correctly in xml but got missed by the above code
        Dim varHelper1 As New gameItem
        ' Only this first helper sets CustomIcon and Description. The others leave them Nothing,
        ' which is serialized as null and stored as an empty string by SqlQuote at import.
        varHelper1.Name = "woodShapes:VariantHelper"
        varHelper1.Category = "Block"
        varHelper1.CustomIcon = ""
        varHelper1.Description = ""
        allItemsTemp.Add(varHelper1)

        Dim varHelper2 As New gameItem
        varHelper2.Name = "brickShapes:VariantHelper"
        varHelper2.Category = "Block"
        allItemsTemp.Add(varHelper2)

        Dim varHelper3 As New gameItem
        varHelper3.Name = "cobblestoneShapes:VariantHelper"
        varHelper3.Category = "Block"
        allItemsTemp.Add(varHelper3)

        Dim varHelper4 As New gameItem
        varHelper4.Name = "concreteShapes:VariantHelper"
        varHelper4.Category = "Block"
        allItemsTemp.Add(varHelper4)

        Dim varHelper5 As New gameItem
        varHelper5.Name = "steelShapes:VariantHelper"
        varHelper5.Category = "Block"
        allItemsTemp.Add(varHelper5)

        Dim varHelper6 As New gameItem
        varHelper6.Name = "awningShapes:VariantHelper"
        varHelper6.Category = "Block"
        allItemsTemp.Add(varHelper6)

        Dim varHelper7 As New gameItem
        varHelper7.Name = "corrugatedMetalShapes:VariantHelper"
        varHelper7.Category = "Block"
        allItemsTemp.Add(varHelper7)

        Dim varHelper8 As New gameItem
        varHelper8.Name = "frameShapes:VariantHelper"
        varHelper8.Category = "Block"
        allItemsTemp.Add(varHelper8)

        Dim varHelper9 As New gameItem
        varHelper9.Name = "bulletproofShapes:VariantHelper"
        varHelper9.Category = "Block"
        allItemsTemp.Add(varHelper9)

        ' The whole list, XML-derived entries first and then the fixed ones, replaces any existing
        ' items.json.
        Dim outputJson As String = JsonConvert.SerializeObject(allItemsTemp, Newtonsoft.Json.Formatting.Indented)
        IO.File.WriteAllText(GetRATDataFolder() & "\items.json", outputJson)

    End Sub


    Private Structure kvPair
        Friend key As String
        Friend value As String
    End Structure

    Public Property CurrentCulture

    ''' <summary>
    ''' Builds a new name-to-description map on each call, ordered by name; the first row seen for a
    ''' name is kept. It returns an empty dictionary when the query gives no reader.
    ''' </summary>
    Friend Function GetAll() As Dictionary(Of String, String)

        Dim allItemsList As New Dictionary(Of String, String)

        Dim strSQL As String = "SELECT item_name, item_category, item_description, item_custom_icon FROM items order by item_name"

        Dim dataReader As DataTableReader = ratDB.QueryResultsNew(strSQL, Nothing)

        If Not (dataReader Is Nothing) Then

            allItemsList.Clear()

            If dataReader.HasRows Then
                While dataReader.Read

                    Try
                        ' If adding a row fails, the failure is written to the console and the
                        ' loop moves on to the next row.
                        If Not allItemsList.ContainsKey(dataReader.Item("item_name")) Then
                            allItemsList.Add(dataReader.Item("item_name"), dataReader.Item("item_description"))
                        End If
                    Catch ex As Exception
                        Console.WriteLine("Error adding item to AllItems: " & dataReader.Item("item_name") & " " & ex.Message, "Error")
                    End Try

                End While
            End If

            dataReader.Close()
            dataReader.Dispose()

        End If

        Return allItemsList
    End Function

    ''' <summary>
    ''' items.json is regenerated from the server XML before it is read, so the table always
    ''' reflects the current XML plus the fixed entries and any custom file.
    ''' </summary>
    Friend Sub importItems()
        ExportLocalItemXML()
        Dim items_filePath As String = GetRATDataFolder() & "\items.json"

        If Not IO.File.Exists(items_filePath) Then
            RadMessageBox.Show(frmMain, "Unable to locate the items.json file.  Please make sure you have a copy of the items.json file in your support_files folder.", "Import Items", MessageBoxButtons.OK, RadMessageIcon.Error)
            Exit Sub
        End If

        Dim items_json As String = IO.File.ReadAllText(items_filePath)

        Dim gameItems As List(Of gameItem) = JsonConvert.DeserializeObject(Of List(Of gameItem))(items_json)

        ' Start fresh
        Dim myParameters As New Dictionary(Of String, Object)

        ' The table is emptied first, so every import rebuilds it from scratch instead of merging
        ' into it.
        Dim myAffectedRows As Integer = ratDB.SqlCommand("DELETE From items", myParameters)


        For Each myItem As gameItem In gameItems
            ' Names starting with meleeHand, Loadout or TEST are skipped; the match is
            ' case-sensitive. The same filter is applied to custom items below.
            If myItem.Name.StartsWith("meleeHand") OrElse myItem.Name.StartsWith("Loadout") OrElse myItem.Name.StartsWith("TEST") Then

            Else
                ' Values are embedded in the SQL text through SqlQuote, and the parameter
                ' dictionary stays empty. For example, O'Brien is written as 'O''Brien'.
                Dim addItemSql As String = $"INSERT INTO items (item_name, item_category, item_description, item_custom_icon) VALUES ('{SqlQuote(myItem.Name)}', '{SqlQuote(myItem.Category)}', '{SqlQuote(myItem.Description)}', '{SqlQuote(myItem.CustomIcon)}');"
                myAffectedRows = ratDB.SqlCommand(addItemSql, myParameters)
            End If
        Next

        ' Custom items are inserted after the generated ones without removing duplicates. A name
        ' present in both files gives two rows, and the readers above keep whichever row they see
        ' first.
        If System.IO.File.Exists(GetRATDataFolder() & "\items_custom.json") Then
            items_json = System.IO.File.ReadAllText(GetRATDataFolder() & "\items_custom.json")

            Dim customItems As List(Of gameItem) = JsonConvert.DeserializeObject(Of List(Of gameItem))(items_json)
            If customItems Is Nothing Then customItems = New List(Of gameItem)

            For Each myItem As gameItem In customItems
                If myItem.Name.StartsWith("meleeHand") OrElse myItem.Name.StartsWith("Loadout") OrElse myItem.Name.StartsWith("TEST") Then

                Else
                    Dim addItemSql As String = $"INSERT INTO items (item_name, item_category, item_description, item_custom_icon) VALUES ('{SqlQuote(myItem.Name)}', '{SqlQuote(myItem.Category)}', '{SqlQuote(myItem.Description)}', '{SqlQuote(myItem.CustomIcon)}');"
                    myAffectedRows = ratDB.SqlCommand(addItemSql, myParameters)
                End If

            Next
        End If


    End Sub

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal; Nothing becomes
    ''' an empty string.
    ''' </summary>
    Private Function SqlQuote(value As String) As String
        If value Is Nothing Then Return ""
        Return value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' One catalogue entry. Its property names are the JSON keys that Newtonsoft writes in
    ''' ExportLocalItemXML and reads back in importItems.
    ''' </summary>
    Public Class gameItem
        Public Property Name As String
        Public Property Category As String
        Public Property Description As String
        Public Property CustomIcon As String
    End Class

End Module
End Namespace
