' Fills fixed lookup tables of pictures and monster and object names, and turns maze entries
' stored in the byte buffer dataArray into per-map cell arrays. BuildOffsets makes maze file names
' in sequence, hashes them with NameHash and matches them against tocArray, collecting each found
' file's length, offset and hash in the parallel lists mazeLength, mazeOffset and mazeFileID.
' PopulateMaps reads those lists, so it must run after BuildOffsets and after dataArray is filled.
' It copies each maze's bytes, splits the first 768 into per-cell bytes and nibbles with
' SplitByte, sets two flags from one header byte, and calls OverlayImage for each cell of outdoor
' maps.
Imports System.Math

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Dark Side      0 - 94
    'Clouds of Xeen 0 - 89

    ''' <summary>
    ''' Fills fixed slots: pics 0 to 49, Dark Side monsters 0 to 94, Clouds monsters 0 to 89, Dark
    ''' Side objects 0 to 67 and Clouds objects 0 to 120. The fields are declared with these
    ''' bounds.
    ''' </summary>
    Private Sub LoadPics()
        ' Slot n takes the resource whose name ends in n written with two digits, so L07 lands in
        ' pics(7). A further picture needs both a new resource and a larger pics bound, or this
        ' block throws IndexOutOfRangeException.
        pics(0) = My.Resources.L00
        pics(1) = My.Resources.L01
        pics(2) = My.Resources.L02
        pics(3) = My.Resources.L03
        pics(4) = My.Resources.L04
        pics(5) = My.Resources.L05
        pics(6) = My.Resources.L06
        pics(7) = My.Resources.L07
        pics(8) = My.Resources.L08
        pics(9) = My.Resources.L09
        pics(10) = My.Resources.L10
        pics(11) = My.Resources.L11
        pics(12) = My.Resources.L12
        pics(13) = My.Resources.L13
        pics(14) = My.Resources.L14
        pics(15) = My.Resources.L15
        pics(16) = My.Resources.L16
        pics(17) = My.Resources.L17
        pics(18) = My.Resources.L18
        pics(19) = My.Resources.L19
        pics(20) = My.Resources.L20
        pics(21) = My.Resources.L21
        pics(22) = My.Resources.L22
        pics(23) = My.Resources.L23
        pics(24) = My.Resources.L24
        pics(25) = My.Resources.L25
        pics(26) = My.Resources.L26
        pics(27) = My.Resources.L27
        pics(28) = My.Resources.L28
        pics(29) = My.Resources.L29
        pics(30) = My.Resources.L30
        pics(31) = My.Resources.L31
        pics(32) = My.Resources.L32
        pics(33) = My.Resources.L33
        pics(34) = My.Resources.L34
        pics(35) = My.Resources.L35
        pics(36) = My.Resources.L36
        pics(37) = My.Resources.L37
        pics(38) = My.Resources.L38
        pics(39) = My.Resources.L39
        pics(40) = My.Resources.L40
        pics(41) = My.Resources.L41
        pics(42) = My.Resources.L42
        pics(43) = My.Resources.L43
        pics(44) = My.Resources.L44
        pics(45) = My.Resources.L45
        pics(46) = My.Resources.L46
        pics(47) = My.Resources.L47
        pics(48) = My.Resources.L48
        pics(49) = My.Resources.L49

        ' Slot 0 holds a warning text, not a name. The Dark and Clouds monster tables do not line
        ' up by index: Goblin is 23 here but 5 in monNameClouds. Any lookup has to use the table
        ' that matches the data being decoded.
        monNameDark(0) = "(DO NOT USE)"
        monNameDark(1) = "Whirlwind"
        monNameDark(2) = "Annihilator"
        monNameDark(3) = "Autobot"
        monNameDark(4) = "Sewer Stalker"
        monNameDark(5) = "Armadillo"
        monNameDark(6) = "Barbarian"
        monNameDark(7) = "Electrapede"
        monNameDark(8) = "Cleric of Mok"
        monNameDark(9) = "Mok Heretic"
        monNameDark(10) = "Mantis Ant"
        monNameDark(11) = "Cloud Dragon"
        monNameDark(12) = "Phase Dragon"
        monNameDark(13) = "Green Dragon"
        monNameDark(14) = "Energy Dragon"
        monNameDark(15) = "Dragon Mummy"
        monNameDark(16) = "Scraps"
        monNameDark(17) = "Earth Blaster"
        monNameDark(18) = "Beholder Bat"
        monNameDark(19) = "Fire Blower"
        monNameDark(20) = "Hell Hornet"
        monNameDark(21) = "Gargoyle"
        monNameDark(22) = "Giant"
        monNameDark(23) = "Goblin"
        monNameDark(24) = "Onyx Golem"
        monNameDark(25) = "Gremlin"
        monNameDark(26) = "Gremlin Guard"
        monNameDark(27) = "Griffin"
        monNameDark(28) = "Gamma Gazer"
        monNameDark(29) = "Iguanasaurus"
        monNameDark(30) = "Slayer Knight"
        monNameDark(31) = "Death Knight"
        monNameDark(32) = "Lava Dweller"
        monNameDark(33) = "Lava Roach"
        monNameDark(34) = "Power Lich"
        monNameDark(35) = "Mystic Mage"
        monNameDark(36) = "Magic Mage"
        monNameDark(37) = "Minotaur"
        monNameDark(38) = "Gorgon"
        monNameDark(39) = "Higher Mummy"
        monNameDark(40) = "Orc Guard"
        monNameDark(41) = "Octopod"
        monNameDark(42) = "Ogre"
        monNameDark(43) = "Orc Shaman"
        monNameDark(44) = "Sabertooth"
        monNameDark(45) = "Sand Flower"
        monNameDark(46) = "Killer Cobra"
        monNameDark(47) = "Sewer Rat"
        monNameDark(48) = "Sewer Slug"
        monNameDark(49) = "Skeletal Lich"
        monNameDark(50) = "Enchantress"
        monNameDark(51) = "Sorceress"
        monNameDark(52) = "Arachnoid"
        monNameDark(53) = "Medusa Sprite"
        monNameDark(54) = "Rogue"
        monNameDark(55) = "Thief"
        monNameDark(56) = "Troll Grunt"
        monNameDark(57) = "Vampire"
        monNameDark(58) = "Vampire Lord"
        monNameDark(59) = "Vulture Roc"
        monNameDark(60) = "Sewer Hag"
        monNameDark(61) = "Tidal Terror"
        monNameDark(62) = "Witch"
        monNameDark(63) = "Coven Leader"
        monNameDark(64) = "Master Wizard"
        monNameDark(65) = "Wizard"
        monNameDark(66) = "Dark Wolf"
        monNameDark(67) = "Screamer"
        monNameDark(68) = "Cult Leader"
        monNameDark(69) = "Mega Dragon"
        monNameDark(70) = "Gettlewaithe"
        monNameDark(71) = "Doom Knight"
        monNameDark(72) = "Sandro"
        monNameDark(73) = "Mega Mage"
        monNameDark(74) = "Orc Elite"
        monNameDark(75) = "Shaalth"
        monNameDark(76) = "Rooka"
        monNameDark(77) = "Morgana"
        monNameDark(78) = "Master Thief"
        monNameDark(79) = "Royal Vampire"
        monNameDark(80) = "Ct. Blackfang"
        monNameDark(81) = "Troll Guard"
        monNameDark(82) = "Troll Chief"
        monNameDark(83) = "Hobstadt"
        monNameDark(84) = "Graalg"
        monNameDark(85) = "Vampire King"
        monNameDark(86) = "Valio"
        monNameDark(87) = "Sky Golem"
        monNameDark(88) = "Gurodel"
        monNameDark(89) = "Yog"
        monNameDark(90) = "Sharla"
        monNameDark(91) = "Ghost Mummy"
        monNameDark(92) = "Phase Mummy"
        monNameDark(93) = "Xenoc"
        monNameDark(94) = "Barkman"

        ' Unlike monNameDark, slot 0 here is a real name, and this table ends at 89 rather than
        ' 94.
        monNameClouds(0) = "Slime"
        monNameClouds(1) = "Giant Bat"
        monNameClouds(2) = "Doom Bug"
        monNameClouds(3) = "Giant Snake"
        monNameClouds(4) = "Giant Spider"
        monNameClouds(5) = "Goblin"
        monNameClouds(6) = "Orc"
        monNameClouds(7) = "Mad Dwarf"
        monNameClouds(8) = "Skeleton"
        monNameClouds(9) = "Zombie"
        monNameClouds(10) = "Mad Fool"
        monNameClouds(11) = "Tiger Mole"
        monNameClouds(12) = "Insane Begger"
        monNameClouds(13) = "Giant Toad"
        monNameClouds(14) = "Wicked Witch"
        monNameClouds(15) = "Insect Swarm"
        monNameClouds(16) = "Bat Queen"
        monNameClouds(17) = "Cleric of Yak"
        monNameClouds(18) = "Robber"
        monNameClouds(19) = "Giant Scorpion"
        monNameClouds(20) = "Harpy"
        monNameClouds(21) = "Guardian"
        monNameClouds(22) = "Killer Sprite"
        monNameClouds(23) = "Stingers"
        monNameClouds(24) = "Ninja"
        monNameClouds(25) = "Yak Priest"
        monNameClouds(26) = "Flying Feet"
        monNameClouds(27) = "Ghoul"
        monNameClouds(28) = "Water Golem"
        monNameClouds(29) = "Jouster"
        monNameClouds(30) = "Snake Man"
        monNameClouds(31) = "Sorceress"
        monNameClouds(32) = "Ogre"
        monNameClouds(33) = "Tomb Guard"
        monNameClouds(34) = "Swamp Thing"
        monNameClouds(35) = "Evil Ranger"
        monNameClouds(36) = "Snow Beast"
        monNameClouds(37) = "Sand Golem"
        monNameClouds(38) = "Yang Knight"
        monNameClouds(39) = "Werewolf"
        monNameClouds(40) = "Mummy"
        monNameClouds(41) = "Yak Lich"
        monNameClouds(42) = "Wizard"
        monNameClouds(43) = "Evil Archer"
        monNameClouds(44) = "Wood Golem"
        monNameClouds(45) = "Barbarian"
        monNameClouds(46) = "Castle Guard"
        monNameClouds(47) = "Gargoyle"
        monNameClouds(48) = "Gnome Vampire"
        monNameClouds(49) = "Carnage Hand"
        monNameClouds(50) = "Sorcerer"
        monNameClouds(51) = "Tomb Terror"
        monNameClouds(52) = "Earth Golem"
        monNameClouds(53) = "Ice Troll"
        monNameClouds(54) = "Guardian Asp"
        monNameClouds(55) = "Stone Golem"
        monNameClouds(56) = "Sand Worm"
        monNameClouds(57) = "Cyclops"
        monNameClouds(58) = "Iron Golem"
        monNameClouds(59) = "Water Dragon"
        monNameClouds(60) = "Cloud Golem"
        monNameClouds(61) = "Acid Dragon"
        monNameClouds(62) = "Xeen's Guard"
        monNameClouds(63) = "Darzog Clone"
        monNameClouds(64) = "Demon"
        monNameClouds(65) = "Lava Golem"
        monNameClouds(66) = "Roc"
        monNameClouds(67) = "Diamond Golem"
        monNameClouds(68) = "Fire Dragon"
        monNameClouds(69) = "Frost Dragon"
        monNameClouds(70) = "Devil"
        monNameClouds(71) = "Great Hydra"
        monNameClouds(72) = "Dragon King"
        monNameClouds(73) = "Breeder Slime"
        monNameClouds(74) = "Clan Sargent"
        monNameClouds(75) = "Clan King"
        monNameClouds(76) = "Head Witch"
        monNameClouds(77) = "Spirit Bones"
        monNameClouds(78) = "Polter-Fool"
        monNameClouds(79) = "Ghost Rider"
        monNameClouds(80) = "Robber Boss"
        monNameClouds(81) = "Harpy Queen"
        monNameClouds(82) = "Captain Yang"
        monNameClouds(83) = "Yak Master"
        monNameClouds(84) = "King's Guard"
        monNameClouds(85) = "Cult Leader"
        monNameClouds(86) = "Count Draco"
        monNameClouds(87) = "Darzog"
        monNameClouds(88) = "Xeen's Pet"
        monNameClouds(89) = "Lord Xeen"

        ' Slots 0, 23 and 52 hold "[??]" because no name is known for them. Names also repeat: 44
        ' and 58 are both "Rock". The index identifies an object, and the text alone does not.
        objNameDark(0) = "[??]"
        objNameDark(1) = "Table"
        objNameDark(2) = "Barrel (closed)"
        objNameDark(3) = "Barrel (open)"
        objNameDark(4) = "Stone bench"
        objNameDark(5) = "Boat"
        objNameDark(6) = "Bones"
        objNameDark(7) = "Message Bottle"
        objNameDark(8) = "Pot"
        objNameDark(9) = "Cage (person)"
        objNameDark(10) = "Cage (empty)"
        objNameDark(11) = "Campfire"
        objNameDark(12) = "Castle"
        objNameDark(13) = "Cave (clouds)"
        objNameDark(14) = "Skull Lamp"
        objNameDark(15) = "Chest (closed)"
        objNameDark(16) = "Chest (open)"
        objNameDark(17) = "Webs"
        objNameDark(18) = "Box (closed)"
        objNameDark(19) = "Box (open)"
        objNameDark(20) = "Desk"
        objNameDark(21) = "Dungeon"
        objNameDark(22) = "Grate"
        objNameDark(23) = "[??]"
        objNameDark(24) = "Fort"
        objNameDark(25) = "Pool"
        objNameDark(26) = "Monkey Fountain (jewel)"
        objNameDark(27) = "Monkey Fountain"
        objNameDark(28) = "Hut"
        objNameDark(29) = "Stone Man"
        objNameDark(30) = "Cave (darkside)"
        objNameDark(31) = "Big Melons"
        objNameDark(32) = "Bed (royalty)"
        objNameDark(33) = "Bed (peasant)"
        objNameDark(34) = "Pyramid"
        objNameDark(35) = "Garbage"
        objNameDark(36) = "Scarecrow"
        objNameDark(37) = "Shrine"
        objNameDark(38) = "Sign"
        objNameDark(39) = "Spaceship"
        objNameDark(40) = "Statue"
        objNameDark(41) = "Coffin closed)"
        objNameDark(42) = "Coffin (open)"
        objNameDark(43) = "Sundial"
        objNameDark(44) = "Rock"
        objNameDark(45) = "Tent"
        objNameDark(46) = "Stone Chair"
        objNameDark(47) = "Tower"
        objNameDark(48) = "Town"
        objNameDark(49) = "Gold pile"
        objNameDark(50) = "Tree house"
        objNameDark(51) = "Trees (indoor)"
        objNameDark(52) = "[??]"
        objNameDark(53) = "Wagon"
        objNameDark(54) = "Well"
        objNameDark(55) = "Wild Water"
        objNameDark(56) = "Woodpile"
        objNameDark(57) = "Chest (empty)"
        objNameDark(58) = "Rock"
        objNameDark(59) = "Genie Lamp"
        objNameDark(60) = "Ceiling Trap"
        objNameDark(61) = "Hole"
        objNameDark(62) = "Floor Trap 1"
        objNameDark(63) = "Floor Trap 2"
        objNameDark(64) = "Staff Handle"
        objNameDark(65) = "Pyramid (broke)"
        objNameDark(66) = "Stone Alter"
        objNameDark(67) = "Great Pyramid"

        ' This table is longer than objNameDark (0 to 120) and repeats names: 41 and 102 are
        ' "Pool", 37 and 117 "Statue", 69 and 89 "Floor Trap 2", and 95 and 120 "Box (open)". A
        ' name cannot be turned back into a unique index.
        objNameClouds(0) = "Bed (royalty)"
        objNameClouds(1) = "Table"
        objNameClouds(2) = "Bench (wood)"
        objNameClouds(3) = "Bed (peasant)"
        objNameClouds(4) = "Display Case"
        objNameClouds(5) = "Desk"
        objNameClouds(6) = "Box (closed)"
        objNameClouds(7) = "Garbage"
        objNameClouds(8) = "Mirror"
        objNameClouds(9) = "Tent"
        objNameClouds(10) = "Tree (indoor)"
        objNameClouds(11) = "Desk 2"
        objNameClouds(12) = "Wishing Well"
        objNameClouds(13) = "Coffin"
        objNameClouds(14) = "Gravestone"
        objNameClouds(15) = "Sundial"
        objNameClouds(16) = "Chest (closed)"
        objNameClouds(17) = "Pedestal"
        objNameClouds(18) = "Pedestal (gems)"
        objNameClouds(19) = "Bed (straw)"
        objNameClouds(20) = "Dressing Room"
        objNameClouds(21) = "Pedestal (red)"
        objNameClouds(22) = "Pedestal (blue)"
        objNameClouds(23) = "Gong"
        objNameClouds(24) = "Orb"
        objNameClouds(25) = "Bottle (broken)"
        objNameClouds(26) = "Bones"
        objNameClouds(27) = "Rubble"
        objNameClouds(28) = "Barrel"
        objNameClouds(29) = "[??]"
        objNameClouds(30) = "Web"
        objNameClouds(31) = "Throne (small)"
        objNameClouds(32) = "Cauldron"
        objNameClouds(33) = "Laundry (dirty)"
        objNameClouds(34) = "Cage"
        objNameClouds(35) = "Cage (empty)"
        objNameClouds(36) = "Crystal"
        objNameClouds(37) = "Statue"
        objNameClouds(38) = "Hand-Sword"
        objNameClouds(39) = "[??]" 'possibly fill box
        objNameClouds(40) = "Table (glowing)"
        objNameClouds(41) = "Pool"
        objNameClouds(42) = "Hole"
        objNameClouds(43) = "[??]" 'possibly fill container
        objNameClouds(44) = "Woodpile"
        objNameClouds(45) = "Chair"
        objNameClouds(46) = "Pedestal (sword)"
        objNameClouds(47) = "Stool"
        objNameClouds(48) = "[??]" 'possibly small pyramid?
        objNameClouds(49) = "Mannequin"
        objNameClouds(50) = "[??]"
        objNameClouds(51) = "Wagon"
        objNameClouds(52) = "Hut"
        objNameClouds(53) = "Box"
        objNameClouds(54) = "Sign"
        objNameClouds(55) = "Whirlpool"
        objNameClouds(56) = "Ceiling Candle"
        objNameClouds(57) = "Stocks"
        objNameClouds(58) = "Iron Maiden"
        objNameClouds(59) = "[??]" 'torture tool?
        objNameClouds(60) = "[??]" 'torture tool?
        objNameClouds(61) = "Pail"
        objNameClouds(62) = "Chest (open)"
        objNameClouds(63) = "Guillotine"
        objNameClouds(64) = "Swinging Axe"
        objNameClouds(65) = "Coffin (stone)"
        objNameClouds(66) = "Floor Glimmer"
        objNameClouds(67) = "Floor Trap 1"
        objNameClouds(68) = "Pedestal (map)"
        objNameClouds(69) = "Floor Trap 2"
        objNameClouds(70) = "[??]"
        objNameClouds(71) = "Ceiling Trap"
        objNameClouds(72) = "Cork"
        objNameClouds(73) = "Floor Box"
        objNameClouds(74) = "[??]"
        objNameClouds(75) = "[??]"
        objNameClouds(76) = "Hand-Shield"
        objNameClouds(77) = "[??]"
        objNameClouds(78) = "Hand-Bow"
        objNameClouds(79) = "Drum"
        objNameClouds(80) = "Box (stone)"
        objNameClouds(81) = "Stone (glowing)"
        objNameClouds(82) = "Grate"
        objNameClouds(83) = "Hold-Ladder"
        objNameClouds(84) = "Table 2"
        objNameClouds(85) = "Castle"
        objNameClouds(86) = "[??]"
        objNameClouds(87) = "Fence (electric)"
        objNameClouds(88) = "Fence (cold)"
        objNameClouds(89) = "Floor Trap 2"
        objNameClouds(90) = "Candle (snake)"
        objNameClouds(91) = "Gold pile"
        objNameClouds(92) = "Water Puddle"
        objNameClouds(93) = "Pedestal (green book)"
        objNameClouds(94) = "Cup (face)"
        objNameClouds(95) = "Box (open)"
        objNameClouds(96) = "Bubbles"
        objNameClouds(97) = "[??]"
        objNameClouds(98) = "[??]"
        objNameClouds(99) = "[??]"
        objNameClouds(100) = "Mine"
        objNameClouds(101) = "Satellite Dish"
        objNameClouds(102) = "Pool"
        objNameClouds(103) = "Shrine"
        objNameClouds(104) = "Bonfire"
        objNameClouds(105) = "Pyramid"
        objNameClouds(106) = "Town"
        objNameClouds(107) = "Dungeon"
        objNameClouds(108) = "[??]"
        objNameClouds(109) = "Message Bottle"
        objNameClouds(110) = "Scepter"
        objNameClouds(111) = "Weed"
        objNameClouds(112) = "Stonehenge"
        objNameClouds(113) = "Tower"
        objNameClouds(114) = "Lion-Girl"
        objNameClouds(115) = "Coffin (wood/open)"
        objNameClouds(116) = "Coffin (stone/open)"
        objNameClouds(117) = "Statue"
        objNameClouds(118) = "Castle (broke)"
        objNameClouds(119) = "Hatch (open)"
        objNameClouds(120) = "Box (open)"

    End Sub

    ''' <summary>
    ''' mapData gets one entry per maze found by BuildOffsets, in the same order, so mapData(i)
    ''' decodes the entry at mazeOffset(i) with length mazeLength(i).
    ''' </summary>
    Private Sub PopulateMaps()
        Dim i As UInteger
        Dim ii As UInteger
        ' ReDim without Preserve replaces any earlier mapData, so a second call rebuilds every map
        ' from dataArray.
        ReDim mapData(mazeOffset.Count - 1)
        For i = 0 To mazeOffset.Count - 1
            ' dataRaw is sized to the whole maze entry. The per-cell arrays below are fixed at 256
            ' slots whatever that length is.
            ReDim mapData(i).dataRaw(mazeLength(i) - 1)
            ' image, hasMonsters and hasObjects are allocated here with 256 slots each but are not
            ' given values in this method.
            ReDim mapData(i).dataExt(255)
            ReDim mapData(i).dataHigh(255)
            ReDim mapData(i).dataLow(255)
            ReDim mapData(i).extH(255)
            ReDim mapData(i).extL(255)
            ReDim mapData(i).splitHH(255)
            ReDim mapData(i).splitHL(255)
            ReDim mapData(i).splitLH(255)
            ReDim mapData(i).splitLL(255)
            ReDim mapData(i).image(255)
            ReDim mapData(i).hasMonsters(255)
            ReDim mapData(i).hasObjects(255)
            ' This copies the maze's bytes out of dataArray starting at its offset. For example,
            ' an offset of 5000 and a length of 800 copy dataArray(5000) through dataArray(5799)
            ' into dataRaw(0) to dataRaw(799).
            For ii = 0 To mazeLength(i) - 1
                mapData(i).dataRaw(ii) = dataArray(ii + mazeOffset(i))
            Next
            ' Cell ii reads bytes 2*ii, 2*ii+1 and 512+ii. The highest index used is 767, so every
            ' maze entry must be at least 768 bytes long or this loop runs past the end of
            ' dataRaw.
            For ii = 0 To 255
                ' The first 512 bytes are taken as 256 two-byte pairs, with the low byte first.
                ' Cell 3, for example, takes dataLow from dataRaw(6) and dataHigh from dataRaw(7).
                mapData(i).dataLow(ii) = mapData(i).dataRaw(ii * 2)
                mapData(i).dataHigh(ii) = mapData(i).dataRaw(ii * 2 + 1)
                ' The next 256 bytes, 512 to 767, give one extension byte per cell. Cell 3 reads
                ' dataRaw(515).
                mapData(i).dataExt(ii) = mapData(i).dataRaw(512 + ii)
                ' Each byte is kept whole and also split into two nibbles of 0 to 15. The low byte
                ' fills splitLL and splitLH, the high byte fills splitHL and splitHH, and the
                ' extension byte fills extL and extH. Note that SplitByte takes low before high,
                ' so the argument order differs from the field names' HL/HH order.
                SplitByte(mapData(i).dataLow(ii), mapData(i).splitLL(ii), mapData(i).splitLH(ii))
                SplitByte(mapData(i).dataHigh(ii), mapData(i).splitHL(ii), mapData(i).splitHH(ii))
                SplitByte(mapData(i).dataExt(ii), mapData(i).extL(ii), mapData(i).extH(ii))
            Next

            ' MAP_OUTDOOR indexes dataRaw directly, so that header byte must lie within this
            ' maze's length. Bit position 7 of that byte sets outdoor.
            If BitLookup(mapData(i).dataRaw(MAP_OUTDOOR), 7) Then
                mapData(i).outdoor = True
            Else
                mapData(i).outdoor = False
            End If

            ' Bit position 6 of the same byte sets darkNScary, independently of bit 7.
            If BitLookup(mapData(i).dataRaw(MAP_OUTDOOR), 6) Then
                mapData(i).darkNScary = True
            Else
                mapData(i).darkNScary = False
            End If

            ' The overlay step runs only for outdoor maps. It runs after this map's bytes, nibbles
            ' and flags are all filled in, and before the next maze is read.
            If mapData(i).outdoor Then
                For ii = 0 To 255
                    ' The map argument is i + 1 rather than i. Because BuildOffsets starts
                    ' numbering at 1, mapData(0) comes from maze file number 1, and i + 1 equals
                    ' the number in that file's name.
                    OverlayImage(i + 1, ii)
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Splits a byte into its lower and upper four bits, returned through the two ByRef arguments.
    ''' The result always matches input And 15 and input &gt;&gt; 4.
    ''' </summary>
    Private Sub SplitByte(ByVal input As Byte, ByRef low As Byte, ByRef high As Byte)
        Dim i As Integer

        ' low starts as the whole byte and loses each of bits 7 down to 4 in turn. Each removed
        ' bit is added to high four places lower, so bit i of input becomes bit i - 4 of high.
        low = input
        high = 0
        ' Worked example with input 183 (binary 1011 0111). At 128, low becomes 55 and high 8. At
        ' 64 nothing changes, since 55 < 64. At 32, low becomes 23 and high 10. At 16, low becomes
        ' 7 and high 11. The result is low 7 and high 11.
        For i = 7 To 4 Step -1
            ' Pow returns a Double, and the results are converted back into the Byte arguments.
            ' The values stay in range because low never drops below 0 and high never exceeds 15.
            If low >= Pow(2, i) Then
                low = low - Pow(2, i)
                high = high + Pow(2, i - 4)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Looks up maze files by number, starting at 1, and stops at the first number whose name has
    ''' no table entry. Numbering must therefore be contiguous: with no entry for file 5, files 6
    ''' and up are never collected, even if present.
    ''' </summary>
    Private Sub BuildOffsets()
        Dim i As Integer
        Dim ii As Integer
        Dim found As Boolean
        Dim prefix As String
        Dim hash As UInt16

        ' With this prefix and a three-digit number, the first name hashed is MAZE0001.DAT.
        prefix = "MAZE0"
        found = True
        i = 0

        ' found is cleared at the start of each pass and set only by a match. One missing name
        ' ends the loop.
        Do While found
            found = False
            i = i + 1
            ' From 100 on, the prefix changes, so number 100 is hashed as MAZEX100.DAT instead of
            ' MAZE0100.DAT. The switch happens once, and later numbers keep the new prefix.
            If i = 100 Then prefix = "MAZEX"
            ' Only the 16-bit hash of the name is compared. PadLeft keeps small numbers at three
            ' digits, so 7 becomes "007".
            hash = NameHash(prefix & Convert.ToString(i).PadLeft(3, "0"c) & ".DAT")
            ' This is a linear scan of the whole table for every maze number, so the cost grows
            ' with the number of mazes times the table size.
            For ii = 0 To tocArray.Length - 1
                ' Only the first entry with a matching tocFileID is used, and Exit For skips any
                ' later entry with the same hash.
                If tocArray(ii).tocFileID = hash Then
                    found = True
                    ' The three lists are appended in step, so index k in mazeLength, mazeOffset
                    ' and mazeFileID all describe the same file, number k + 1 when the lists start
                    ' empty. Nothing here clears them first, so a second call adds the same
                    ' entries again.
                    mazeLength.Add(tocArray(ii).tocLength)
                    mazeOffset.Add(tocArray(ii).tocOffset)
                    mazeFileID.Add(hash)
                    Exit For
                End If
            Next
        Loop
    End Sub

End Class
