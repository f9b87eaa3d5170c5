Structure MapFile
    Public dataRaw() As Byte '4096 bytes
    Public dataHigh() As Byte
    Public dataLow() As Byte

    '512 bytes
    Public dataExt() As Byte

    '1024 bytes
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
