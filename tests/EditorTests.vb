<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' One test a job of the editor, through Form1's own code, then the rules those jobs rest on.
''' The map numbers are 1-based, as the program counts them.
''' </summary>
Public Class EditorTests

    ''' <summary>
    ''' Turns int literals into a Byte array so assertions can compare against the form's Byte
    ''' arrays element by element; CByte throws on any value outside 0–255, so every argument must
    ''' already be a byte value.
    ''' </summary>
    Private Shared Function Bytes(ParamArray values() As Integer) As Byte()
        Return values.Select(Function(v) CByte(v)).ToArray()
    End Function

    ''' <summary>
    ''' Compares colors as ARGB integers, since Color equality also weighs whether a color is named;
    ''' the image must be a Bitmap or the cast throws.
    ''' </summary>
    Private Shared Function Pixel(image As Image, x As Integer, y As Integer) As Integer
        Return CType(image, Bitmap).GetPixel(x, y).ToArgb()
    End Function

    ''' <summary>
    ''' Top-left pixel of Form1's palette picture i; the tests match it against a cell's pixel at
    ''' (21, 17) to tell which picture was drawn into that cell.
    ''' </summary>
    Private Shared Function Pic(h As Harness, i As Integer) As Integer
        Return Pixel(CType(h.Member("pics"), Bitmap())(i), 0, 0)
    End Function

    <Fact>
    Public Sub Load_FindsMapsAndMobBlocks_DrawsMap1_UnlocksForm()
        ' Standard holds seven segments, but only its three DAT/MOB pairs count as maps, so the
        ' trailing segment adds no entry to either array.
        Using h As New Harness(Archive.Standard().Save())
            Assert.Equal(3, CType(h.Member("mapData"), Array).Length)
            Assert.Equal(3, CType(h.Member("mobData"), Array).Length)
            Assert.True(h.Map(1).outdoor)
            Assert.False(h.Map(2).outdoor)
            ' The list read from map 1's block is the two 4-byte records given to MobBytes,
            ' without the FFFFFFFF end marker.
            Assert.Equal(Bytes(1, 2, 0, 0, 1, 2, 1, 0), CType(h.Mob(1).aryMonster, Byte()))
            Assert.Equal(Bytes(2, 1, 3, 1), CType(h.Mob(3).aryObject, Byte()))
            Assert.Equal(Bytes(9, 9, 9, 9), CType(h.Mob(3).aryWall, Byte()))
            ' A record's first two bytes are column and row on a 16-wide grid: monster (1, 2)
            ' lands on cell 2 × 16 + 1 = 33, and map 3's object (2, 1) lands on cell 18.
            Assert.True(CBool(h.Map(1).hasMonsters(33)))
            Assert.True(CBool(h.Map(3).hasObjects(18)))
            Assert.Equal("1", CType(h.Member("tbMapNum"), TextBox).Text)
            ' Same, not Equal: the cell label is given the map's own image object, so drawing into
            ' that image changes what the cell shows.
            Assert.Same(h.Map(1).image(0), h.Cell(0).Image)
            Assert.Equal(Pic(h, 0), Pixel(h.Cell(0).Image, 21, 17))
            ' Box 52 takes its name from the object headers, and box 70 from monster header 1,
            ' which MobBytes fills with 17 Mod 16 + 1 = 2.
            Assert.Equal("Table", h.Box(52).Text)
            Assert.Equal("01 Doom Bug", h.Box(70).Text)
            ' Seven index entries is not over 400, so the Dark Side box stays clear, and a
            ' successful load unlocks the tabs and Save without any message box.
            Assert.True(CType(h.Member("TabControl1"), TabControl).Enabled)
            Assert.True(CType(h.Member("btnSave"), Button).Enabled)
            Assert.False(CType(h.Member("cbDarkSide"), CheckBox).Checked)
            Assert.Empty(h.Captions)
        End Using
    End Sub

    ''' <summary>An index of more than 400 entries is the Dark Side archive: its name tables fill
    ''' the menus, monster 0 is refused, and Save warns of a monster on a header 0 or 255.</summary>
    <Fact>
    Public Sub DarkSide_SetByLargeIndex_RefusesMonster0_WarnsOnSave()
        ' Standard has 7 names, so the loop adds entries 7 through 400, 394 in all, giving 401
        ' index entries.
        Dim a As Archive = Archive.Standard()
        For i = a.Names.Count To 400
            a.Add("FILL" & i, {CByte(i Mod 256)})
        Next
        Dim path As String = a.Save()
        Using h As New Harness(path)
            ' Pointing saveFileName at the loaded file makes Save write over it, so the second
            ' harness reads back what was saved.
            h.SetField("saveFileName", path)
            Assert.True(CType(h.Member("cbDarkSide"), CheckBox).Checked)
            Assert.Equal(95, CType(h.Member("contextMonsters"), ContextMenuStrip).Items.Count)
            Assert.Equal("01 Annihilator", h.Box(70).Text)
            ' Picking monster 0 leaves header 1 at the 2 that MobBytes stored; monster 3 is then
            ' taken.
            h.MenuPick(69 + 1, "tsmiM0")
            Assert.Equal(2, CInt(h.Mob(1).monLook(1)))
            h.MenuPick(69 + 1, "tsmiM3")
            Assert.Equal(3, CInt(h.Mob(1).monLook(1)))
            ' Mob returns a boxed copy of the structure, but monLook is an array and so is shared
            ' with the form; writing into it sets header 0 to 255 in the form's own data.
            CType(h.Mob(1).monLook, Byte())(0) = &HFF
            h.Answer = "OK"
            h.Click("btnSave")
            Assert.Equal({"Monster Warning", "Holy Crap, it worked!"}, h.Captions)
        End Using
        Using again As New Harness(path)
            Assert.Equal(&HFF, CInt(again.Mob(1).monLook(0)))
        End Using
    End Sub

    <Fact>
    Public Sub NextAndBack_SkipMapsNotOutdoor_Wrap_AndShowTheNumber()
        Using h As New Harness(Archive.Standard().Save())
            Dim number As TextBox = CType(h.Member("tbMapNum"), TextBox)
            ' Map 2 is not outdoor, so Next passes from 1 straight to 3, and from 3 wraps back to
            ' 1; Back walks the same ring the other way.
            h.Click("btnNext")
            Assert.Equal("3", number.Text)
            Assert.Same(h.Map(3).image(0), h.Cell(0).Image)
            h.Click("btnNext")
            Assert.Equal("1", number.Text)
            h.Click("btnBack")
            Assert.Equal("3", number.Text)
            h.Click("btnBack")
            Assert.Equal("1", number.Text)
            Assert.Same(h.Map(1).image(0), h.Cell(0).Image)
        End Using
    End Sub

    <Fact>
    Public Sub RightClick_InspectsTheCell_AndChangesNothing()
        Using h As New Harness(Archive.Standard().Save())
            Dim before As Byte() = CType(h.Map(1).dataRaw, Byte()).ToArray()
            h.Answer = "OK"
            ' Right click only reports the cell in a message box; the bytes and the label's colour
            ' stay as they were.
            h.ClickCell(5, MouseButtons.Right)
            Assert.Equal({"Inspecting Box 5"}, h.Captions)
            Assert.Equal(before, CType(h.Map(1).dataRaw, Byte()))
            Assert.Equal(h.Form.BackColor, h.Cell(5).BackColor)
        End Using
    End Sub

    <Fact>
    Public Sub Paint_GroundTerrainAndMinimapObject_ChangeTheBytes_AndRedrawTheCell()
        Using h As New Harness(Archive.Standard().Save())
            ' Cell 5 is the byte pair 10 and 11, and ground 3 goes into the low nibble of byte 10.
            h.Pick(3)
            h.ClickCell(5)
            Assert.Equal(3, CInt(h.Map(1).dataRaw(10)))
            Assert.Equal(Pic(h, 3), Pixel(h.Cell(5).Image, 21, 17))
            ' Terrain slot 2 fills the high nibble of byte 10 and keeps ground 3: (2 << 4) Or 3 =
            ' &H23.
            h.Pick(16 + 2)
            h.ClickCell(5)
            Assert.Equal(&H23, CInt(h.Map(1).dataRaw(10)))
            Assert.Equal(Pic(h, 16 + 2), Pixel(h.Cell(5).Image, 21, 17))
            ' Minimap values 16 and 17 set the HH nibble.
            h.Pick(32 + 17)
            h.ClickCell(5)
            Assert.Equal(17, CInt(h.Map(1).dataRaw(11)))
            Assert.Equal(1, CInt(h.Map(1).splitHH(5)))
            Assert.Equal(Pic(h, 32 + 17), Pixel(h.Cell(5).Image, 21, 17))
            ' Minimap 4 rewrites all of byte 11, so the HH nibble set by 17 drops back to 0, while
            ' byte 10 keeps &H23.
            h.Pick(32 + 4)
            h.ClickCell(5)
            Assert.Equal(4, CInt(h.Map(1).dataRaw(11)))
            Assert.Equal(Pic(h, 32 + 4), Pixel(h.Cell(5).Image, 21, 17))
            Assert.Equal(&H23, CInt(h.Map(1).dataRaw(10)))
        End Using
    End Sub

    ''' <summary>Cell 3 holds low &amp;H35, high &amp;H11 and ext &amp;H4C: each byte splits into
    ''' its nibbles on load, and painting one nibble repacks the byte and keeps the others.</summary>
    <Fact>
    Public Sub Nibbles_SplitOnLoad_AndRepackOnPaint()
        Dim a As Archive = Archive.Standard()
        ' Cell 3 owns bytes 6 and 7 (2 × 3 and 2 × 3 + 1) and ext byte 512 + 3.
        a.Segments(0)(6) = &H35
        a.Segments(0)(7) = &H11
        a.Segments(0)(512 + 3) = &H4C
        Using h As New Harness(a.Save())
            Dim m As Object = h.Map(1)
            ' &H35 splits to LL 5 and LH 3, &H11 to HL 1 and HH 1, and &H4C to extL &HC and extH
            ' 4.
            Assert.Equal(Bytes(5, 3, 1, 1, &HC, 4), Bytes(m.splitLL(3), m.splitLH(3), m.splitHL(3), m.splitHH(3), m.extL(3), m.extH(3)))
            h.Pick(9)
            h.ClickCell(3)
            ' Ground 9 replaces only the low nibble of byte 6, turning &H35 into &H39; byte 7 and
            ' the ext byte are untouched.
            Assert.Equal(Bytes(&H39, &H11), CType(h.Map(1).dataRaw, Byte()).Skip(6).Take(2).ToArray())
            Assert.Equal(&H4C, CInt(h.Map(1).dataRaw(512 + 3)))
        End Using
    End Sub

    <Fact>
    Public Sub Resting_YesAndNoOnCells_AndAutoFill()
        Using h As New Harness(Archive.Standard().Save())
            ' Button 51 sets bit 6 of the cell's ext byte, giving &H40; a second click leaves it
            ' set rather than flipping it, and button 50 clears it back to 0.
            h.Pick(51)
            h.ClickCell(7)
            Assert.Equal(&H40, CInt(h.Map(1).dataRaw(512 + 7)))
            h.ClickCell(7)
            Assert.Equal(&H40, CInt(h.Map(1).dataRaw(512 + 7)))
            h.Pick(50)
            h.ClickCell(7)
            Assert.Equal(0, CInt(h.Map(1).dataRaw(512 + 7)))
            ' Cell 1: grass with no resting loses it; cell 2: grass under a snow forest gains it;
            ' every other cell is water and gains it.
            h.Pick(2)
            h.ClickCell(1)
            h.ClickCell(2)
            h.Pick(16 + 6)
            h.ClickCell(2)
            h.Pick(51)
            h.ClickCell(1)
            ' Answering No to auto fill changes nothing, so cell 0 stays 0; answering Yes then
            ' sets cells 0, 2 and 3 and clears cell 1, though cell 1 was set by hand.
            h.Answer = "No"
            h.Click("btnAutoRest")
            Assert.Equal(0, CInt(h.Map(1).dataRaw(512 + 0)))
            h.Answer = "Yes"
            h.Click("btnAutoRest")
            Assert.Equal({&H40, 0, &H40, &H40}, Enumerable.Range(512, 4).Select(Function(i) CInt(h.Map(1).dataRaw(i))))
            Assert.Equal(2, h.Captions.Count)
        End Using
    End Sub

    ''' <summary>Boxes 0–7 are bits 0–7 of byte 779, box 8 bit 6 and box 9 bit 7 of byte 778, box
    ''' 10 bit 6 of byte 781, whose outdoor bit stays.</summary>
    <Fact>
    Public Sub FullMapFlags_SetAndClearTheirBits_AndAreReadBack()
        ' Each pair is (byte offset in the map data, bit number) for the box of the same index.
        Dim where = {(779, 0), (779, 1), (779, 2), (779, 3), (779, 4), (779, 5), (779, 6), (779, 7), (778, 6), (778, 7), (781, 6)}
        Using h As New Harness(Archive.Standard().Save())
            Dim boxes As CheckBox() = CType(h.Member("FullMapFlags"), CheckBox())
            For i = 0 To 10
                boxes(i).Checked = True
                ' Checking a box writes its bit at once, with no save step in between.
                Assert.True((h.Map(1).dataRaw(where(i).Item1) And (1 << where(i).Item2)) <> 0, "box " & i)
            Next
            ' After all boxes, 778 has bits 6 and 7 (&HC0), 779 all eight (&HFF), 780 none, and
            ' 781 bit 6 plus the outdoor bit 7 (&H40 + &H80).
            Assert.Equal(Bytes(&HC0, &HFF, 0, &HC0), CType(h.Map(1).dataRaw, Byte()).Skip(778).Take(4).ToArray())
            boxes(3).Checked = False
            boxes(9).Checked = False
            ' Leaving map 1 and coming back reloads the boxes from the bytes, so boxes 3 and 9
            ' must read back cleared.
            h.Click("btnNext")
            h.Click("btnBack")
            Assert.Equal(Enumerable.Range(0, 11).Select(Function(i) i <> 3 And i <> 9), boxes.Select(Function(b) b.Checked))
            For Each b In boxes
                b.Checked = False
            Next
            ' With every box cleared, only the outdoor bit &H80 of byte 781 remains.
            Assert.Equal(Bytes(0, 0, 0, &H80), CType(h.Map(1).dataRaw, Byte()).Skip(778).Take(4).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub ImageTables_ChangedThroughTheButtonMenus_RedrawButtonsAndCells()
        Using h As New Harness(Archive.Standard().Save())
            ' pics is the form's own array, so Same checks that a button is given the picture
            ' object itself.
            Dim pics As Bitmap() = CType(h.Member("pics"), Bitmap())
            h.Pick(2)
            h.ClickCell(0)
            ' Ground slot 2's image table entry is byte 798 + 2; the menu item sets it to 5 and
            ' redraws box 2 and cell 0, which holds ground 2.
            h.MenuPick(2, "ToolStripMenuItem6")
            Assert.Equal(5, CInt(h.Map(1).dataRaw(798 + 2)))
            Assert.Same(pics(5), h.Box(2).Image)
            Assert.Equal(Pic(h, 5), Pixel(h.Cell(0).Image, 21, 17))
            h.Pick(16 + 4)
            h.ClickCell(0)
            ' Terrain tables start at 782: slot 4's entry becomes 7, and cell 0, painted with
            ' terrain 4, now shows picture 16 + 7.
            h.MenuPick(16 + 4, "tsmiT7")
            Assert.Equal(7, CInt(h.Map(1).dataRaw(782 + 4)))
            Assert.Same(pics(16 + 7), h.Box(16 + 4).Image)
            Assert.Equal(Pic(h, 16 + 7), Pixel(h.Cell(0).Image, 21, 17))
            ' AutoMagic, keeping what cells show: cell 0 (ground slot 2, image 5) takes ground 5
            ' once, though slot 5 holds image 9, then terrain 7; both tables count 0-15 again.
            h.MenuPick(5, "ToolStripMenuItem10")
            ' The first fix runs on the ground tab, the second after switching to the terrain tab;
            ' cell 0's byte was &H42 and ends as &H75.
            h.Click("btnFixLLLookup")
            CType(h.Member("TabControl1"), TabControl).SelectedIndex = 1
            h.Click("btnFixLLLookup")
            Assert.Equal(&H75, CInt(h.Map(1).dataRaw(0)))
            ' After both fixes, bytes 782 to 813 count 0–15 twice, as MapBytes built them.
            Assert.Equal(Enumerable.Range(0, 16).Concat(Enumerable.Range(0, 16)), CType(h.Map(1).dataRaw, Byte()).Skip(782).Take(32).Select(Function(b) CInt(b)))
        End Using
    End Sub

    <Fact>
    Public Sub Objects_AddWithDirection_ClearObjects_AndChangeAHeader()
        Using h As New Harness(Archive.Standard().Save())
            ' Direction 2 is stored as the fourth byte of each object added, and the grid names it
            ' North.
            CType(h.Member("cbDirection"), ComboBox).SelectedIndex = 2
            h.Pick(52 + 3)
            ' Cell &H25 = 37 is column 5, row 2; the second click on the same cell with the same
            ' object adds no second record.
            h.ClickCell(&H25)
            h.ClickCell(&H25)
            Assert.Equal(Bytes(5, 2, 3, 2), CType(h.Mob(1).aryObject, Byte()))
            Assert.True(CBool(h.Map(1).hasObjects(&H25)))
            Assert.Equal("North", CType(h.Member("dgObjects"), DataGridView).Rows(0).Cells(3).Value)
            ' Button 52 + 16 clears the objects on the cell, which here empties the list and the
            ' cell's object flag.
            h.Pick(52 + 16)
            h.ClickCell(&H25)
            Assert.Empty(CType(h.Mob(1).aryObject, Byte()))
            Assert.False(CBool(h.Map(1).hasObjects(&H25)))
            h.MenuPick(52 + 4, "tsmiO5")
            Assert.Equal(5, CInt(h.Mob(1).objectLook(4)))
            Assert.Equal("Desk", h.Box(52 + 4).Text)
            ' Picking tsmiO29 leaves header 4 at the 5 set just before.
            h.MenuPick(52 + 4, "tsmiO29")
            Assert.Equal(5, CInt(h.Mob(1).objectLook(4)))
        End Using
    End Sub

    ''' <summary>The monsters kept by a clear keep their fourth byte; a monster added to an
    ''' empty list is its only record.</summary>
    <Fact>
    Public Sub Monsters_AtMostThreeOnACell_ClearMonsters_AndChangeAHeader()
        Dim a As Archive = Archive.Standard()
        ' The first record (1, 2, 0, 5) carries a nonzero fourth byte, so the clear below shows
        ' whether kept records are copied whole.
        a.Segments(1) = Archive.MobBytes({}, {1, 2, 0, 5, 1, 2, 1, 0})
        Using h As New Harness(a.Save())
            h.Pick(69 + 2)
            ' Four clicks add only three records (7, 0, 2, 0), because a cell holds at most three
            ' monsters.
            For i = 1 To 4
                h.ClickCell(7)
            Next
            Assert.Equal(Bytes(1, 2, 0, 5, 1, 2, 1, 0, 7, 0, 2, 0, 7, 0, 2, 0, 7, 0, 2, 0), CType(h.Mob(1).aryMonster, Byte()))
            Assert.True(CBool(h.Map(1).hasMonsters(7)))
            h.Pick(69 + 16)
            ' Clearing cell 7 removes its three records and keeps both records at cell 33, byte
            ' for byte.
            h.ClickCell(7)
            Assert.Equal(Bytes(1, 2, 0, 5, 1, 2, 1, 0), CType(h.Mob(1).aryMonster, Byte()))
            Assert.False(CBool(h.Map(1).hasMonsters(7)))
            ' Cell 33 holds both remaining records, so clearing it empties the list.
            h.ClickCell(33)
            h.Pick(69 + 2)
            h.ClickCell(7)
            Assert.Equal(Bytes(7, 0, 2, 0), CType(h.Mob(1).aryMonster, Byte()))
            ' tsmiM7 sets monster header 1 to 7, and box 70 relabels to match.
            h.MenuPick(69 + 1, "tsmiM7")
            Assert.Equal(7, CInt(h.Mob(1).monLook(1)))
            Assert.Equal("01 Mad Dwarf", h.Box(69 + 1).Text)
        End Using
    End Sub

    <Fact>
    Public Sub ShowMonstersObjectsAndNoSleep_DrawMarkersOnTheirCells()
        Dim a As Archive = Archive.Standard()
        ' Ext byte &H40 marks cell 40 the same way button 51 does.
        a.Segments(0)(512 + 40) = &H40
        Dim red As Integer = Color.Red.ToArgb(), green As Integer = Color.Green.ToArgb(), yellow As Integer = Color.Yellow.ToArgb()
        Using h As New Harness(a.Save())
            ' Each box redraws the markers as soon as it changes: monsters red at (9, 3),
            ' cbShowRes yellow at (3, 3), objects green at (15, 3).
            CType(h.Member("cbShowMonsters"), CheckBox).Checked = True
            CType(h.Member("cbShowRes"), CheckBox).Checked = True
            CType(h.Member("cbShowObjects"), CheckBox).Checked = True
            ' Map 1's monster (1, 2) marks cell 33 only; its neighbour 34 stays unmarked, and cell
            ' 33, whose ext byte is 0, gets no yellow.
            Assert.Equal(red, Pixel(h.Cell(33).Image, 9, 3))
            Assert.NotEqual(red, Pixel(h.Cell(34).Image, 9, 3))
            Assert.Equal(yellow, Pixel(h.Cell(40).Image, 3, 3))
            Assert.NotEqual(yellow, Pixel(h.Cell(33).Image, 3, 3))
            h.Click("btnNext")
            ' On map 3 the object (2, 1) marks cell 18, and the monster (4, 3) marks cell 3 × 16 +
            ' 4 = 52, which has no object.
            Assert.Equal(green, Pixel(h.Cell(18).Image, 15, 3))
            Assert.Equal(red, Pixel(h.Cell(52).Image, 9, 3))
            Assert.NotEqual(green, Pixel(h.Cell(52).Image, 15, 3))
            CType(h.Member("cbShowObjects"), CheckBox).Checked = False
            Assert.NotEqual(green, Pixel(h.Cell(18).Image, 15, 3))
        End Using
    End Sub

    ''' <summary>Map 1's block loses its monsters (8 bytes shorter, and left with no objects),
    ''' map 3's gains an object and a monster: the written archive is the one built with those
    ''' edits, index scrambled, later segments moved and an empty segment kept empty, and it loads
    ''' again with every edit.</summary>
    <Fact>
    Public Sub Save_WritesEveryEdit_MovesLaterSegments_AndLoadsAgain()
        Dim a As Archive = Archive.Standard()
        ' The empty segment at index 2 shifts the later ones, so segments 0, 1 and 6 are map 1's
        ' DAT and MOB and map 3's MOB.
        a.Names.Insert(2, "EMPTY.BIN")
        a.Segments.Insert(2, {})
        Dim path As String = a.Save()
        Using h As New Harness(path)
            h.SetField("saveFileName", path)
            h.Pick(3)
            h.ClickCell(5)
            ' Clearing monsters on cell 33 drops both records of map 1's block, which is then 8
            ' bytes shorter.
            h.Pick(69 + 16)
            h.ClickCell(33)
            h.Click("btnNext")
            ' On map 3, direction 3 and object slot 1 at cell &H40 (column 0, row 4) give (0, 4,
            ' 1, 3); monster slot 5 at &H41 gives (1, 4, 5, 0).
            CType(h.Member("cbDirection"), ComboBox).SelectedIndex = 3
            h.Pick(52 + 1)
            h.ClickCell(&H40)
            h.Pick(69 + 5)
            h.ClickCell(&H41)
            h.Answer = "OK"
            h.Click("btnSave")
            Assert.Equal({"Holy Crap, it worked!"}, h.Captions)
        End Using
        ' The expected archive is the original rebuilt with the same edits; Bytes recomputes every
        ' offset from the new lengths and scrambles the index, so byte equality checks both.
        a.Segments(0)(10) = 3
        a.Segments(1) = Archive.MobBytes({}, {})
        a.Segments(6) = Archive.MobBytes(Bytes(2, 1, 3, 1, 0, 4, 1, 3), Bytes(4, 3, 2, 0, 1, 4, 5, 0), Bytes(9, 9, 9, 9))
        Assert.Equal(a.Bytes(), File.ReadAllBytes(path))
        Using h As New Harness(path)
            Assert.Equal(3, CInt(h.Map(1).dataRaw(10)))
            Assert.Empty(CType(h.Mob(1).aryMonster, Byte()))
            Assert.Empty(CType(h.Mob(2).aryObject, Byte()))
            Assert.Equal(Bytes(2, 1, 3, 1, 0, 4, 1, 3), CType(h.Mob(3).aryObject, Byte()))
            Assert.Equal(Bytes(4, 3, 2, 0, 1, 4, 5, 0), CType(h.Mob(3).aryMonster, Byte()))
            Assert.True(CBool(h.Map(3).hasObjects(&H40)))
        End Using
    End Sub

    <Fact>
    Public Sub HarmlessMistakes_ChangeNothing()
        Using h As New Harness(Archive.Standard().Save())
            Dim before As Byte() = CType(h.Map(1).dataRaw, Byte()).ToArray()
            h.Answer = "OK"
            ' With no palette button picked, a left click opens one message box and writes
            ' nothing.
            h.ClickCell(5)
            Assert.Equal(1, h.Captions.Count)
            Assert.Equal(before, CType(h.Map(1).dataRaw, Byte()))
        End Using
        Using h As New Harness()
            ' Without a file, the timer closes the load dialog and the form stays locked.
            h.Click("btnLoad")
            Assert.True(CType(h.Member("btnLoad"), Button).Enabled)
            Assert.False(CType(h.Member("TabControl1"), TabControl).Enabled)
            Assert.False(CType(h.Member("btnSave"), Button).Enabled)
            h.Answer = "OK"
            ' A path in a missing folder makes ReadFile show an error box instead of throwing,
            ' leaving Load usable and Save off.
            h.Invoke("ReadFile", IO.Path.Combine(IO.Path.GetTempPath(), "no such folder", "x.sav"))
            Assert.Equal("Error", h.Captions.Last())
            Assert.True(CType(h.Member("btnLoad"), Button).Enabled)
            Assert.False(CType(h.Member("btnSave"), Button).Enabled)
        End Using
    End Sub

    ''' <summary>Rotating 16-bit name hash; the index scramble, rotate and rolling key, both ways;
    ''' the decode and encode bit tables undo each other.</summary>
    <Fact>
    Public Sub NameHash_AndIndexDecodeEncode()
        Using h As New Harness()
            ' Same as Archive.NameHash: 65 rotated left nine bits within 16 gives 33280, plus 66
            ' gives 33346; the last character is not rotated, and an empty name stays 0.
            Assert.Equal(33346US, h.Invoke("NameHash", "AB"))
            Assert.Equal(20145US, h.Invoke("NameHash", "MAZE0001.DAT"))
            Assert.Equal(0US, h.Invoke("NameHash", ""))
            ' The two count bytes stay plain; Archive.Scramble turns plain &H34 at key 172 into
            ' (&H34 − 172) And &HFF = &H88, rotated right two bits to &H22, the 34 here.
            Dim scrambled As Byte() = Bytes(1, 0, 34, 255, 55, 212, 178, 114, 16, 224)
            Dim plain As Byte() = Bytes(1, 0, &H34, &H12, &H56, &H34, &H12, &H78, &H56, 0)
            Dim buffer As Byte() = scrambled.ToArray()
            ' ReadToc decodes the buffer in place and fills tocArray; WriteToc below scrambles it
            ' back.
            h.Invoke("ReadToc", buffer)
            Assert.Equal(plain, buffer)
            Dim entry As Object = CType(h.Member("tocArray"), Array).GetValue(0)
            ' The entry is little-endian: the id from bytes 2–3, a 3-byte offset from 4–6 and the
            ' length from 7–8; byte 9 is padding.
            Assert.Equal({&H1234, &H123456, &H5678}, {CInt(entry.tocFileID), CInt(entry.tocOffset), CInt(entry.tocLength)})
            h.Invoke("WriteToc", buffer)
            Assert.Equal(scrambled, buffer)
            ' A two-bit rotate inside the byte: 1 goes to 4 and back with the flag set, and &H80
            ' wraps to 2.
            Assert.Equal(CByte(4), h.Invoke("TocDecBitShift", CByte(1), False))
            Assert.Equal(CByte(1), h.Invoke("TocDecBitShift", CByte(4), True))
            Assert.Equal(CByte(2), h.Invoke("TocDecBitShift", CByte(&H80), False))
        End Using
    End Sub

End Class
