Imports System.IO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub WriteFile(ByVal file_name As String)

        'this method rewrites the most up to date map file

        RebuildMobData() 'set bytes from live data into the byte arrays used to write to file.

        Dim isMap As Boolean = False
        Dim isMob As Boolean = False

        Dim fs As FileStream
        Dim i As UInt32
        Dim j As UInt32

        Dim tocBuffer(0 To (tocArray.Length * 8) + 1) As Byte 'the toc declaration length includes the first two bytes that set the count
        Dim count As UInt16 'this is the count of tocArray() that gets written to the out stream -- the first 2 bytes
        Dim tempOffset As Integer
        Dim posRaw As Integer
        Dim bw As BinaryWriter
        Dim bytes() As Byte 'a byte array shared between the bit/byte converters

        ' Shifted offsets and new lengths go into this copy. tocArray keeps the loaded values,
        ' which the unchanged segments are still copied from.
        Dim tempTOC(0 To (tocArray.Length - 1)) As TocEntry

        For i = 0 To (tocArray.Length - 1)
            tempTOC(i).tocLength = tocArray(i).tocLength
            tempTOC(i).tocOffset = tocArray(i).tocOffset
        Next

        For i = 0 To tocArray.Length - 1
            isMap = False
            isMob = False
            For j = 0 To (mazeFileID.Count - 1)
                If (tocArray(i).tocFileID = mazeFileID(j)) Then
                    isMap = True
                    Exit For
                End If
            Next

            If (isMap = True) Then 'this means it is a map
                ' After Exit For, j is the matching position in mazeFileID, and mapData is indexed
                ' the same way.
                tempTOC(i).tocLength = mapData(j).dataRaw.Length()
            Else
                For j = 0 To (mobData.Length - 1)
                    If (tocArray(i).tocFileID = mobData(j).FileID) Then
                        isMob = True
                        Exit For
                    End If
                Next

                If (isMob = True) Then
                    tempTOC(i).tocLength = mobData(j).dataRaw.Length()
                End If

            End If
        Next

        For i = 0 To (tempTOC.Length - 1)
            If (tempTOC(i).tocLength <> tocArray(i).tocLength) Then

                Dim oldLength As Integer = tocArray(i).tocLength
                Dim newLength As Integer = tempTOC(i).tocLength

                ' Every entry stored after a resized segment moves by the size difference: growing
                ' a 500-byte segment to 520 adds 20 to the later offsets.
                tempOffset = (newLength - oldLength)

                For j = 0 To (tempTOC.Length - 1)
                    If (tocArray(j).tocOffset > tocArray(i).tocOffset) Then
                        tempTOC(j).tocOffset = tempTOC(j).tocOffset + tempOffset
                    End If
                Next
            End If
        Next

        count = tocArray.Length()
        bytes = BitConverter.GetBytes(count)

        tocBuffer(0) = bytes(0)
        tocBuffer(1) = bytes(1)

        For i = 0 To (tocArray.Length - 1)

            posRaw = 2 + (i * 8)
            bytes = BitConverter.GetBytes(tocArray(i).tocFileID)
            tocBuffer(posRaw) = bytes(0)
            tocBuffer(posRaw + 1) = bytes(1)

            ' Only the low three bytes of the offset and the low two of the length are stored, so
            ' offsets must stay below 16,777,216 and segments below 65,536 bytes.
            bytes = BitConverter.GetBytes(tempTOC(i).tocOffset)
            tocBuffer(posRaw + 2) = bytes(0)
            tocBuffer(posRaw + 3) = bytes(1)
            tocBuffer(posRaw + 4) = bytes(2)

            bytes = BitConverter.GetBytes(tempTOC(i).tocLength)
            tocBuffer(posRaw + 5) = bytes(0)
            tocBuffer(posRaw + 6) = bytes(1)

            tocBuffer(posRaw + 7) = 0 'padding at end of toc
        Next

        ' Encodes the finished buffer in place. It must come after every entry is filled, because
        ' each byte's key depends on its position.
        WriteToc(tocBuffer)

        ' The old file is removed first because OpenOrCreate would otherwise leave its tail behind
        ' when the new archive is shorter.
        If (System.IO.File.Exists(file_name) = True) Then
            System.IO.File.Delete(file_name)
        End If

        Try
            fs = New System.IO.FileStream(file_name, System.IO.FileMode.OpenOrCreate, FileAccess.ReadWrite)
            bw = New System.IO.BinaryWriter(fs)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        bw.Seek(0, SeekOrigin.Begin)

        For i = 0 To (tocBuffer.Length - 1)
            bw.Write(tocBuffer(i))
        Next

        ' Segments are written back to back in index order, so the shifted offsets only agree with
        ' the data if the index lists segments in the order they sit in the file.
        For i = 0 To (tempTOC.Length - 1)
            isMap = False
            isMob = False
            For j = 0 To (mazeFileID.Count - 1)
                If (tocArray(i).tocFileID = mazeFileID(j)) Then
                    isMap = True
                    Exit For
                End If
            Next

            If (isMap = True) Then 'this means it is a map
                For posRaw = 0 To (mapData(j).dataRaw.Length - 1)
                    bw.Write(mapData(j).dataRaw(posRaw)) 'takes the bytes currently stored "live" in the "region" byte arrays and writes them to the file.
                Next
            End If

            If isMap = False Then
                For j = 0 To mobData.Length - 1
                    If (tocArray(i).tocFileID = mobData(j).FileID) Then
                        isMob = True
                        Exit For
                    End If
                Next

                If (isMob = True) Then
                    For posRaw = 0 To (mobData(j).dataRaw.Length - 1)
                        bw.Write(mobData(j).dataRaw(posRaw)) 'takes the bytes currently stored "live" in the "region" byte arrays and writes them to the file.
                    Next
                End If
            End If

            If ((isMap = False) And (isMob = False)) Then
                For posRaw = 0 To tocArray(i).tocLength - 1
                    ' Segments that are neither maps nor MOB data are copied from the loaded bytes
                    ' at their original offsets, so dataArray must still hold the file as read.
                    bw.Write(dataArray(tocArray(i).tocOffset + posRaw)) 'this just writes data from the original array if it is not a map.
                Next
            End If
        Next

        Try
            bw.Close()
            fs.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        MessageBox.Show("Save Completed Successfully!", "Holy Crap, it worked!", MessageBoxButtons.OK)
    End Sub

    ''' <summary>
    ''' Serialises each MOB block: 16 object, 16 monster and 16 wall header bytes, then the object,
    ''' monster and wall records, each list ending in four 0xFF bytes.
    ''' </summary>
    Private Sub RebuildMobData()

        For i = 0 To mobData.Length - 1
            ' An upper bound of 59 plus the three list lengths gives a length of 60 plus those
            ' lengths: 48 header bytes plus three 4-byte terminators. With 8 object bytes, 4
            ' monster bytes and no walls, that is 72.
            ReDim mobData(i).dataRaw(62 + mobData(i).aryMonster.Length - 1 + mobData(i).aryObject.Length - 1 + mobData(i).aryWall.Length - 1)
            For j = 0 To 15
                mobData(i).dataRaw(j) = mobData(i).objectLook(j)
                mobData(i).dataRaw(j + 16) = mobData(i).monLook(j)
                mobData(i).dataRaw(j + 32) = mobData(i).wallLook(j)
            Next

            Dim pos As Integer = 47
            For j = 0 To (mobData(i).aryObject.Length - 1)
                pos = (48 + j)
                mobData(i).dataRaw(pos) = mobData(i).aryObject(j)
            Next
            ' Moves pos past the last object byte, or from 47 to 48 with no objects, so the terminator
            ' follows it.
            pos = pos + 1
            For j = 0 To 3
                mobData(i).dataRaw(pos) = &HFF
                pos = pos + 1
            Next
            For j = 0 To (mobData(i).aryMonster.Length - 1)
                mobData(i).dataRaw(pos) = mobData(i).aryMonster(j)
                pos = pos + 1
            Next
            For j = 0 To 3
                mobData(i).dataRaw(pos) = &HFF
                pos = pos + 1
            Next
            For j = 0 To (mobData(i).aryWall.Length - 1)
                mobData(i).dataRaw(pos) = mobData(i).aryWall(j)
                pos = pos + 1
            Next
            For j = 0 To 3
                mobData(i).dataRaw(pos) = &HFF
                pos = pos + 1
            Next
        Next

        ' This check runs after every block is rebuilt, so leaving at the first bad header still
        ' saves all edits. Only the first match is reported.
        If (IsDarkSide = True) Then
            Dim monMessage As String
            For i = 0 To mobData.Length - 1
                For m = 0 To 15 'iterate through all 16 headers on a map
                    If (((mobData(i).monLook(m) = &HFF) Or (mobData(i).monLook(m) = 0))) Then 'if a specific header is either button "(none)" or "leavethis" then it is a bad header as far as monsters are concerned...
                        ' Monster records are 4 bytes: bytes 0 and 1 are the position shown in the
                        ' warning, byte 2 is the header slot.
                        For k = 0 To (mobData(i).aryMonster.Length - 1) Step 4
                            If (mobData(i).aryMonster(k + 2) = m) Then
                                monMessage = String.Concat("Invalid 'monster header' in header position ", m, " on map ", (i + 1), vbNewLine)
                                monMessage = String.Concat(monMessage, "[Monster is at ", mobData(i).aryMonster(k), ",", mobData(i).aryMonster(k + 1), "]", vbNewLine, vbNewLine)
                                monMessage = String.Concat(monMessage, "A header with value 0 or 255 (i.e. button ""(none)"") can't be used by a monster. However, I am still saving your game... if you reach this monster Xeen will freeze." + vbNewLine + ":-)")
                                MessageBox.Show(monMessage, "Monster Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                Exit Sub
                            End If
                        Next
                    End If
                Next
            Next

        End If
    End Sub

    Private Sub DrawMap(ByVal mapNum As Integer)

        selectedMap = mapNum 'this sets the selectedMap variable to get bound to the dialog.

        tbMapNum.Text = selectedMap

        Dim i As UInt32

        ' mapNum is 1-based. Maps not flagged outdoor show the placeholder and skip flags and MOB
        ' data entirely.
        If mapData(mapNum - 1).outdoor = False Then
            For i = 0 To mapLabel.Length - 1
                mapLabel(i).Image = My.Resources.nomap
            Next
            Exit Sub
        End If

        For i = 0 To mapLabel.Length - 1
            mapLabel(i).Image = mapData(mapNum - 1).image(i)
        Next

        For i = 0 To 15
            mapBox(i).Image = pics(mapData(mapNum - 1).dataRaw(i + IMG_LOOKUP_LL))
            ' The second table's pictures sit 16 places further into pics.
            mapBox(i + 16).Image = pics(16 + mapData(mapNum - 1).dataRaw(i + IMG_LOOKUP_LH))
        Next

        settingFlags = True
        For i = 0 To (FullMapFlags.Length - 1)
            FullMapFlags(i).Checked = False
        Next

        ' Checkbox mapping: bit 6 of byte 781 goes to box 10, bits 7 and 6 of byte 778 to boxes 9
        ' and 8, and the eight bits of byte 779 to boxes 0–7.
        If BitLookup(mapData(mapNum - 1).dataRaw(MAP_OUTDOOR), 6) Then
            FullMapFlags(10).Checked = True
        End If
        If BitLookup(mapData(mapNum - 1).dataRaw(MAZE_FLAGS), 7) Then
            FullMapFlags(9).Checked = True
        End If
        If BitLookup(mapData(mapNum - 1).dataRaw(MAZE_FLAGS), 6) Then
            FullMapFlags(8).Checked = True
        End If

        For i = 0 To 7
            If (BitLookup(mapData(mapNum - 1).dataRaw(779), i) = True) Then
                FullMapFlags(i).Checked = True
            End If
        Next

        ' DrawMOB reads header names via selectedMap, so selectedMap must already equal mapNum, as
        ' set above.
        DrawMOB(mapNum)

        settingFlags = False

    End Sub

    Private Sub DrawMOB(ByVal mapNum As Integer)

        Dim monKey As Byte
        Dim objKey As Byte
        Dim i As Integer
        Dim j As Integer
        Dim k As UInt16 = 0

        dgObjects.Rows.Clear()
        dgMonsters.Rows.Clear()

        For i = 0 To 15
            ' Buttons 69–84 show the 16 monster headers and 52–67 the 16 object headers, each
            ' prefixed with its two-digit slot number.
            mapBox(69 + i).Text = Convert.ToString(i).PadLeft(2, "0"c) + " "
            monKey = mobData(selectedMap - 1).monLook(i)
            If (monKey = &HFF) Then
                mapBox(69 + i).Text += "(none)"
            Else
                If (IsDarkSide = True) Then
                    If (monKey > (monNameDark.Length - 1)) Then
                        mapBox(69 + i).Text += "(unknown)"
                    Else
                        mapBox(69 + i).Text += monNameDark(mobData(selectedMap - 1).monLook(i))
                    End If
                End If

                If (IsDarkSide = False) Then
                    If (monKey > (monNameClouds.Length - 1)) Then
                        mapBox(69 + i).Text += "(unknown)"
                    Else
                        mapBox(69 + i).Text += monNameClouds(mobData(selectedMap - 1).monLook(i))
                    End If
                End If
            End If

            objKey = mobData(selectedMap - 1).objectLook(i)
            If (objKey = &HFF) Then
                mapBox(52 + i).Text = "(none)"
            Else
                If (IsDarkSide = True) Then
                    If (objKey <= (objNameDark.Length - 1)) Then
                        mapBox(52 + i).Text = objNameDark(objKey)
                    Else
                        mapBox(52 + i).Text = Convert.ToString(objKey) + "(unknown)"
                    End If
                End If
                If (IsDarkSide = False) Then
                    If (objKey <= (objNameClouds.Length - 1)) Then
                        mapBox(52 + i).Text = objNameClouds(objKey)
                    Else
                        mapBox(52 + i).Text = Convert.ToString(objKey) + "(unknown)"
                    End If
                End If
            End If
        Next

        'we do these as separate loops for readability reasons
        k = 0
        For i = 0 To (mobData(mapNum - 1).aryObject.Length - 1) Step 4
            dgObjects.Rows.Add()
            For j = 0 To 3
                dgObjects.Rows(k).Cells(j).Value = mobData(mapNum - 1).aryObject(i + j)
            Next
            ' Byte 2 of a record is a header slot, and its look byte indexes the name table.
            ' Values past the end of the table show a placeholder instead.
            Dim objCtl As Byte = mobData(mapNum - 1).objectLook(mobData(mapNum - 1).aryObject(i + 2))
            If (((IsDarkSide = True) And (objCtl > (objNameDark.Length - 1))) Or ((IsDarkSide = False) And (objCtl > (objNameClouds.Length - 1)))) Then
                dgObjects.Rows(k).Cells(2).Value = (Convert.ToString(mobData(mapNum - 1).aryObject(i + 2)) + " is waiting to be filled...")
            Else
                If (IsDarkSide = True) Then
                    dgObjects.Rows(k).Cells(2).Value = objNameDark(mobData(mapNum - 1).objectLook(mobData(mapNum - 1).aryObject(i + 2)))
                Else
                    dgObjects.Rows(k).Cells(2).Value = objNameClouds(mobData(mapNum - 1).objectLook(mobData(mapNum - 1).aryObject(i + 2)))
                End If
            End If
            ' Byte 3 is a direction and must be a valid index into cbDirection.Items. The cell
            ' then shows the item text.
            dgObjects.Rows(k).Cells(3).Value = cbDirection.Items(dgObjects.Rows(k).Cells(3).Value)
            k += 1
        Next

        k = 0
        For i = 0 To (mobData(selectedMap - 1).aryMonster.Length - 1) Step 4
            dgMonsters.Rows.Add()
            For j = 0 To 3
                dgMonsters.Rows(k).Cells(j).Value = mobData(mapNum - 1).aryMonster(i + j)
            Next
            Dim monCtl As Byte = mobData(mapNum - 1).monLook(mobData(mapNum - 1).aryMonster(i + 2))
            If (((IsDarkSide = True) And (monCtl > (monNameDark.Length - 1))) Or ((IsDarkSide = False) And (monCtl > (monNameClouds.Length - 1)))) Then
                dgMonsters.Rows(k).Cells(2).Value = (Convert.ToString(mobData(mapNum - 1).aryMonster(i + 2)) + " is waiting to be filled...")
            Else
                If (IsDarkSide = True) Then
                    dgMonsters.Rows(k).Cells(2).Value = monNameDark(mobData(mapNum - 1).monLook(mobData(mapNum - 1).aryMonster(i + 2)))
                Else
                    dgMonsters.Rows(k).Cells(2).Value = monNameClouds(mobData(mapNum - 1).monLook(mobData(mapNum - 1).aryMonster(i + 2)))
                End If
            End If
            k += 1
        Next

    End Sub

    Private Sub ReadToc(ByRef dataArray() As Byte)

        'TOC stores the index values points to where the file segments are written in the file.
        'this means that despite the maps being in the same order everywhere, they are not always at the same offset within the file
        'and furthermore, they can vary in length; therefore knowing every corresponding "segment" in the file is the first step in
        'determining how to approach reading, writing and editing the file itself.
        Dim tocLength As UInt32 = BitConverter.ToUInt16(dataArray, 0)

        ' An index of more than 400 entries is taken as the Dark Side archive. This only ever sets
        ' the flag.
        If (tocLength > 400) Then
            IsDarkSide = True
            cbDarkSide.Checked = True
        End If

        Dim addrRaw As UInt32 'this is the pointer we use for the throwaway read. It loops every 8 bytes.
        Dim tempRaw As UInt32 'this is the temporary holder during decryption
        Dim key As UInt32 = 172 'the key of the first index byte
        Dim offsByte(0 To 3) As Byte 'this is just another array to use with bitconverter

        ReDim tocArray(0 To tocLength - 1) 'This value is not hard-coded b/c it can change.

        'double nested loop (one level for toc-table and one level for bytes of each toc-table entry) used in decrypting the toc of the archive.
        For i As UInt32 = 0 To tocLength - 1
            For j = 0 To 7
                addrRaw = (2 + (8 * i) + j) 'the multiplier 8 is the increase per toc-table entry
                tempRaw = dataArray(addrRaw)
                tempRaw = TocDecBitShift(tempRaw)
                ' Each index byte is bit-rotated, then a rolling key is added mod 256. The key
                ' starts at 172 and grows by 103 per byte, so bytes 2, 3 and 4 use keys 172, 19
                ' and 122.
                tempRaw = (tempRaw + key)

                If (tempRaw > 255) Then
                    tempRaw = tempRaw - 256
                End If

                key = (key + 103)

                If (key > 255) Then
                    key = (key - 256)
                End If

                ' The index is decoded in place, so after loading, the first 2 + 8 × count bytes
                ' of dataArray hold plain values. The count at bytes 0–1 is never scrambled.
                dataArray(addrRaw) = Convert.ToByte(tempRaw)

            Next

            ' Each 8-byte entry is a 2-byte file ID, a 3-byte offset, a 2-byte length and 1
            ' padding byte.
            tocArray(i).tocFileID = BitConverter.ToUInt16(dataArray, (2 + (8 * i)))

            ' The offset is only three bytes. offsByte(3) stays 0, so ToUInt32 gives the 24-bit
            ' value.
            For j = 0 To 2
                offsByte(j) = dataArray((2 + (8 * i) + 2 + j))
            Next

            tocArray(i).tocOffset = BitConverter.ToUInt32(offsByte, 0)
            tocArray(i).tocLength = BitConverter.ToUInt16(dataArray, (2 + (8 * i) + 2 + 3))
            tocArray(i).tocPadding = dataArray((2 + (8 * i) + 2 + 3 + 2))

        Next
    End Sub

    ''' <summary>
    ''' This is the inverse of the decode in ReadToc. The count at bytes 0–1 must still be plain
    ''' when this runs, and the buffer is encoded in place from index 2 on.
    ''' </summary>
    Private Sub WriteToc(ByRef buffer() As Byte)

        'this reads the first two bytes of the buffer which identify the length of the "toc-table" system...

        Dim tocLength As UInt32 = BitConverter.ToUInt16(buffer, 0)
        tocLength = tocLength * 8
        Dim tempRaw As UInt32 'this is the temporary holder during encryption
        Dim key As Integer = 172 'the key of the first index byte

        ' Advances the key through all count × 8 bytes so it can be stepped back from the last
        ' byte to the first. With one entry, byte 9 gets key 125 (172 + 7 × 103 mod 256) and byte
        ' 2 gets 172, matching ReadToc.
        For i As Integer = 1 To tocLength
            key = key + 103 'increases key by 103
            If (key > 255) Then
                key = key - 256 '"rotates" the circle if the key is greater than 255
            End If
        Next

        tocLength = (tocLength + 1)
        For i As Integer = tocLength To 2 Step -1
            key = (key - 103) 'decrease key by 103
            If (key < 0) Then
                key = key + 256 '"rotates" the circle if the key falls below 0
            End If

            ' Adding 256 − key subtracts the key mod 256. When the key is 0 the sum reaches
            ' 256..511, and the single wrap below still brings it back into a byte.
            tempRaw = (buffer(i) + (256 - key)) 'the key times negative 1 is added back to the toc byte to get the original encrypted data at position...

            If (tempRaw > 255) Then
                tempRaw = tempRaw - 256 'subtracts off any values larger than 255
            End If

            buffer(i) = Convert.ToByte(tempRaw)
            ' The key is removed before the bit rotation is undone, the reverse of the decode
            ' order.
            buffer(i) = TocDecBitShift(buffer(i), True)

        Next

    End Sub

    ''' <summary>
    ''' Moves bit i of the input to bit bitTarget(i). The decode table rotates left by two (0x01
    ''' becomes 0x04, 0x80 becomes 0x02). The encode table rotates right by two, so the two calls
    ''' undo each other.
    ''' </summary>
    Private Function TocDecBitShift(ByVal input As Byte, Optional ByVal enc As Boolean = False) As Byte

        Static bitTarget() As Byte = New Byte(0 To 7) {2, 3, 4, 5, 6, 7, 0, 1}
        'the bit each input bit moves to when decrypting the index

        If (enc = True) Then
            bitTarget = New Byte(0 To 7) {6, 7, 0, 1, 2, 3, 4, 5} 'makes sure the correct conversion scale is used if encrypting instead of decrypting bytes.
        End If

        Dim result As Byte = 0 'if result continues to say "0" then the shift does nothing. Result is a bucket containing the values returned at the end of the process.

        For i As Integer = 7 To 0 Step -1
            If (input >= (Math.Pow(2, i))) Then
                result = result + (Math.Pow(2, bitTarget(i)))
                input = input - (Math.Pow(2, i))
            End If
        Next

        ' The table is Static, so it is put back to the decode order on every return. Otherwise
        ' one encode call would leave later decodes using the encode table.
        bitTarget = New Byte(0 To 7) {2, 3, 4, 5, 6, 7, 0, 1} 'resets the scale for the next time it is run.
        Return result

    End Function

    Private Sub ClickMap(ByVal sender As Object, ByVal e As MouseEventArgs)

        Dim tempBox As Label = CType(sender, Label)
        Dim msgString As String
        ' Labels are named mapL followed by the cell index, which must fit in a Byte.
        Dim mapIndex As Byte = Convert.ToByte(tempBox.Name.Replace("mapL", ""))

        If e.Button = MouseButtons.Right Then
            mapLabel(mapIndex).BackColor = Color.Red
            msgString = ""
            With mapData(selectedMap - 1)
                msgString += "Low: " & .dataLow(mapIndex) & vbNewLine
                msgString += "LL: " & .splitLL(mapIndex) & vbNewLine
                msgString += "LH: " & .splitLH(mapIndex) & vbNewLine & vbNewLine
                msgString += "High: " & .dataHigh(mapIndex) & vbNewLine
                msgString += "HL: " & .splitHL(mapIndex) & vbNewLine
                msgString += "HH: " & .splitHH(mapIndex) & vbNewLine & vbNewLine
                msgString += "Ext: " & .dataExt(mapIndex) & vbNewLine & vbNewLine
                msgString += "Flags 1: " & .dataRaw(778) & " " & .dataRaw(779) & vbNewLine
                msgString += "Flags 2: " & .dataRaw(780) & " " & .dataRaw(781)
            End With
            MessageBox.Show(msgString, "Inspecting Box " & mapIndex)
            mapLabel(mapIndex).BackColor = Me.BackColor
        Else
            If (selectedCategory = -1 Or selectedValue = -1) Then
                MessageBox.Show("Please Select Something")
                Exit Sub
            End If

            If (Not mapData(selectedMap - 1).outdoor) Then
                Exit Sub
            End If

            Select Case selectedCategory

                Case (0)
                    ' Categories 0 and 1 store selectedValue as a nibble, so it has to be 0–15 for
                    ' the repack in UpdateBitsBytes.
                    mapData(selectedMap - 1).splitLL(mapIndex) = selectedValue
                Case (1)
                    mapData(selectedMap - 1).splitLH(mapIndex) = selectedValue

                Case (2)
                    If (selectedValue > 15) Then
                        mapData(selectedMap - 1).splitHH(mapIndex) = 1
                        ' Values 16 and above set the HH nibble: 18 gives HH = 1 and HL = 2.
                        mapData(selectedMap - 1).splitHL(mapIndex) = (selectedValue - 16)
                    Else
                        mapData(selectedMap - 1).splitHH(mapIndex) = 0
                        mapData(selectedMap - 1).splitHL(mapIndex) = selectedValue
                    End If

                Case (4)
                    If (selectedValue = 0) Then
                        If (BitLookup(mapData(selectedMap - 1).dataExt(mapIndex), 6)) Then
                            ' extH counts in sixteens of dataExt, so adding or removing 4 changes
                            ' dataExt by 64.
                            mapData(selectedMap - 1).extH(mapIndex) -= 4
                        End If
                    ElseIf (selectedValue = 1) Then
                        If (Not BitLookup(mapData(selectedMap - 1).dataExt(mapIndex), 6)) Then
                            mapData(selectedMap - 1).extH(mapIndex) += 4
                        End If
                    End If

                Case (5)
                    If (selectedValue = &HFF) Then
                        RemoveObject(selectedMap, mapIndex)
                    Else
                        AddObject(selectedMap, mapIndex, selectedValue)
                    End If

                Case (6)
                    If (selectedValue = &HFF) Then
                        RemoveMonster(selectedMap, mapIndex)
                    Else
                        AddMonster(selectedMap, mapIndex, selectedValue)
                    End If

            End Select

            ' Repacks the nibbles into dataRaw after every edit so saving writes the painted
            ' values.
            UpdateBitsBytes((selectedMap - 1), mapIndex)
            OverlayImage(selectedMap, mapIndex)
            mapLabel(mapIndex).Image = mapData(selectedMap - 1).image(mapIndex)

        End If
    End Sub

    ''' <summary>
    ''' Cell n's low and high bytes go to dataRaw(2n) and dataRaw(2n + 1), and its ext byte to
    ''' dataRaw(512 + n). Cell 255 uses 510–511 and 767, below the flag bytes at 778–781. Example:
    ''' LL = 3 and LH = 2 gives a low byte of 35.
    ''' </summary>
    Private Sub UpdateBitsBytes(ByVal indexMap As UInt32, ByVal indexByte As UInt32)
        mapData(indexMap).dataExt(indexByte) = mapData(indexMap).extL(indexByte) + (mapData(indexMap).extH(indexByte) * 16)
        mapData(indexMap).dataRaw(512 + indexByte) = mapData(indexMap).dataExt(indexByte)

        mapData(indexMap).dataLow(indexByte) = mapData(indexMap).splitLL(indexByte) + (mapData(indexMap).splitLH(indexByte) * 16)
        mapData(indexMap).dataHigh(indexByte) = mapData(indexMap).splitHL(indexByte) + (mapData(indexMap).splitHH(indexByte) * 16)

        mapData(indexMap).dataRaw((indexByte) * 2) = mapData(indexMap).dataLow(indexByte)
        mapData(indexMap).dataRaw((indexByte * 2) + 1) = mapData(indexMap).dataHigh(indexByte)
    End Sub

End Class
