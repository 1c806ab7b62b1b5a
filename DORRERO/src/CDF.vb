' Coverage-to-pass, fatigue and run options shared by the design routines.
Partial Module CDF

    Public IterLayerChosen As Short
    Public CtoP(80, 41) As Single
    Public IControl As Short
    Public FSlope As Single
    Public BatchRunTimeSelected As Integer
    Public BatchMode As Boolean
    Public NoOutFiles As Boolean
    Public AircraftLifeCDFvsDesignLife As Boolean

End Module
