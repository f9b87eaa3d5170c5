Structure MapFile
    Public dataRaw() As Byte 'the whole segment, at least 814 bytes
    Public dataHigh() As Byte
    Public dataLow() As Byte

    '256 bytes, one per cell
    Public dataExt() As Byte

    '256 bytes each, one nibble per cell
    Public splitLL() As Byte
    Public splitLH() As Byte
    Public splitHL() As Byte
    Public splitHH() As Byte

    Public extL() As Byte
    Public extH() As Byte

    Public outdoor As Boolean
    Public darkNScary As Boolean
    Public image() As Bitmap

    ''' <summary>
    ''' Both arrays are indexed by square number, and the show-objects loop reads every entry from 0
    ''' to 255.
    ''' </summary>
    Public hasMonsters() As Boolean
    Public hasObjects() As Boolean

End Structure
