' The airplanes and the structure handed to the layered elastic and 3-D analysis libraries.
Partial Module FILEPROC

    Public LEAStrActiveX As LEAFClassLib.clsLEAF.LEAFStrParms
    Public CallAC() As LEAFClassLib.clsLEAF.LEAFACParms
    Public RunLEAF As LEAFClassLib.clsLEAF
    Public AllResp(,,) As Double

End Module
