''' <summary>
''' Object and monster arrays hold 4-byte records; their first two bytes are the square's low and
''' high nibble.
''' </summary>
Structure MOBFile
    Public FileID As UInt16
    Public FileLength As UInt16  'the length in bytes, from the index
    Public FileOffset As UInt32

    Public dataRaw() As Byte

    'where the monster and wall lists start in dataRaw
    Public offsetMonster As UInt16
    Public offsetWall As UInt16

    'Array: 16 bytes
    Public objectLook() As Byte
    'Array: 16 bytes
    Public monLook() As Byte
    'Array: 16 bytes
    Public wallLook() As Byte

    'Arrays
    Public aryObject() As Byte
    Public aryWall() As Byte
    Public aryMonster() As Byte


End Structure
