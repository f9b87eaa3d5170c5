' Reads packed maze data into memory and lets the user edit outdoor 16x16 maps through buttons,
' context menus and checkboxes. PopulateMOB finds each MOB entry in tocArray by the 16-bit
' NameHash of its file name. It copies that entry's bytes out of dataArray, splits them into look
' tables and object, monster and wall record lists, and flags occupied cells in the mapData entry
' with the same index. Edits change mapData or mobData for the 1-based selectedMap. OverlayImage
' then recomposes the affected cell bitmaps into mapData().image, and DrawMap or the mapLabel
' controls display them. PopulateMOB needs tocArray, dataArray and each mapData entry's
' hasMonsters and hasObjects arrays in place first.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds one mobData entry per mazeOffset entry, in order, and stops at the first name missing
    ''' from the table of contents, so every later maze gets no mob data. Names run from
    ''' "MAZE0001.MOB" for i=0 to "MAZE0099.MOB" for i=98, then "MAZEX100.MOB" and onward from i=99.
    ''' </summary>
    Private Sub PopulateMOB()
        'Populates the .mob content. See notes regarding file contents.
        Dim i As UInt32, j As UInt32, k As UInt32, fileName As String = "MAZE0", mobName As String, doneMOB As Boolean = True, mobID As UInt16
        For i = 0 To (mazeOffset.Count - 1)
            doneMOB = False
            If i = 99 Then
                fileName = "MAZEX"
            End If
            mobName = fileName & Convert.ToString(i + 1).PadLeft(3, "0"c) & ".MOB"
            mobID = NameHash(mobName)
            ' If no TOC entry matches, j runs past the end and doneMOB stays False, so the check
            ' below leaves the loop before j is used as an index.
            For j = 0 To tocArray.Length - 1
                If tocArray(j).tocFileID = mobID Then
                    doneMOB = True
                    Exit For
                End If
            Next
            If doneMOB = False Then Exit For
            ' ReDim Preserve grows the array one entry at a time and keeps the data already read
            ' for earlier mazes.
            ReDim Preserve mobData(i)
            mobData(i).monLook = New Byte(15) {}
            mobData(i).objectLook = New Byte(15) {}

            mobData(i).FileID = mobID
            mobData(i).FileOffset = tocArray(j).tocOffset
            mobData(i).FileLength = tocArray(j).tocLength
            ReDim mobData(i).dataRaw(mobData(i).FileLength - 1)
            ' Copies FileLength bytes from dataArray, starting at FileOffset.
            For k = 0 To (mobData(i).FileLength - 1)
                mobData(i).dataRaw(k) = dataArray(k + mobData(i).FileOffset)
            Next
        Next
        ' Layout: bytes 0-15 are the object look, 16-31 the monster look and 32-47 the wall look.
        ' From byte 48 come three lists of 4-byte records, each of the first two ended by the word
        ' FFFFFFFF.
        For i = 0 To mobData.Length - 1
            mobData(i).monLook = New Byte(15) {}
            mobData(i).objectLook = New Byte(15) {}
            mobData(i).wallLook = New Byte(15) {}
            For j = 0 To 15
                mobData(i).objectLook(j) = mobData(i).dataRaw(j)
                mobData(i).monLook(j) = mobData(i).dataRaw(j + 16)
                mobData(i).wallLook(j) = mobData(i).dataRaw(j + 32)
            Next
            ' Scans aligned 4-byte words from byte 48 for the first terminator, and offsetMonster
            ' is the byte after it. For example, a terminator at 56 gives offsetMonster 60.
            For j = 48 To mobData(i).dataRaw.Length - 1 Step 4
                If BitConverter.ToUInt32(mobData(i).dataRaw, j) = &HFFFFFFFFUI Then
                    mobData(i).offsetMonster = j + 4
                    Exit For
                End If
            Next
            ' The second terminator ends the monster list, and offsetWall points past it. For
            ' example, a terminator at 68 gives offsetWall 72.
            For j = mobData(i).offsetMonster To mobData(i).dataRaw.Length - 1 Step 4
                If BitConverter.ToUInt32(mobData(i).dataRaw, j) = &HFFFFFFFFUI Then
                    mobData(i).offsetWall = j + 4
                    Exit For
                End If
            Next
            ' Copies the monster list without its terminator. With offsetMonster 60 and offsetWall
            ' 72 that is 8 bytes, 60 through 67, which is two records.
            ReDim mobData(i).aryMonster(mobData(i).offsetWall - mobData(i).offsetMonster - 4 - 1) 'the -4 is a seek offset.
            For j = mobData(i).offsetMonster To mobData(i).offsetWall - 4 - 1
                mobData(i).aryMonster(j - mobData(i).offsetMonster) = mobData(i).dataRaw(j)
            Next
            Dim xLoc As Byte, yLoc As Byte
            ' Each record starts with x, then y. The bound offsetWall-8 stops before the
            ' terminator word, so the example visits 60 and 64. Cells are indexed x + y*16, so x
            ' 3, y 2 is cell 35. Coordinates of 16 or more are not flagged.
            For j = mobData(i).offsetMonster To mobData(i).offsetWall - 1 - 7 Step 4
                xLoc = mobData(i).dataRaw(j)
                yLoc = mobData(i).dataRaw(j + 1)
                If xLoc < 16 And yLoc < 16 Then mapData(i).hasMonsters(xLoc + (yLoc * 16)) = True
            Next
            ' The object list is bytes 48 up to the object terminator. With offsetMonster 60 that
            ' is 8 bytes, 48 through 55.
            ReDim mobData(i).aryObject((mobData(i).offsetMonster - 48 - 4) - 1)  '(&H30 / 48)
            For j = 48 To mobData(i).offsetMonster - 4 - 1
                mobData(i).aryObject(j - 48) = mobData(i).dataRaw(j)
            Next
            ' Uses the same x, y record walk as the monster list and ends before the object
            ' terminator.
            For j = &H30 To mobData(i).offsetMonster - 1 - 7 Step 4
                xLoc = mobData(i).dataRaw(j)
                yLoc = mobData(i).dataRaw(j + 1)
                If xLoc < 16 And yLoc < 16 Then mapData(i).hasObjects(xLoc + (yLoc * 16)) = True
            Next
            ' The wall list runs from offsetWall to the end minus a final 4-byte word. For
            ' example, 80 bytes of data with offsetWall 72 gives 4 bytes, 72 through 75.
            ReDim mobData(i).aryWall(mobData(i).dataRaw.Length - mobData(i).offsetWall - 5)
            For j = mobData(i).offsetWall To mobData(i).dataRaw.Length - 4 - 1
                mobData(i).aryWall(j - mobData(i).offsetWall) = mobData(i).dataRaw(j)
            Next
        Next
    End Sub
    ''' <summary>
    ''' Adds each character code to a running 16-bit value and rotates the 16 bits right by 7 after
    ''' every character except the last. "A" gives 65. For "AB", 65 rotates to 33280 (0x8200), then
    ''' adding 66 gives 33346.
    ''' </summary>
    Private Function NameHash(ByRef name As String) As UInt16
        If String.IsNullOrEmpty(name) Then Return 0
        Dim c() As Char = name.ToCharArray, codes(c.Length - 1) As Byte, bits() As Byte
        Dim hash As Integer, i As Integer, j As Integer, value As Integer, x As Integer, y As Integer
        For i = 0 To c.Length - 1
            codes(i) = Asc(c(i))
        Next
        ReDim bits(15)
        hash = 0
        For i = 0 To c.Length - 1
            hash += codes(i)
            ' Before this check the sum is at most 0xFFFF+255, so one subtraction keeps it within
            ' 16 bits.
            If hash > &HFFFF Then hash -= &H10000
            value = 15 : x = 0 : y = 0
            ' Walks bit positions from the most significant one. bits() is indexed
            ' most-significant-first, so putting each bit 7 slots later in that order is a right
            ' rotation by 7.
            Do
                j = 2 ^ value
                x = y
                ' The sum after the final character is left unrotated.
                If i <> (c.Length - 1) Then
                    x += 7
                    If x > 15 Then x -= 16
                End If
                If hash >= j Then
                    bits(x) = 1
                    hash -= j
                Else
                    bits(x) = 0
                End If
                value -= 1
                y = y + 1
            Loop While y <= 15
            ' Rebuilds the value with bits(0) as bit 15 and replaces hash with it, so the next
            ' character is added onto the rotated value.
            hash = 0 : value = 15 : y = 0
            Do
                hash += (bits(y) * (2 ^ value))
                value -= 1
                y = y + 1
            Loop While y <= 15
        Next
        If hash > &HFFFF Then hash -= &H10000
        Return hash
    End Function
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        WriteFile(saveFileName)
    End Sub

    ''' <summary>
    ''' Sets the selected map's 16-entry ground lookup (first tab) or terrain lookup (second tab) to
    ''' the identity 0-15. It can optionally remap cells so they keep their pictures, then it
    ''' rerenders every cell.
    ''' </summary>
    Private Sub btnFixLLLookup_Click(sender As Object, e As EventArgs) Handles btnFixLLLookup.Click
        'This is destructive. Potential data loss
        'btnLL - image look tie out. Replace if it is found. Replace it with the base actual value.
        'The proper lookup should be manually changed. However, I figured it's easier to make a twiddle button
        'that initializes it then sort out specific colors by hand.
        If TabControl1.SelectedIndex <> 1 And TabControl1.SelectedIndex <> 0 Then
            MessageBox.Show("Please select a proper category: " & TabControl1.TabPages(0).Text & " or " & TabControl1.TabPages(1).Text, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        Dim response As DialogResult, useLL As Boolean, keepExist As Boolean, startLookup As Integer, i As Integer, newVal As Byte, j As Integer
        response = MessageBox.Show("You are about to modify (or correct, depending on how you look at it) the lookup values. Would you like to *attempt* to maintain exisitng entries?", "Maintain Existing?", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
        ' Cancel, or closing the dialog, leaves everything unchanged.
        If response <> DialogResult.Yes And response <> DialogResult.No Then Exit Sub
        keepExist = False : useLL = True
        If response = DialogResult.Yes Then keepExist = True
        If TabControl1.SelectedIndex = 1 Then useLL = False
        startLookup = IMG_LOOKUP_LH
        If useLL = True Then startLookup = IMG_LOOKUP_LL
        ' With Yes, each cell pointing at slot i is moved to the image that slot held. This keeps
        ' the picture once the lookup becomes identity below. Cells are matched by the slot they
        ' held before any move, so a moved cell is not moved again by a later slot.
        Dim oldSplit() As Byte = If(useLL, mapData(selectedMap - 1).splitLL, mapData(selectedMap - 1).splitLH).Clone()
        If keepExist = True Then
            If useLL = True Then
                For i = 0 To 15
                    newVal = mapData(selectedMap - 1).dataRaw(IMG_LOOKUP_LL + i)
                    ' A slot that already maps to itself needs no remapping.
                    If newVal <> i Then
                        For j = 0 To 255
                            If oldSplit(j) = i Then
                                mapData(selectedMap - 1).splitLL(j) = newVal
                                UpdateBitsBytes(selectedMap - 1, j)
                            End If
                        Next
                    End If
                Next
            Else
                For i = 0 To 15
                    newVal = mapData(selectedMap - 1).dataRaw(IMG_LOOKUP_LH + i)
                    If newVal <> i Then
                        For j = 0 To 255
                            If oldSplit(j) = i Then mapData(selectedMap - 1).splitLH(j) = newVal
                            UpdateBitsBytes(selectedMap - 1, j)
                        Next
                    End If
                Next
            End If
        End If

        ' With No, cells keep their slot numbers, so each one now shows the image whose number
        ' equals its slot. For example, a cell on slot 2 that showed image 5 now shows image 2.
        For i = 0 To 15
            mapData(selectedMap - 1).dataRaw(i + startLookup) = Convert.ToByte(i)
        Next
        ' Every cell is recomposed because any of them may use a slot that just changed.
        For i = 0 To mapLabel.Length - 1
            OverlayImage(selectedMap, i)
        Next
        DrawMap(selectedMap)
    End Sub

    Private Sub btnInspector_Click(sender As Object, e As EventArgs) Handles btnInspector.Click
        selectedCategory = &H63
        selectedValue = &H63
    End Sub
    ''' <summary>
    ''' Steps backward through the maps, wrapping from map 1 to the last, until it reaches one
    ''' flagged outdoor. selectedMap is 1-based.
    ''' </summary>
    Private Sub btnBack_Click(sender As Object, e As EventArgs) Handles btnBack.Click
        Dim i As UInt32 = 0UI
        Do
            selectedMap -= 1
            If selectedMap < 1 Then selectedMap = mapData.Length
            If mapData(selectedMap - 1).outdoor = True Then Exit Do
            i += 1UI
            ' Stops the search when no map is outdoor: after 250 steps it gives up and draws
            ' whichever map it reached.
            If i > 250 Then
                MessageBox.Show("An unknown error is happening!" & vbCrLf & "(possible infinite loop finding 'outdoor' maps)", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Do
            End If
        Loop
        DrawMap(selectedMap)
    End Sub

    ''' <summary>
    ''' Runs the same search as btnBack_Click, but forward, wrapping past the last map to map 1.
    ''' </summary>
    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        Dim i As UInt32 = 0UI
        Do
            selectedMap += 1
            If selectedMap > mapData.Length Then selectedMap = 1
            If mapData(selectedMap - 1).outdoor = True Then Exit Do
            i += 1UI
            If i > 250 Then
                MessageBox.Show("An unknown error is happening!" & vbCrLf & "(possible infinite loop finding 'outdoor' maps)", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Do
            End If
        Loop
        DrawMap(selectedMap)
    End Sub
    Private Sub contextGround_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles contextGround.ItemClicked
        Dim btnNum As Byte, value As Byte
        ' The button number comes from the name of the control that opened the menu, so btnLL7
        ' gives 7. Menu item suffixes are one-based, so ToolStripMenuItem3 selects image 2.
        btnNum = Convert.ToByte(contextGround.SourceControl.Name.Replace("btnLL", ""))
        value = Convert.ToByte(e.ClickedItem.Name.Replace("ToolStripMenuItem", "")) - 1
        UpdateBtnImage(btnNum, value)
    End Sub
    ''' <summary>
    ''' A btnNum of 0-15 sets a ground lookup slot, and 16-31 sets terrain slot btnNum-16. Terrain
    ''' images sit 16 entries later in pics than ground images.
    ''' </summary>
    Private Sub UpdateBtnImage(btnNum As Byte, item As Byte)
        If btnNum > 15 Then
            mapData(selectedMap - 1).dataRaw((IMG_LOOKUP_LH + btnNum) - 16) = item
            mapBox(btnNum).Image = pics(16 + mapData(selectedMap - 1).dataRaw(((btnNum + IMG_LOOKUP_LH) - 16)))
        Else
            mapData(selectedMap - 1).dataRaw(IMG_LOOKUP_LL + btnNum) = item
            mapBox(btnNum).Image = pics(mapData(selectedMap - 1).dataRaw(btnNum + IMG_LOOKUP_LL))
        End If
        Dim j As UInt32
        ' All 256 cells are recomposed and pushed to their labels, since any cell may use the slot
        ' just changed.
        For j = 0 To &HFFUI
            OverlayImage(selectedMap, j)
            mapLabel(j).Image = mapData(selectedMap - 1).image(j)
        Next
    End Sub
    Private Sub contextTerrain_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles contextTerrain.ItemClicked
        'terrain lists 79xx - 94xx
        UpdateBtnImage(Convert.ToByte(contextTerrain.SourceControl.Name.Replace("btnLH", "")) + 16, Convert.ToByte(e.ClickedItem.Name.Replace("tsmiT", "")))
    End Sub
    ''' <summary>
    ''' Returns whether bit pos (0-7) of input is set, stripping higher bits from the top down. For
    ''' input 0x44 and pos 6, 68 is under 128, then 68 &gt;= 64 returns True. For input 0x04 and pos
    ''' 6, 4 &lt; 64 returns False. Lower bits never matter, and any pos above 7 returns False.
    ''' </summary>
    Private Function BitLookup(input As Byte, pos As Byte) As Boolean
        Dim tByte As Integer = 7
        Do
            If pos = tByte Then
                If input >= 2 ^ tByte Then Return True
            Else
                If input >= 2 ^ tByte Then input = input - 2 ^ tByte
            End If
            tByte -= 1
        Loop While tByte >= 0
        Return False
    End Function
    ''' <summary>
    ''' Builds cell pos of 1-based map mapNum into mapData().image in layers: ground image, terrain
    ''' overlay, top overlay, then optional markers. Overlay pixels of magenta (255,0,255) are
    ''' skipped as transparent. It only stores the bitmap, so callers must update the label or call
    ''' DrawMap.
    ''' </summary>
    Private Sub OverlayImage(mapNum As UInt32, pos As Byte)
        'takes two images and puts one on top of the other
        Static Transparent As Color = Color.FromArgb(255, 255, 0, 255)
        Static BG As Color = Color.Black
        ' These are read before mapNum becomes 0-based on the next line.
        Dim groundSlot As Byte = mapData(mapNum - 1).splitLL(pos), terrainSlot As Byte = mapData(mapNum - 1).splitLH(pos)
        mapNum -= 1
        'Main front and back pic
        Dim tile As New Bitmap(pics(mapData(mapNum).dataRaw(IMG_LOOKUP_LL + groundSlot)))
        Dim tByte As Byte = mapData(mapNum).dataRaw(IMG_LOOKUP_LH + terrainSlot), overlay As Bitmap
        Dim i As Integer, j As Integer, pixColor As Color
        'middle overlay
        If (tByte <> 0 And tByte <> &HF) Then
            overlay = New Bitmap(pics(tByte + &H10))
            For j = 0 To overlay.Height - 1
                For i = 0 To overlay.Width - 1
                    pixColor = overlay.GetPixel(i, j)
                    If pixColor <> Transparent Then
                        tile.SetPixel(i, j, pixColor)
                    End If
                Next
            Next
            overlay.Dispose()
        End If
        'top overlay
        tByte = mapData(mapNum).dataHigh(pos)
        If (tByte <> 0) Then
            overlay = New Bitmap(pics(tByte + &H20))
            For j = 0 To overlay.Height - 1
                For i = 0 To overlay.Width - 1
                    pixColor = overlay.GetPixel(i, j)
                    If pixColor <> Transparent Then tile.SetPixel(i, j, pixColor)
                Next
            Next
            overlay.Dispose()
        End If
        If cbShowRes.Checked = True Then
            tByte = mapData(mapNum).dataExt(pos)
            If tByte <> 0 Then
                ' When bit 6 of dataExt is set, the cell gets a yellow 4x4 square inside a black
                ' 8x8 box at the tile's left edge.
                If BitLookup(tByte, &H6) = True Then
                    For i = 0 To 7
                        For j = 0 To 7
                            tile.SetPixel(i, j, BG)
                        Next
                    Next
                    For i = 2 To 5
                        For j = 2 To 5
                            tile.SetPixel(i, j, Color.Yellow)
                        Next
                    Next
                End If
            End If
        End If
        If cbShowMonsters.Checked = True Then
            If mapData(mapNum).hasMonsters(pos) = True Then
                ' The monster box covers x 6-13, so it is drawn over x 6-7 of the rest box. Its
                ' red square spans x 8-11.
                For i = &H6 To &HD
                    For j = 0 To 7
                        tile.SetPixel(i, j, BG)
                    Next
                Next
                For i = 8 To &HB
                    For j = 2 To 5
                        tile.SetPixel(i, j, Color.Red)
                    Next
                Next
            End If
        End If
        If cbShowObjects.Checked = True Then
            If mapData(mapNum).hasObjects(pos) = True Then
                ' The object box at x 12-19 is drawn last and covers x 12-13 of the monster box.
                ' Its green square spans x 14-17.
                For i = &HC To &H13
                    For j = 0 To 7
                        tile.SetPixel(i, j, BG)
                    Next
                Next
                For i = &HE To &H11
                    For j = 2 To 5
                        tile.SetPixel(i, j, Color.Green)
                    Next
                Next
            End If
        End If
        mapData(mapNum).image(pos) = tile
    End Sub
    ''' <summary>
    ''' Recomposes only outdoor cells with bit 6 of dataExt set, since only those tiles carry the
    ''' rest marker this checkbox toggles.
    ''' </summary>
    Private Sub cbShowRes_CheckedChanged(sender As Object, e As EventArgs) Handles cbShowRes.CheckedChanged
        Dim i As Integer, j As Integer
        For i = 0 To mapData.Length - 1
            If mapData(i).outdoor = True Then
                For j = 0 To mapData(i).dataExt.Length - 1
                    If BitLookup(mapData(i).dataExt(j), &H6) = True Then
                        ' Passes i + 1 because OverlayImage takes a 1-based map number.
                        OverlayImage(i + 1, j)
                    End If
                Next
            End If
        Next
        DrawMap(selectedMap)
    End Sub

    ''' <summary>
    ''' Looks at each cell's ground and terrain image values. If the ground value is 0, 3, 5, 6 or
    ''' 8, or the terrain value is 3 or 6, it adds the rest mark when absent. Any other cell has the
    ''' mark cleared when present.
    ''' </summary>
    Private Sub btnAutoRest_Click(sender As Object, e As EventArgs) Handles btnAutoRest.Click
        Dim response As DialogResult = MessageBox.Show("Automatically add rest restriction to the default ground/terrain types (i.e. water, snow, woods, etc.)?", "AutoMagic Resting?", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If response = DialogResult.Yes Then
            ' Copies the two 16-entry lookups so each cell's image values can be read as
            ' aryLL(splitLL) and aryLH(splitLH).
            Dim aryLL(15) As Byte, aryLH(15) As Byte, j As Integer, x As Byte, y As Byte
            For j = 0 To 15
                aryLL(j) = mapData(selectedMap - 1).dataRaw(IMG_LOOKUP_LL + j)
                aryLH(j) = mapData(selectedMap - 1).dataRaw(IMG_LOOKUP_LH + j)
            Next
            For j = 0 To mapLabel.Length - 1
                x = mapData(selectedMap - 1).splitLL(j)
                y = mapData(selectedMap - 1).splitLH(j)
                If aryLL(x) = 0 Or aryLL(x) = 3 Or aryLL(x) = 5 Or aryLL(x) = 6 Or aryLL(x) = 8 Or aryLH(y) = 3 Or aryLH(y) = 6 Then
                    ' Checking bit 6 first means repeated runs never add 4 to extH twice and never
                    ' subtract it from an unmarked cell.
                    If BitLookup(mapData(selectedMap - 1).dataExt(j), &H6) = False Then
                        mapData(selectedMap - 1).extH(j) += 4             'res necessary
                        UpdateBitsBytes(selectedMap - 1, j)
                        OverlayImage(selectedMap, j)
                        mapLabel(j).Image = mapData(selectedMap - 1).image(j)    'and selected cell.
                    End If
                ElseIf BitLookup(mapData(selectedMap - 1).dataExt(j), &H6) = True Then      'restype not matching, remove that spot.
                    mapData(selectedMap - 1).extH(j) -= 4
                    UpdateBitsBytes(selectedMap - 1, j)
                    OverlayImage(selectedMap, j)
                    mapLabel(j).Image = mapData(selectedMap - 1).image(j)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Recomposes only outdoor cells that hold monsters, since those are the tiles that carry a
    ''' monster marker.
    ''' </summary>
    Private Sub cbShowMonsters_CheckedChanged(sender As Object, e As EventArgs) Handles cbShowMonsters.CheckedChanged
        Dim i As Integer, j As Integer
        For i = 0 To mapData.Length - 1
            If mapData(i).outdoor = True Then
                For j = 0 To &HFF
                    If mapData(i).hasMonsters(j) = True Then OverlayImage(i + 1, j)
                Next
            End If
        Next
        DrawMap(selectedMap)
    End Sub
    Private Sub contextMonsters_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles contextMonsters.ItemClicked
        Dim slot As Byte, monNum As Byte
        ' The slot and monster number come from name suffixes, so btnMn3 with tsmiM12 sets
        ' monLook(3) to 12.
        slot = Convert.ToByte(contextMonsters.SourceControl.Name.Replace("btnMn", ""))
        monNum = Convert.ToByte(e.ClickedItem.Name.Replace("tsmiM", ""))
        ' Monster number 0 is ignored while IsDarkSide is set.
        If monNum = 0 And IsDarkSide = True Then Exit Sub
        mobData(selectedMap - 1).monLook(slot) = monNum
        DrawMap(selectedMap)
    End Sub
    ''' <summary>
    ''' Appends a 4-byte object record (x, y, object number, direction from cbDirection) for cell
    ''' item of 1-based map mapNum, unless that cell already has a record. For example, item 37
    ''' gives y 2 and x 5.
    ''' </summary>
    Private Sub AddObject(mapNum As UInt32, ByVal item As Byte, ByVal objNum As Byte)
        Dim i As Integer, lenObject As Integer = mobData(mapNum - 1).aryObject.Length, matches As Byte = 0
        Dim y As Byte, x As Byte
        y = Convert.ToByte(Math.Floor(item / 16))
        x = Convert.ToByte(item Mod 16)
        For i = 0 To lenObject - 1 Step 4
            If mobData(mapNum - 1).aryObject(i) = x And mobData(mapNum - 1).aryObject(i + 1) = y Then     'if match
                matches += 1
                ' Any matching record stops the add, so this method adds an object only to a cell
                ' that has no object record yet.
                If matches > 0 Then Exit Sub
            End If
        Next
        ReDim Preserve mobData(mapNum - 1).aryObject(lenObject + 3)
        mobData(mapNum - 1).aryObject(lenObject) = x
        mobData(mapNum - 1).aryObject(lenObject + 1) = y
        mobData(mapNum - 1).aryObject(lenObject + 2) = objNum   'object number
        mobData(mapNum - 1).aryObject(lenObject + 3) = Convert.ToByte(cbDirection.SelectedIndex)
        mapData(mapNum - 1).hasObjects(item) = True
        OverlayImage(mapNum, item)
        DrawMap(mapNum)
    End Sub
    ''' <summary>
    ''' Appends a 4-byte monster record (x, y, monster number, status 0) for cell item. A cell that
    ''' already holds three monster records is left unchanged.
    ''' </summary>
    Private Sub AddMonster(mapNum As UInt32, ByVal item As Byte, ByVal monNum As Byte)
        Dim i As Integer, lenMonster As Integer = mobData(mapNum - 1).aryMonster.Length, matches As Byte = 0
        Dim x As Byte, y As Byte
        y = Convert.ToByte(Math.Floor(item / 16))
        x = Convert.ToByte(item Mod 16)
        For i = 0 To lenMonster - 1 Step 4
            If mobData(mapNum - 1).aryMonster(i) = x And mobData(mapNum - 1).aryMonster(i + 1) = y Then     'if match
                matches += 1
                ' Only the third match returns, so with two existing records the loop finishes and
                ' a third record is appended.
                If matches >= 3 Then Exit Sub
            End If
        Next
        ReDim Preserve mobData(mapNum - 1).aryMonster(lenMonster + 3)
        mobData(mapNum - 1).aryMonster(lenMonster) = x
        mobData(mapNum - 1).aryMonster(lenMonster + 1) = y
        mobData(mapNum - 1).aryMonster(lenMonster + 2) = monNum   'actual monster number
        mobData(mapNum - 1).aryMonster(lenMonster + 3) = 0 'no status, set to 00
        mapData(mapNum - 1).hasMonsters(item) = True
        OverlayImage(mapNum, item)
        DrawMap(mapNum)
    End Sub

End Class
