' Flags shared by the structure window, the design routines and the Airplane window.
Partial Module modWindows

    Public P208_60kMoreCase As Boolean
    Public HMA_CDF_Calc As Boolean
    Public buttonCDFgraph As Boolean

End Module
