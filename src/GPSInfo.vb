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
            ' Argument order is Lon, Lat, so {1} is the latitude and {0} the longitude. zoom=18
            ' asks for building-level detail, and addressdetails=1 makes the reply carry the
            ' "address" object read below.
            Using stream As Stream = req.OpenRead(String.Format("https://nominatim.openstreetmap.org/reverse?format=json&lat={1}&lon={0}&zoom=18&addressdetails=1", Lon, Lat))
                ' OpenStreetMap will return a json formatted string with all information... see to parse this one to get what you want
                Using sr As StreamReader = New StreamReader(stream)
                    Dim JsonText As String = sr.ReadToEnd().ToString()
                    Dim res As Dictionary(Of String, Object) = JsonConvert.DeserializeObject(Of Dictionary(Of String, Object))(JsonText)
                    ' "address" is a nested JSON object, so its text is parsed again. If the key
                    ' is missing, the lookup throws and the outer handler logs it and returns
                    ' empty.
                    Dim addrr As Dictionary(Of String, Object) = JsonConvert.DeserializeObject(Of Dictionary(Of String, Object))(res("address").ToString())
                    Dim villagee As String = String.Empty
                    ' A missing key throws, and the catch leaves the part empty. The town name is
                    ' taken from "town", then "village", then "city".
                    Try
                        villagee = addrr("town").ToString()
                    Catch ex As Exception
                        villagee = String.Empty
                    End Try
                    If (villagee = String.Empty) Then
                        Try
                            villagee = addrr("village").ToString()
                        Catch ex As Exception
                            villagee = String.Empty
                        End Try
                    End If
                    If (villagee = String.Empty) Then
                        Try
                            villagee = addrr("city").ToString()
                        Catch ex As Exception
                            villagee = String.Empty
                        End Try
                    End If
                    Dim buildingg As String = String.Empty
                    Try
                        buildingg = addrr("building").ToString()
                    Catch ex As Exception
                        buildingg = String.Empty
                    End Try
                    Dim housee As String = String.Empty
                    Try
                        housee = addrr("house_number").ToString()
                    Catch ex As Exception
                        housee = String.Empty
                    End Try
                    Dim roadd As String = String.Empty
                    Try
                        roadd = addrr("road").ToString()
                    Catch ex As Exception
                        roadd = String.Empty
                    End Try
                    ' "suburb" stands in for the road only when there is neither a house number
                    ' nor a road.
                    If (housee = String.Empty AndAlso roadd = String.Empty) Then
                        Try
                            roadd = addrr("suburb").ToString()
                        Catch ex As Exception
                            roadd = String.Empty
                        End Try
                    End If

                    Dim postcodee As String = String.Empty
                    Try
                        postcodee = addrr("postcode").ToString()
                    Catch ex As Exception
                        postcodee = String.Empty
                    End Try

                    Dim countryy As String = String.Empty
                    Try
                        countryy = addrr("country").ToString()
                    Catch ex As Exception
                        countryy = String.Empty
                    End Try
                    ' Without a country the whole result is empty, even if other parts were found.
                    If (countryy <> String.Empty) Then
                        Dim address As String = String.Empty
                        If (buildingg <> String.Empty) Then
                            address = address & buildingg & " - "
                        End If
                        If housee <> String.Empty Then
                            address = address & housee & " "
                        End If
                        ' Empty parts keep their commas, e.g. "Hall - 5 Main St,12345,Town,Land",
                        ' or ",,,Land" with only a country.
                        address = address & roadd & ","
                        address = address & postcodee & ","
                        address = address & villagee & ","
                        address = address & countryy
                        Return address
                    End If
                    Return String.Empty
                End Using
            End Using
        Catch ex As Exception
            ' Network and parse failures end here.
            Log_Write(System.Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
            Return String.Empty
        End Try
    End Function
End Module
End Namespace
