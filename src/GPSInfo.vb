' Turns a latitude and longitude into a one-line postal address by asking the OpenStreetMap
' Nominatim reverse-geocoding service. AdresseGPS reads the JSON reply and picks single fields
' from its address object. Each field falls back to an empty string when it is absent. It joins
' them with commas only if a country was found. Any failure is logged through Log_Write and gives
' an empty string, so callers see the same result for an error and for an address without a
' country.
Imports System.IO
Imports System.Net
Imports Newtonsoft.Json

Namespace BelbeFen
Module GPSInfo

    Public Function AdresseGPS(Lat As String, Lon As String) As String
        Try
            Dim req As WebClient = New WebClient()
            '******* use OpenStreetMap to get Address 
            req.Headers.Add("user-agent", "Mozilla/4.0 (compatible; MSIE 6.0; Windows NT 5.2; .NET CLR 1.0.3705;)")
            ' The arguments are passed as Lon, Lat, so {1} fills lat and {0} fills lon. The
            ' coordinate strings go into the query unchanged. addressdetails=1 asks for the
            ' per-field address object that the code below reads.
            Using stream As Stream = req.OpenRead(String.Format("https://nominatim.openstreetmap.org/reverse?format=json&lat={1}&lon={0}&zoom=18&addressdetails=1", Lon, Lat))
                ' OpenStreetMap will return a json formatted string with all information... see to parse this one to get what you want
                Using sr As StreamReader = New StreamReader(stream)
                    Dim res As Dictionary(Of String, Object) = JsonConvert.DeserializeObject(Of Dictionary(Of String, Object))(sr.ReadToEnd())
                    ' The address value is turned back into JSON text and parsed again to give a
                    ' flat key lookup. If the reply has no address key, the outer handler returns
                    ' an empty string.
                    Dim addressParts As Dictionary(Of String, Object) = JsonConvert.DeserializeObject(Of Dictionary(Of String, Object))(res("address").ToString())
                    Dim town As String = String.Empty
                    ' A missing key throws, and the catch maps it to an empty string. The town
                    ' name is taken from town, then village, then city, and the first one present
                    ' wins.
                    Try
                        town = addressParts("town").ToString()
                    Catch ex As Exception
                        town = String.Empty
                    End Try
                    If (town = String.Empty) Then
                        Try
                            town = addressParts("village").ToString()
                        Catch ex As Exception
                            town = String.Empty
                        End Try
                    End If
                    If (town = String.Empty) Then
                        Try
                            town = addressParts("city").ToString()
                        Catch ex As Exception
                            town = String.Empty
                        End Try
                    End If
                    Dim building As String = String.Empty
                    Try
                        building = addressParts("building").ToString()
                    Catch ex As Exception
                        building = String.Empty
                    End Try
                    Dim houseNumber As String = String.Empty
                    Try
                        houseNumber = addressParts("house_number").ToString()
                    Catch ex As Exception
                        houseNumber = String.Empty
                    End Try
                    Dim road As String = String.Empty
                    Try
                        road = addressParts("road").ToString()
                    Catch ex As Exception
                        road = String.Empty
                    End Try
                    ' Suburb replaces the road only when both house number and road are missing,
                    ' so a bare house number is never left without context.
                    If (houseNumber = String.Empty AndAlso road = String.Empty) Then
                        Try
                            road = addressParts("suburb").ToString()
                        Catch ex As Exception
                            road = String.Empty
                        End Try
                    End If

                    Dim postcode As String = String.Empty
                    Try
                        postcode = addressParts("postcode").ToString()
                    Catch ex As Exception
                        postcode = String.Empty
                    End Try

                    Dim country As String = String.Empty
                    Try
                        country = addressParts("country").ToString()
                    Catch ex As Exception
                        country = String.Empty
                    End Try
                    ' Without a country the whole result is empty, even if other parts exist.
                    If (country <> String.Empty) Then
                        Dim address As String = String.Empty
                        If (building <> String.Empty) Then
                            address = address & building & " - "
                        End If
                        If houseNumber <> String.Empty Then
                            address = address & houseNumber & " "
                        End If
                        ' The separators are always added, so empty parts leave gaps. For example,
                        ' building A, house 5, road Main, no postcode, town X and country Y give
                        ' "A - 5 Main,,X,Y".
                        address = address & road & ","
                        address = address & postcode & ","
                        address = address & town & ","
                        address = address & country
                        Return address
                    End If
                    Return String.Empty
                End Using
            End Using
        Catch ex As Exception
            ' The method name and the exception message are logged. The error is not rethrown.
            Log_Write(System.Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
            Return String.Empty
        End Try
    End Function
End Module
End Namespace
