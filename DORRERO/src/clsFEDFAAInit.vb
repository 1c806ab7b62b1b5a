''' <summary>The program settings kept in DORRERO1.xml (XmlSerializer): the working folder and the units.</summary>
Public Class clsFEDFAAInit
    Public WorkingDirectory As String
    Public EnglishUnits As Boolean
End Class
