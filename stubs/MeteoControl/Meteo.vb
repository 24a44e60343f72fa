' Stand-in for the weather control MeteoControl: its weather service cannot be had here; it shows that no weather could be fetched.
Namespace MeteoControl
    Public Class Meteo
        Inherits UserControl

        Public Enum MultiViews
            Five_Days
        End Enum

        Public Enum TypePosDetail
            Bottom
        End Enum

        Public Enum TypeImage
            OnPanel
        End Enum

        Public Enum TypeUnits
            Metric
        End Enum

        Public Enum TypeView
            Extended
        End Enum

        Private _EnableMeteo As Boolean

        Public Property EnableMeteo As Boolean
            Get
                Return _EnableMeteo
            End Get
            Set(value As Boolean)
                _EnableMeteo = value
                Invalidate()
            End Set
        End Property

        Public Property APIKey As String
        Public Property CityAutoLocation As Boolean
        Public Property CityLat As String
        Public Property CityLon As String
        Public Property CityName As String
        Public Property DayBrokenClouds As Image
        Public Property DayClearSky As Image
        Public Property DayFewClouds As Image
        Public Property DayMist As Image
        Public Property DayRain As Image
        Public Property DayScatteredClouds As Image
        Public Property DayShowerRain As Image
        Public Property DaySnow As Image
        Public Property DayThunderstorm As Image
        Public Property DeltaLeft As Integer
        Public Property DeltaTop As Integer
        Public Property DetailSeveralDays As Boolean
        Public Property EnableDate As Boolean
        Public Property EnableHumidity As Boolean
        Public Property EnablePressure As Boolean
        Public Property EnableTemperature As Boolean
        Public Property EnableTemperatureMinMax As Boolean
        Public Property EnableViewWindowDetail As Boolean
        Public Property EnableWindCompass As Boolean
        Public Property EnableWindSpeed As Boolean
        Public Property ErrorMeteo As String
        Public Property Humidity As String
        Public Property Langage As String
        Public Property MaxTemperature As String
        Public Property MinTemperature As String
        Public Property NbDaysView As MultiViews
        Public Property NightBrokenClouds As Image
        Public Property NightClearSky As Image
        Public Property NightFewClouds As Image
        Public Property NightMist As Image
        Public Property NightRain As Image
        Public Property NightScatteredClouds As Image
        Public Property NightShowerRain As Image
        Public Property NightSnow As Image
        Public Property NightThunderstorm As Image
        Public Property PosDetail As TypePosDetail
        Public Property Pressure As String
        Public Property ShowPic As TypeImage
        Public Property Temperature As String
        Public Property TimeInterval As Integer
        Public Property Units As TypeUnits
        Public Property View As TypeView
        Public Property ViewDelay As Integer
        Public Property WindDirection As String
        Public Property WindSpeed As String

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If EnableMeteo Then
                Dim Texte As String = If(String.IsNullOrEmpty(ErrorMeteo), "Météo indisponible", ErrorMeteo)
                TextRenderer.DrawText(e.Graphics, Texte, Font, ClientRectangle, ForeColor,
                                      TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.WordBreak)
            End If
        End Sub
    End Class
End Namespace
