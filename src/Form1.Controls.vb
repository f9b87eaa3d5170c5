' Builds the map editor's controls at run time and turns button clicks and checkbox changes into
' the current selection and into map bytes. Form1_Load lays out a 16-by-16 grid of map labels,
' then builds the palette buttons into the shared mapBox array and the flag checkboxes into
' FullMapFlags, and finally clicks btnLoad from code. Every palette button is routed to
' ClickBoxes, which decodes the button's name into selectedCategory and selectedValue and shows
' them in tbCategory and tbItem. Every checkbox is routed to RunCheckBoxes, which writes the
' checked states as bits into the selected map's dataRaw unless settingFlags is set. Both handlers
' rely on the fixed index ranges that the builders give mapBox and FullMapFlags.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Basic Functions"

    ''' <summary>
    ''' Handles Enter on most palette buttons and Click on the two resting buttons. The
    ''' five-character name prefix picks the category and the rest of the name is parsed as the
    ''' value, so "btnLH12" gives category 1 and value 12. A name with no known prefix resets the
    ''' selection to -1 and shows "(none)". Category 3 comes from the "btnHH" prefix, which the list
    ''' below leaves out.
    ''' </summary>
    Private Sub ClickBoxes(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim aButton As Button
        aButton = CType(sender, Button)
        Dim buttonID As String = aButton.Name
        selectedCategory = -1
        ' Categories List
        ' 0 = Ground
        ' 1 = Terrain
        ' 2 = Minimap objects
        ' 4 = Resting allowed?
        ' 5 = Objects
        ' 6 = Monster
        If buttonID.StartsWith("btnLL") Then
            selectedCategory = 0
        End If
        If buttonID.StartsWith("btnLH") Then
            selectedCategory = 1
        End If
        If buttonID.StartsWith("btnHL") Then
            selectedCategory = 2
        End If
        If buttonID.StartsWith("btnHH") Then
            selectedCategory = 3
        End If
        If buttonID.StartsWith("btnEx") Then
            selectedCategory = 4
        End If
        If buttonID.StartsWith("btnOb") Then
            selectedCategory = 5
        End If
        If buttonID.StartsWith("btnMn") Then
            selectedCategory = 6
        End If
        If selectedCategory = -1 Then
            tbCategory.Text = "(none)"
            tbItem.Text = "(none)"
            selectedValue = -1
            Exit Sub
        End If
        ' Every known prefix is five characters long, so what remains must be digits or
        ' Convert.ToInt32 throws.
        buttonID = buttonID.Remove(0, 5)
        selectedValue = Convert.ToInt32(buttonID)
        tbCategory.Text = selectedCategory & ": " & TabControl1.SelectedTab.Text
        tbItem.Text = selectedValue
        Select Case selectedCategory
            Case 0 'Ground Level
                ' The button number is an offset into a lookup table in the map's raw bytes; the
                ' byte found there picks the ground menu item, and the first four characters of
                ' that item's text are dropped.
                tbItem.Text &= ": " & contextGround.Items(mapData(selectedMap - 1).dataRaw(IMG_LOOKUP_LL + selectedValue)).Text.Remove(0, 4)
            Case 1
                ' Same lookup as for ground, using the terrain table and the terrain menu.
                tbItem.Text &= ": " & contextTerrain.Items(mapData(selectedMap - 1).dataRaw(IMG_LOOKUP_LH + selectedValue)).Text.Remove(0, 4)
            Case 4
                If selectedValue = 0 Then
                    tbItem.Text = "Allow resting"
                End If
                If selectedValue = 1 Then
                    tbItem.Text = "Restrict resting"
                End If
            Case 5
                ' Index 16 is the last objects button, mapBox(68), labelled "Clear Objects"; its
                ' value becomes 255 and tbItem shows that label.
                If selectedValue = 16 Then
                    selectedValue = 255
                    tbItem.Text = mapBox(68).Text
                Else
                    ' The direction comes from cbDirection, which Form1_Load sets to its first
                    ' item.
                    tbItem.Text &= ": " & aButton.Text & " (" & cbDirection.SelectedItem & ")"
                End If
            Case 6
                ' Index 16 is mapBox(85), "Clear Monsters", handled the same way with value 255.
                If selectedValue = 16 Then
                    selectedValue = 255
                    tbItem.Text = mapBox(85).Text
                Else
                    ' Drops the first three characters of the button's text.
                    tbItem.Text &= ": " & aButton.Text.Remove(0, 3)
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Rewrites all eleven flag bits of the selected map from the checkbox states on any single
    ''' change. Each bit is added or subtracted only when its current state differs from its box, so
    ''' the arithmetic acts as a set or clear and never carries into a neighbouring bit: with byte
    ''' 779 at 5 and box 3 checked, 8 is added giving 13; if box 0 is then cleared, 1 is subtracted
    ''' giving 12.
    ''' </summary>
    Private Sub RunCheckBoxes()
        ' While settingFlags is True, checkbox changes leave the map bytes untouched.
        If settingFlags Then
            Exit Sub
        End If
        ' Boxes 0 to 7 map one-to-one onto bits 0 to 7 of byte 779.
        For i As Integer = 0 To 7
            If FullMapFlags(i).Checked Then
                If BitLookup(mapData(selectedMap - 1).dataRaw(779), i) Then
                    ' do nothing
                Else
                    ' Turn ON!
                    mapData(selectedMap - 1).dataRaw(779) += 2 ^ i
                End If
            Else
                If BitLookup(mapData(selectedMap - 1).dataRaw(779), i) Then
                    ' Turn Off!
                    mapData(selectedMap - 1).dataRaw(779) -= 2 ^ i
                Else
                    ' Doo nothing
                End If
            End If
        Next
        ' Box 10 maps to bit 6 (value 64) of the MAP_OUTDOOR byte instead.
        If FullMapFlags(10).Checked Then
            If BitLookup(mapData(selectedMap - 1).dataRaw(MAP_OUTDOOR), 6) Then
                ' do nothing
            Else
                ' Turn ON!
                mapData(selectedMap - 1).dataRaw(MAP_OUTDOOR) += 64
            End If
        Else
            If BitLookup(mapData(selectedMap - 1).dataRaw(MAP_OUTDOOR), 6) Then
                ' Turn Off!
                mapData(selectedMap - 1).dataRaw(MAP_OUTDOOR) -= 64
            Else
                ' Doo nothing
            End If
        End If

        ' Box 9 maps to bit 7 (value 128) of MAZE_FLAGS, and box 8 below to bit 6 (value 64) of
        ' the same byte.
        If FullMapFlags(9).Checked Then
            If BitLookup(mapData(selectedMap - 1).dataRaw(MAZE_FLAGS), 7) Then
                ' do nothing
            Else
                ' Turn ON!
                mapData(selectedMap - 1).dataRaw(MAZE_FLAGS) += 128
            End If
        Else
            If BitLookup(mapData(selectedMap - 1).dataRaw(MAZE_FLAGS), 7) Then
                ' Turn Off!
                mapData(selectedMap - 1).dataRaw(MAZE_FLAGS) -= 128
            Else
                ' Doo nothing
            End If
        End If

        ' No Etherealizing
        If FullMapFlags(8).Checked Then
            If BitLookup(mapData(selectedMap - 1).dataRaw(MAZE_FLAGS), 6) Then
                ' do nothing
            Else
                ' Turn ON!
                mapData(selectedMap - 1).dataRaw(MAZE_FLAGS) += 64
            End If
        Else
            If BitLookup(mapData(selectedMap - 1).dataRaw(MAZE_FLAGS), 6) Then
                ' Turn Off!
                mapData(selectedMap - 1).dataRaw(MAZE_FLAGS) -= 64
            Else
                ' Doo nothing
            End If
        End If
    End Sub

#End Region

#Region "Build Items"


    ''' <summary>
    ''' Creates one unchecked checkbox per FullMapFlags slot on tpFull, in two columns: boxes 0 to 5
    ''' stack 28 pixels apart from y 3, then the column moves right by 128 and restarts at the top.
    ''' The captions are set by index and must stay matched to the bits RunCheckBoxes writes; the
    ''' array needs at least eleven slots for them.
    ''' </summary>
    Private Sub BuildCheckBoxes()
        Dim cbSize As New Size(125, 25)
        Dim tX As Integer = 3
        Dim tY As Integer = 3

        'cbFullMapFlags
        For i As Integer = 0 To FullMapFlags.Length - 1
            FullMapFlags(i) = New CheckBox
            With FullMapFlags(i)
                .Name = "fmf" & i
                .Checked = False
                .AutoSize = False
                .Size = cbSize
                .Left = tX
                .Top = tY
            End With
            Me.tpFull.Controls.Add(FullMapFlags(i))
            ' RunCheckBoxes takes no parameters; relaxed delegate conversion lets it handle
            ' CheckedChanged anyway.
            AddHandler FullMapFlags(i).CheckedChanged, AddressOf RunCheckBoxes
            tY += 28
            If i = 5 Then
                tY = 3
                tX += 128
            End If
        Next
        FullMapFlags(0).Text = "No Town Portal"
        FullMapFlags(1).Text = "No Super Shelter"
        FullMapFlags(2).Text = "No Time Distortion"
        FullMapFlags(3).Text = "No Lloyd's Beacon"
        FullMapFlags(4).Text = "No Teleport"
        FullMapFlags(5).Text = "-- I dunno --"
        FullMapFlags(6).Text = "*No Resting!*"
        FullMapFlags(7).Text = "*No Saving!*"
        FullMapFlags(8).Text = "No Etherelizing"
        FullMapFlags(9).Text = "-- I dunno --"
        FullMapFlags(10).Text = "Is Dark!"
    End Sub

    ''' <summary>
    ''' Fills mapBox with fixed index ranges that ClickBoxes relies on: 0-15 ground, 16-31 terrain,
    ''' 32-49 minimap objects, 50-51 resting, 52-68 objects and 69-85 monsters.
    ''' </summary>
    Private Sub BuildButtons()
        Dim tX As Integer = 6
        Dim tY As Integer = 6
        Dim bSize As Size
        tX = 6
        tY = 6
        bSize.Width = 65
        bSize.Height = 45
        'btnLL*
        For i As UInteger = 0 To &H10 - 1
            mapBox(i) = New Button
            With mapBox(i)
                .Name = "btnLL" & i
                .Text = Convert.ToString(i).PadLeft(2, "0")
                .Size = bSize
                .Left = tX
                .Top = tY
                .TextAlign = btnInspector.TextAlign
                .ImageAlign = btnInspector.ImageAlign
                .ContextMenuStrip = contextGround
            End With
            tpLL.Controls.Add(mapBox(i))
            AddHandler mapBox(i).Enter, AddressOf ClickBoxes
            tX += 71
            ' X steps through 6, 77, 148 and 219; the next step reaches 290 and wraps, so four
            ' buttons fit a row and the sixteen form a 4-by-4 grid, with the label placed at x 290
            ' beside it.
            If tX > 219 Then
                tX = 6
                tY += 51
            End If
        Next
        lblGround.Left = 290
        lblGround.Top = 6

        'btnLH*
        tX = 6
        tY = 6
        bSize.Width = 65
        bSize.Height = 45
        For i As UInteger = 0 To &H10 - 1
            mapBox(i + 16) = New Button
            With mapBox(i + 16)
                .Name = "btnLH" & i
                .Text = Convert.ToString(i).PadLeft(2, "0")
                .Size = bSize
                .Left = tX
                .Top = tY
                .TextAlign = btnInspector.TextAlign
                .ImageAlign = btnInspector.ImageAlign
                .ContextMenuStrip = contextTerrain
            End With
            tpLH.Controls.Add(mapBox(i + 16))
            AddHandler mapBox(i + 16).Enter, AddressOf ClickBoxes
            tX += 71
            If tX > 219 Then
                tX = 6
                tY += 51
            End If
        Next
        lblTerrain.Left = 290
        lblTerrain.Top = 6

        'btnHL*
        tX = 6
        tY = 6
        bSize.Width = 65
        bSize.Height = 45
        ' Eighteen buttons; the limit of 300 allows five per row, so the rows hold 5, 5, 5 and 3.
        ' Their images come from pics, which LoadPics must fill first.
        For i As UInteger = 0 To &H12 - 1
            mapBox(i + 32) = New Button
            With mapBox(i + 32)
                .Name = "btnHL" & i
                .Text = Convert.ToString(i).PadLeft(2, "0")
                .Size = bSize
                .Left = tX
                .Top = tY
                .TextAlign = btnInspector.TextAlign
                .ImageAlign = btnInspector.ImageAlign
                .Image = pics(i + 32)
            End With
            tpHL.Controls.Add(mapBox(i + 32))
            AddHandler mapBox(i + 32).Enter, AddressOf ClickBoxes
            tX += 71
            If tX > 300 Then
                tX = 6
                tY += 51
            End If
        Next

        'btnEx*
        tY = 19
        tX = 87
        ' "Yes" is placed at x 87 and "No" at x 6. These two use Click rather than Enter.
        For i As UInteger = 0 To 1
            mapBox(i + 50) = New Button
            With mapBox(i + 50)
                .Name = "btnEx" & i
                .Size = bSize
                .Left = tX
                .Top = tY
                .TextAlign = btnInspector.TextAlign
                .ImageAlign = btnInspector.ImageAlign
            End With
            tX -= 81
            gbResting.Controls.Add(mapBox(i + 50))
            AddHandler mapBox(i + 50).Click, AddressOf ClickBoxes
        Next
        mapBox(50).Text = "Yes"
        mapBox(51).Text = "No"

        'btnOb*
        tX = 6
        tY = 6
        bSize.Width = btnTemplate2.Width
        bSize.Height = btnTemplate2.Height
        ' Seventeen buttons, numbered 0 to 16. With step s equal to the width plus 6, x after k
        ' buttons is 6 + k·s, which first exceeds 6·s at k = 6, so six fit a row: rows of 6, 6 and
        ' 5. The loop ends without wrapping, leaving tY on the last row.
        For i As UInteger = 0 To &H12 - 2
            mapBox(i + 52) = New Button
            With mapBox(i + 52)
                .Name = "btnOb" & i
                .Text = Convert.ToString(i).PadLeft(2, "0")
                .Size = bSize
                .Left = tX
                .Top = tY
                .TextAlign = btnInspector.TextAlign
                .ContextMenuStrip = contextObjects
            End With
            tpObjects.Controls.Add(mapBox(i + 52))
            AddHandler mapBox(i + 52).Enter, AddressOf ClickBoxes
            tX += bSize.Width + 6
            If tX > (bSize.Width + 6) * 6 Then
                tX = 6
                tY += bSize.Height + 6
            End If
        Next
        mapBox(68).Text = "Clear Objects"
        ' The last button moves one slot right, and cbDirection takes the slot it left, just after
        ' mapBox(67).
        mapBox(68).Left += bSize.Width + 6
        mapBox(68).ContextMenuStrip = Nothing
        cbDirection.Top = mapBox(68).Top
        cbDirection.Left = mapBox(67).Left + bSize.Width + 6
        ' The grid starts one row below the last button row and takes the remaining height,
        ' measured from tpMonster.
        dgObjects.Top = tY + 6 + bSize.Height
        dgObjects.Height = tpMonster.Height - tY - 6 - bSize.Height

        'btnMn
        tX = 6
        tY = 6
        bSize.Width = btnTemplate2.Width
        bSize.Height = btnTemplate2.Height
        ' Same seventeen-button layout as the objects tab, ending on the last row.
        For i As UInteger = 0 To &H12 - 2
            mapBox(i + 69) = New Button
            With mapBox(i + 69)
                .Name = "btnMn" & i
                .Text = Convert.ToString(i).PadLeft(2, "0")
                .Size = bSize
                .Left = tX
                .Top = tY
                .TextAlign = btnInspector.TextAlign
                .ContextMenuStrip = contextMonsters
            End With
            tpMonster.Controls.Add(mapBox(i + 69))
            AddHandler mapBox(i + 69).Enter, AddressOf ClickBoxes
            tX += bSize.Width + 6
            If tX > (bSize.Width + 6) * 6 Then
                tX = 6
                tY += bSize.Height + 6
            End If
        Next
        mapBox(85).Text = "Clear Monsters"
        ' The clear button moves one slot right, as on the objects tab.
        mapBox(85).Left += bSize.Width + 6
        mapBox(85).ContextMenuStrip = Nothing
        ' The monster grid is placed below the last button row in the same way.
        dgMonsters.Top = tY + 6 + bSize.Height
        dgMonsters.Height = tpMonster.Height - tY - 6 - bSize.Height
    End Sub


    ''' <summary>
    ''' Rows of labels are built from the bottom up: tY starts at 288 and drops by 18 at each
    ''' multiple of 16, so labels 0-15 sit at y 270 and labels 240-255 at y 0. Within a row tX
    ''' resets to -20 and gains 22 per label, giving x 2 to 332.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Create the mapLabels
        Dim tY As Integer = 18 * 16
        Dim tX As Integer = 0
        For i As UInteger = 0 To 255
            If i Mod &H10 = 0 Then
                tY -= 18
                tX = -20
            End If
            tX += 22
            mapLabel(i) = New Label
            With mapLabel(i)
                .Name = "mapL" & i
                .Width = 22
                .Height = 18
                .Left = tX
                .Top = tY
                .BorderStyle = BorderStyle.None
                .Font = lblTemplate.Font
                .ImageAlign = ContentAlignment.MiddleCenter
                .BackColor = BackColor
            End With
            Me.Controls.Add(mapLabel(i))
            mapLabel(i).Visible = True
            AddHandler mapLabel(i).Click, AddressOf ClickMap
        Next
        cbDirection.SelectedIndex = 0
        ' LoadPics runs before BuildButtons because the minimap buttons take their images from
        ' pics. The three lists exist before btnLoad is clicked from code.
        LoadPics()
        BuildButtons()
        BuildCheckBoxes()
        mazeLength = New ArrayList
        mazeOffset = New ArrayList
        mazeFileID = New ArrayList
        LockForm()
        btnLoad.PerformClick()
    End Sub

    ''' <summary>
    ''' Fills the monster and object menus from the Dark or Clouds name arrays, chosen by
    ''' IsDarkSide. Items are appended in array order after any already present, and each item's
    ''' name carries its array index after "tsmiM" or "tsmiO".
    ''' </summary>
    Private Sub LoadContextMenu()
        'conMonster
        If IsDarkSide Then
            For i As UInteger = 0 To monNameDark.Length - 1
                Dim aItem As New ToolStripMenuItem
                aItem.Text = monNameDark(i)
                aItem.Name = "tsmiM" & i
                contextMonsters.Items.Add(aItem)
            Next

            For i As UInteger = 0 To objNameDark.Length - 1
                Dim aItem As New ToolStripMenuItem
                aItem.Text = objNameDark(i)
                aItem.Name = "tsmiO" & i
                contextObjects.Items.Add(aItem)
            Next
        Else
            For i As UInteger = 0 To monNameClouds.Length - 1
                Dim aItem As New ToolStripMenuItem
                aItem.Text = monNameClouds(i)
                aItem.Name = "tsmiM" & i
                contextMonsters.Items.Add(aItem)
            Next

            For i As UInteger = 0 To objNameClouds.Length - 1
                Dim aItem As New ToolStripMenuItem
                aItem.Text = objNameClouds(i)
                aItem.Name = "tsmiO" & i
                contextObjects.Items.Add(aItem)
            Next
        End If
    End Sub

#End Region

End Class
