''' <summary>
''' Holds one record's values in public mutable fields; nothing here validates or converts what
''' callers assign.
''' </summary>
Public Class NorberelData
    Public RecordType As Boolean
    Public RecordTime As String
    Public RecordSelectedCM As Byte
    Public RecordVelRev As Double
    Public RecordAVTime As UShort
    Public RecordSite As String
    Public RecordBatery As Single
    Public RecordTimeRev As Boolean
End Class
