''' <summary>
''' Holds plain data in auto-implemented properties, with no logic or validation, so fields start as
''' Nothing, zero or False until set; the Serializable attribute lets the whole object be
''' serialized.
''' </summary>
<Serializable()> Public Class IshapeClass
    Public Property Nam As String
    Public Property h As Double
    Public Property b As Double
    Public Property tw As Double
    Public Property tf As Double
    Public Property I As Double
    Public Property IsCompacted As Boolean
    Public Property IsSecialDuct As Boolean
    Public Property E As Double
    Public Property Fy As Double
    Public Property Ca As Double
    Public Property IsSeismicCompactControled As Boolean
End Class
