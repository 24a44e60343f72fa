/*
 * Turns a latitude/longitude pair into a one-line postal address by querying the Nominatim
 * reverse-geocoding service and reading the "address" object of its JSON reply. Each address part
 * is looked up by key and becomes an empty string when it is missing. Any failure is logged
 * through ModVariable.Log_Write and returns an empty string instead of an exception.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using Newtonsoft.Json;
using System.Reflection;
using Microsoft.VisualBasic;
namespace BelbeFen {
	internal static class GPSInfo {
		public static string AdresseGPS(string Lat, string Lon) {
			string functionReturnValue = null;
			try {
				using (WebClient webclient = new WebClient()) {
					webclient.Headers.Add("user-agent", "Mozilla/4.0 (compatible; MSIE 6.0; Windows NT 5.2; .NET CLR 1.0.3705;)");
					// Lon fills {0} and Lat fills {1}, so each value lands in its matching query
					// parameter despite the argument order.
					using (Stream Stream = webclient.OpenRead(string.Format("https://nominatim.openstreetmap.org/reverse?format=json&lat={1}&lon={0}&zoom=18&addressdetails=1", Lon, Lat))) {
						using (StreamReader Reader = new StreamReader(Stream)) {
							// The "address" value is itself a JSON object, so it is turned back
							// into text and parsed again into a flat dictionary.
							var D = JsonConvert.DeserializeObject<Dictionary<string, object>>(JsonConvert.DeserializeObject<Dictionary<string, object>>(Reader.ReadToEnd())["address"].ToString());
							string Ville = string.Empty;
							try {
								Ville = D["town"].ToString();
							} catch (Exception ex) {
								Ville = string.Empty;
							}

							// The locality is the first non-empty value of town, village and city,
							// tried in that order.
							if (Ville == string.Empty) {
								try {
									Ville = D["village"].ToString();
								} catch (Exception ex) {
									Ville = string.Empty;
								}
							}

							if (Ville == string.Empty) {
								try {
									Ville = D["city"].ToString();
								} catch (Exception ex) {
									Ville = string.Empty;
								}
							}

							string Bat = string.Empty;
							try {
								Bat = D["building"].ToString();
							} catch (Exception ex) {
								Bat = string.Empty;
							}

							string HN = string.Empty;
							try {
								HN = D["house_number"].ToString();
							} catch (Exception ex) {
								HN = string.Empty;
							}

							string Rue = string.Empty;
							try {
								Rue = D["road"].ToString();
							} catch (Exception ex) {
								Rue = string.Empty;
							}


							// Suburb replaces the road only when the house number and the road are
							// both empty.
							if (HN == string.Empty & Rue == string.Empty) {
								try {
									Rue = D["suburb"].ToString();
								} catch (Exception ex) {
									Rue = string.Empty;
								}
							}


							string CP = string.Empty;
							try {
								CP = D["postcode"].ToString();
							} catch (Exception ex) {
								CP = string.Empty;
							}

							string Pays = string.Empty;
							try {
								Pays = D["country"].ToString();
							} catch (Exception ex) {
								Pays = string.Empty;
							}

							// Building B, number 3, road R, postcode C, town V and country P give
							// "B - 3 R,C - V,P".
							if (Pays != string.Empty) {
								string Adresse = string.Empty;

								if (Bat != string.Empty)
									Adresse = Adresse + Bat + " - ";

								if (HN != string.Empty)
									Adresse = Adresse + HN + " ";

								Adresse = Adresse + Rue + ",";

								Adresse = Adresse + CP + " - " + Ville + ",";

								Adresse = Adresse + Pays;

								functionReturnValue = Adresse;
							} else {
								functionReturnValue = string.Empty;
							}
						}
					}
				}
			} catch (Exception ex) {
				ModVariable.Log_Write(System.Reflection.MethodBase.GetCurrentMethod().Name + " : " + ex.Message);
				functionReturnValue = string.Empty;
			}

			return functionReturnValue;
		}
	}
}
