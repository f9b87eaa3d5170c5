''' <summary>
''' Index entry locating one stored file by ID, offset and length.
''' </summary>
Structure TocEntry
    Public tocFileID As UInt16
    Public tocOffset As UInt32
    Public tocLength As UInt16
    Public tocPadding As Byte
End Structure
