' The built-in airplane library.
Partial Module INITLIBS

    ''' <summary>One airplane of the library: gross load (lb), main-gear fraction, tire pressure (psi),
    ''' gear code and geometry (in), wheel coordinates and evaluation points (1-based).</summary>
    Public Structure ACLibType
        Public libACName As String
        Public libGL As Single
        Public libMGpcnt As Single
        Public libCP As Single
        Public libGear As String
        Public libIGear As Short
        Public libTT As Single
        Public libTS As Single
        Public libTG As Single
        Public libB As Single
        Public libNTires As Short
        Public libTX() As Single
        Public libTY() As Single
        Public libNTTrack As Short
        Public libNEVPTS As Short
        Public libEVPTX() As Single
        Public libEVPTY() As Single
    End Structure

    Public AC() As ACLibType
    Public libNAC As Short

End Module
