''' <summary>
''' Object and monster arrays hold 4-byte records; their first two bytes are the square's low and
''' high nibble.
''' </summary>
Structure MOBFile
    Public FileID As UInt16
    ''' <summary>
    ''' A stored value of 2 gives 2*81+1 = 163.
    ''' </summary>
    Public FileLength As UInt16  'real value = FileLength*81+1, big endian
    Public FileOffset As UInt32

    Public dataRaw() As Byte

    'header: 110 bytes
    Public offsetMonster As UInt16
    Public offsetWall As UInt16

    'Array: 84 bytes
    Public objectLook() As Byte
    'Array: 8 bytes
    Public monLook() As Byte
    'Array: 16 bytes
    Public wallLook() As Byte

    'Arrays
    Public aryObject() As Byte
    Public aryWall() As Byte
    Public aryMonster() As Byte


End Structure
