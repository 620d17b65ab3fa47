''' <summary>
''' Holds four public Double fields that stay zero until callers assign them.
''' </summary>
Public Class uc_RealTimeSummary
    Public dblTempLL As Double
    Public dblTempUL As Double
    Public dblHumidityLL As Double
    Public dblHumidtyUL As Double
End Class
