' Edits loaded map data from the form. Two removal routines delete every 4-byte record whose first
' two bytes encode a given cell from a map's object or monster list, clear that cell's flag, and
' redraw through OverlayImage and DrawMap. Event handlers change object looks, repaint outdoor
' object cells, label wall directions and start loading through ReadFile. LockForm and UnlockForm
' toggle one shared set of controls. Map numbers are 1-based and index mobData and mapData at
' mapNum - 1.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Removing"
    ''' <summary>
    ''' Removes the object records at cell item from map mapNum in two passes: the first counts
    ''' matches so the new array can be sized exactly, and the second copies the kept records in
    ''' their original order.
    ''' </summary>
    Private Sub RemoveObject(ByVal mapNum As UInteger, ByVal item As Byte)
        Dim i As Integer
        Dim objectCount As Byte

        Dim lenObject As Integer
        lenObject = mobData(mapNum - 1).aryObject.Length
        objectCount = 0


        ' A record matches when byte 0 holds the cell's low nibble and byte 1 its high nibble; for
        ' item 55 (0x37), itemLow is 7 and itemHigh is 3.
        Dim itemHigh As Byte = Convert.ToByte(Math.Floor(item / 16))
        Dim itemLow As Byte = Convert.ToByte(item Mod 16)

        'Do a verification read-thru
        For i = 0 To lenObject - 1 Step 4
            If ((mobData(mapNum - 1).aryObject(i) = itemLow) And (mobData(mapNum - 1).aryObject(i + 1) = itemHigh)) Then
                objectCount += 1
            End If
        Next

        'Prepare a temporary array to remove the selected item
        Dim tempArray(lenObject - 1 - 4 * objectCount) As Byte
        ' tempArray holds lenObject - 4 * objectCount bytes, so a 12-byte list with one match
        ' gives 8. If every record matches, the upper bound is -1 and the array is empty.
        Dim tempCnt As UInteger = 0 'start with no objects
        ' The test below is the exact negation of the counting test, so the kept records fill
        ' tempArray exactly.
        For i = 0 To lenObject - 1 Step 4
            'Temporary array
            If Not (mobData(mapNum - 1).aryObject(i) = itemLow) Or Not (mobData(mapNum - 1).aryObject(i + 1) = itemHigh) Then
                'Not equal
                tempArray(tempCnt) = mobData(mapNum - 1).aryObject(i)
                tempArray(tempCnt + 1) = mobData(mapNum - 1).aryObject(i + 1)
                tempArray(tempCnt + 2) = mobData(mapNum - 1).aryObject(i + 2)
                tempArray(tempCnt + 3) = mobData(mapNum - 1).aryObject(i + 3)
                tempCnt += 4
            End If
        Next

        'Copy the array
        ReDim mobData(mapNum - 1).aryObject(tempArray.Length - 1)
        For i = 0 To tempArray.Length - 1 Step 1
            mobData(mapNum - 1).aryObject(i) = tempArray(i)
        Next

        'Delete the portion of the map
        mapData(mapNum - 1).hasObjects(item) = False
        ' Clearing hasObjects for the cell keeps it in step with the shortened list, and
        ' cbShowObjects_CheckedChanged reads that flag to choose which cells to overlay.
        OverlayImage(mapNum, item)
        DrawMap(mapNum)
    End Sub
    ''' <summary>
    ''' Mirrors RemoveObject, applying the same nibble split and two-pass resize to aryMonster and
    ''' hasMonsters.
    ''' </summary>
    Private Sub RemoveMonster(ByVal mapNum As UInteger, ByVal item As Byte)
        Dim i As Integer
        Dim monsterCount As Byte

        Dim lenMonster As Integer
        lenMonster = mobData(mapNum - 1).aryMonster.Length
        monsterCount = 0

        Dim itemHigh As Byte = Convert.ToByte(Math.Floor(item / 16))
        Dim itemLow As Byte = Convert.ToByte(item Mod 16)

        'Do a verification read-thru
        For i = 0 To lenMonster - 1 Step 4
            If ((mobData(mapNum - 1).aryMonster(i) = itemLow) And (mobData(mapNum - 1).aryMonster(i + 1) = itemHigh)) Then
                monsterCount += 1
            End If
        Next

        'Prepare a temporary array to remove the selected item
        Dim tempArray(lenMonster - 1 - 4 * monsterCount) As Byte
        Dim tempCnt As UInteger = 0
        For i = 0 To lenMonster - 1 Step 4
            'Temporary array
            If Not (mobData(mapNum - 1).aryMonster(i) = itemLow) Or Not (mobData(mapNum - 1).aryMonster(i + 1) = itemHigh) Then
                'Not equal
                tempArray(tempCnt) = mobData(mapNum - 1).aryMonster(i)
                tempArray(tempCnt + 1) = mobData(mapNum - 1).aryMonster(i + 1)
                tempArray(tempCnt + 2) = mobData(mapNum - 1).aryMonster(i + 2)
                tempArray(tempCnt + 3) = mobData(mapNum - 1).aryMonster(i + 3)
                tempCnt += 4
            End If
        Next

        'Copy the array
        ReDim mobData(mapNum - 1).aryMonster(tempArray.Length - 1)
        For i = 0 To tempArray.Length - 1 Step 1
            mobData(mapNum - 1).aryMonster(i) = tempArray(i)
        Next

        'Delete the portion of the map
        mapData(mapNum - 1).hasMonsters(item) = False
        OverlayImage(mapNum, item)
        DrawMap(mapNum)
    End Sub

#End Region

#Region "Context menu editing"
    'Set objects
    Private Sub cbShowObjects_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbShowObjects.CheckedChanged
        'Draw all outdoor objects of all maps
        Dim i As Integer
        Dim j As Integer
        ' Only outdoor maps are visited, and OverlayImage gets i + 1 because mapData is 0-based.
        ' Afterwards only the selected map is redrawn.
        For i = 0 To mapData.Length - 1
            If (mapData(i).outdoor) Then
                'Draw all objects
                For j = 0 To 255
                    If mapData(i).hasObjects(j) Then
                        OverlayImage(i + 1, j)
                    End If
                Next
            End If
        Next i
        DrawMap(selectedMap)
    End Sub
    Private Sub contextObjects_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles contextObjects.ItemClicked
        ' Both numbers come from control names, so a source button btnOb5 gives slot 5 and a menu
        ' item tsmiO12 gives look 12. Convert.ToByte throws unless the remainder is a number from
        ' 0 to 255.
        Dim idItem As Byte = Convert.ToByte(contextObjects.SourceControl.Name.Replace("btnOb", ""))
        Dim objectNum As Byte = Convert.ToByte(e.ClickedItem.Name.Replace("tsmiO", ""))

        'Basic error checking
        If e.ClickedItem.Text = "[??]" Then Exit Sub

        mobData(selectedMap - 1).objectLook(idItem) = objectNum

        'Refresh map
        DrawMap(selectedMap)
    End Sub
    Private Sub cbDirection_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDirection.SelectedIndexChanged
        'Allow change of (wall/...) direction only for trimmed walls
        If Not selectedCategory = 5 Then Exit Sub

        'Exclude empty square (16) and BoP (255)
        If (selectedValue = 16 Or selectedValue = 255) Then Exit Sub

        ' Builds "value: name (direction)", taking the name from the mapBox control at &H34 plus
        ' the selected value.
        tbItem.Text = selectedValue & ": " & mapBox(&H34 + selectedValue).Text & " (" & cbDirection.SelectedItem & ")"
    End Sub
#End Region

    Private Sub btnLoad_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLoad.Click
        If Not OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then Exit Sub
        saveFileName = OpenFileDialog1.FileName
        ' The load button stays disabled after ReadFile, and LockForm and UnlockForm leave it
        ' untouched.
        btnLoad.Enabled = False

        ReadFile(saveFileName)
    End Sub

    ''' <summary>
    ''' Disables saving, navigation, the tab control and the three display checkboxes, and
    ''' UnlockForm re-enables exactly the same controls.
    ''' </summary>
    Private Sub LockForm()
        btnSave.Enabled = False
        btnNext.Enabled = False
        btnBack.Enabled = False

        TabControl1.Enabled = False
        cbShowMonsters.Enabled = False
        cbShowObjects.Enabled = False
        cbShowRes.Enabled = False
    End Sub
    Private Sub UnlockForm()
        btnSave.Enabled = True
        btnNext.Enabled = True
        btnBack.Enabled = True

        TabControl1.Enabled = True
        cbShowMonsters.Enabled = True
        cbShowObjects.Enabled = True
        cbShowRes.Enabled = True
    End Sub
End Class
