' Loads grab bags and their items from the gb_bags and gb_bag_items tables and draws random bags
' and items from them. GetBags rebuilds the full list from the database on every call, and
' GetRandomBag, GetBagIdFromName and GetBagItems each start from that fresh list. Draws use
' Utils.GetRandom both to choose an index and to roll against a chance value. GetBagItems returns
' _ResultItem values whose quality and quantity are rolled within each item's stored range.
Namespace RAT4
Module modGrabBags

    ''' <summary>
    ''' One gb_bags row: Chance drives GetRandomBag, and GetBags fills Items from gb_bag_items.
    ''' </summary>
    Friend Structure _GrabBag
        Public Property id As Integer
        Public Property Name As String
        Public Property Chance As Integer
        Public Property Enabled As Boolean
        Public Property IsExcluded As Boolean
        Public Property GroupName As String

        Public Property Items As List(Of _BagItem)
    End Structure
    ''' <summary>
    ''' Quality and quantity bounds are held as strings and turned into integers with CInt only when
    ''' GetBagItems rolls a result.
    ''' </summary>
    Friend Structure _BagItem
        Public Property id As Integer
        Public Property BagId As Integer

        Public Property ItemCode As String
        Public Property ItemName As String
        Public Property QualityMin As String
        Public Property QualityMax As String
        Public Property QuantityMin As String
        Public Property QuantityMax As String

        Public Property Chance As Integer
        Public Property Enabled As Boolean

    End Structure

    Friend Structure _ResultItem
        Public Property ItemCode As String
        Public Property ItemName As String
        Public Property Quality As String
        Public Property Quantity As String

    End Structure

    ''' <summary>
    ''' Picks a bag by random index and skips disabled or excluded ones. It keeps a bag only when a
    ''' 1-100 roll does not exceed a threshold drawn between 1 and the bag's Chance, and otherwise
    ''' tries again. Because that threshold is itself random, a bag with Chance 50 passes in fewer
    ''' than half of its tries.
    ''' </summary>
    Friend Function GetRandomBag() As _GrabBag
        Dim bags = modGrabBags.GetBags
        Dim found As Boolean

        Dim foundBag As New _GrabBag

        Dim chance As Integer

        While Not found
            Dim bagIdx As Integer
            bagIdx = Utils.GetRandom(0, (bags.Count - 1))
            foundBag = bags(bagIdx)
            If Not foundBag.Enabled OrElse foundBag.IsExcluded Then
                Continue While
            End If
            'looks like we got a bag and its enabled
            chance = Utils.GetRandom(1, foundBag.Chance)
            found = Utils.GetRandom(1, 100) <= chance
        End While

        Return foundBag
    End Function

    ''' <summary>
    ''' Compares names trimmed and case-insensitively and takes the first match in GetBags order;
    ''' with no match FirstOrDefault yields a default bag, so the result is 0.
    ''' </summary>
    Friend Function GetBagIdFromName(bagName As String) As Integer
        Dim bags = GetBags()
        Return bags.Where(Function(tmpBag) _
        tmpBag.Name.ToUpper.Trim = bagName.ToUpper.Trim).FirstOrDefault.id
    End Function

    Friend Function GetRandomBagItem(itemCount As Integer) As List(Of _BagItem)
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns itemCount items, or fewer once no enabled item with a chance above 0 remains. With
    ''' allowDuplicates off, each pick is removed.
    ''' </summary>
    Friend Function GetBagItems(bagId As Integer, itemCount As Integer, Optional allowDuplicates As Boolean = True) As List(Of _ResultItem)
        Dim foundItems As New List(Of _ResultItem)

        ' GetBags reloads from the database on each call, so removing items below changes only
        ' this fresh list and never the stored bag.
        Dim tmpBags = GetBags()
        Dim tmpBag = tmpBags.Where(Function(thisBag) _
                                   thisBag.id = bagId).FirstOrDefault

        ' Set to True to write each bag, roll and chosen value to the debug output.
        Dim debugBag As Boolean = False
        If debugBag Then
            Debug.WriteLine("Bag: " & tmpBag.Name)
            Debug.WriteLine("================================")
        End If

        Dim bagItemCount As Integer = tmpBag.Items.Count
        Dim addedItemCount As Integer = 0

        ' An itemCount of 0 returns an empty list at once.
        While Not addedItemCount = itemCount
            ' This check stops the inner loop from spinning when no item can ever be picked.
            If Not tmpBag.Items.Any(Function(bi) bi.Enabled AndAlso bi.Chance > 0) Then
                Exit While
            End If
            Dim rndItemSelect As Boolean = False
            While Not rndItemSelect
                ' Each try picks an index at random; a disabled item wastes the try, and the loop
                ' draws again.
                Dim itemIdx As Integer = Utils.GetRandom(0, (bagItemCount - 1))
                Dim tmpItem As _BagItem = tmpBag.Items.Item(itemIdx)

                If Not tmpItem.Enabled Then
                    Continue While
                End If

                Dim rndRoll As Integer = Utils.GetRandom(1, 100)

                ' An item is picked when a 1-100 roll is at or below its Chance, so Chance 30
                ' accepts a roll of 25 but not 31.
                rndItemSelect = rndRoll <= tmpItem.Chance
                If debugBag Then
                    Debug.WriteLine("BagItem: " & tmpItem.ItemName)
                    Debug.WriteLine("Item Chance: " & tmpItem.Chance)
                    Debug.WriteLine("RndRoll: " & rndRoll)
                    Debug.WriteLine("foundItem: " & rndItemSelect)
                End If
                If rndItemSelect Then
                    'we found an item... now we need to add it 
                    Dim resultItem As New _ResultItem
                    resultItem.ItemCode = tmpItem.ItemCode
                    resultItem.ItemName = tmpItem.ItemName
                    ' Quality and quantity are each rolled between the item's stored min and max
                    ' after conversion from their string form.
                    resultItem.Quality = CStr(Utils.GetRandom(CInt(tmpItem.QualityMin), CInt(tmpItem.QualityMax)))
                    resultItem.Quantity = CStr(Utils.GetRandom(CInt(tmpItem.QuantityMin), CInt(tmpItem.QuantityMax)))
                    If debugBag Then
                        Debug.WriteLine("Quality: " & resultItem.Quality)
                        Debug.WriteLine("Quantity: " & resultItem.Quantity)
                    End If

                    foundItems.Add(resultItem)

                    addedItemCount += 1
                    If Not allowDuplicates Then
                        ' Removing the picked item and shrinking bagItemCount keeps later indexes
                        ' inside the list, so no item is returned twice.
                        tmpBag.Items.RemoveAt(itemIdx)

                        bagItemCount -= 1
                    End If
                End If

                If debugBag Then
                    Debug.WriteLine("--------------------------------")
                End If

            End While


        End While

        Return foundItems
    End Function

    Friend Function GetBags() As List(Of _GrabBag)
        Dim tmpDB = frmMain.ratDB
        Dim sql As String = "SELECT * FROM gb_bags ORDER BY bag_name, group_name"
        Dim R As DataTableReader
        Dim foundBags As New List(Of _GrabBag)

        R = tmpDB.QueryResultsNew(sql, Nothing)

        ' A Nothing reader gives an empty list.
        If R Is Nothing Then Return foundBags

        If R.HasRows Then
            'we got something
            While R.Read
                Dim bag As New _GrabBag
                ' Null columns take defaults: id 1, name NoName, chance 0, enabled, not excluded
                ' and an empty group.
                bag.id = CInt(NULLCheck(R("id"), 1))
                bag.Name = CStr(NULLCheck(R("bag_name"), "NoName"))
                bag.Chance = CInt(NULLCheck(R("bag_chance"), 0))
                bag.Enabled = CBool(NULLCheck(R("enabled"), 1))
                bag.IsExcluded = CBool(NULLCheck(R("is_excluded"), 0))
                bag.GroupName = CStr(NULLCheck(R("group_name"), ""))

                bag.Items = New List(Of _BagItem)

                'get the items
                Try
                    ' Items are queried for each bag by its id, in item_name order.
                    Dim itemSql As String = String.Format("SELECT * FROM gb_bag_items WHERE bag_id = {0} ORDER BY item_name", bag.id)
                    Dim rItems As DataTableReader

                    rItems = tmpDB.QueryResultsNew(itemSql, Nothing)

                    If rItems IsNot Nothing AndAlso rItems.HasRows Then
                        Do While rItems.Read
                            Dim item As New _BagItem
                            item.id = CInt(NULLCheck(rItems("id"), 1))
                            item.BagId = CInt(NULLCheck(rItems("bag_id"), 1))

                            item.ItemCode = CStr(NULLCheck(rItems("item_code"), "NotFound"))
                            item.ItemName = CStr(NULLCheck(rItems("item_name"), "NoName"))
                            item.QualityMin = CStr(NULLCheck(rItems("quality_min"), 1))
                            item.QualityMax = CStr(NULLCheck(rItems("quality_max"), 1))
                            item.QuantityMin = CStr(NULLCheck(rItems("quantity_min"), 1))
                            item.QuantityMax = CStr(NULLCheck(rItems("quantity_max"), 1))
                            item.Chance = CInt(NULLCheck(rItems("per_chance"), 0))
                            item.Enabled = CBool(NULLCheck(rItems("enabled"), 1))

                            bag.Items.Add(item)
                        Loop

                    End If
                Catch ex As Exception
                    ' A failed item query is logged, and the bag is still added with whatever
                    ' items were read before the error.
                    RATLog("Error in GetBags: " & ex.Message, False, Nothing, False)
                End Try

                foundBags.Add(bag)

            End While

        End If

        Return foundBags
    End Function

End Module
End Namespace
