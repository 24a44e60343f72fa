/*
 * Builds and emails attendance reports, and pushes records that are not yet sent to a web service,
 * all on background workers. The global and user report workers choose a date range from the
 * settings: either the latest day flagged in a seven-entry day list up to today, or the whole
 * previous month. They then generate PDF and optional CSV files through ModPDF, send them with
 * ModPostVersion.SendEmail, write the next due date into ModParam.Params and save the settings.
 * The per-employee worker reads employees from Personnels and mails each one their own week,
 * storing the next due date in the database. The web worker uploads employees, then clock records,
 * one row at a time, and reports combined progress to BProgBar_Web. Completion handlers clear the
 * form flags that mark a worker as running.
 */
using System;
using System.IO;
using System.IO.Ports;
using System.Windows.Forms;
using System.ComponentModel;
using FluentFTP;
using System.Collections.ObjectModel;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;



namespace BelbeFen
{
	public partial class FrmMain : Form
	{
		#region Events
		/// <summary>
		/// Runs on a worker thread and reads and writes the shared ModParam.Params. It saves the
		/// settings at the end on every path, so a new due date is kept even when the email fails.
		/// </summary>
		private void BackgroundWorker_RapportGlobal_DoWork(object sender, DoWorkEventArgs e)
		{
			DateTime DateFrom = default(DateTime), DateTo = default(DateTime);
			Collection<string> Files = new Collection<string>();
			Collection<string> AdrMail = new Collection<string>();
			bool Go = false;
			// An empty setting becomes seven "False" entries, so the split gives an array indexed
			// by DayOfWeek, where 0 is Sunday and 6 is Saturday.
			if (ModParam.Params.RapportGlobalWeekly == string.Empty)
				ModParam.Params.RapportGlobalWeekly = "False;False;False;False;False;False;False";
			string[] Days = Strings.Split(ModParam.Params.RapportGlobalWeekly, ";", -1, CompareMethod.Binary);
			// Mode 0 uses the day flags and mode 1 uses the previous calendar month. Any other
			// value leaves Go false and lands in the branch that pushes the next date two months
			// out.
			switch (ModParam.Params.TypeRapportGlobal)
			{
				case 0:
					// The comparison is case-sensitive, so at least one entry must be exactly
					// "True". With none, Go stays false.
					bool OneOk = false;
					for (int i = 0, loopTo = Days.Length - 1; i <= loopTo; i++)
					{
						if (Operators.CompareString(Days[i], "True", false) == 0)
						{
							OneOk = true;
							break;
						}
					}

					if (OneOk)
					{
						int Jour = -1;
						// Searches back from yesterday (i = 1) over at most seven days for the
						// latest flagged weekday; today itself is never picked. For example, run
						// on a Wednesday with only Monday flagged, the search gives Jour = 2.
						for (int i = 1, loopTo1 = 7; i <= loopTo1; i++)
						{
							for (int j = 0, loopTo2 = Days.Length - 1; j <= loopTo2; j++)
							{
								// Conversions.ToBoolean parses the flag text, and an entry that is
								// not a boolean string throws here.
								if (Conversions.ToBoolean(Days[(int)DateAndTime.Now.AddDays(-i).DayOfWeek]))
								{
									Jour = i;
									break;
								}
							}

							if (Jour != -1)
								break;
						}

						if (Jour != -1)
						{
							Go = true;
							DateTime DayWeek = DateAndTime.Now.AddDays(-Jour);
							DateFrom = new DateTime(DayWeek.Year, DayWeek.Month, DayWeek.Day, 0, 0, 0);
							// DateTo is today at 23:59 with the current seconds kept, so 14:37:12
							// becomes 23:59:12. The range therefore runs from midnight of the
							// flagged day to the end of today.
							DateTo = DateAndTime.Now.AddHours(23 - Conversions.ToDouble(DateAndTime.Now.Hour)).AddMinutes(59 - Conversions.ToDouble(DateAndTime.Now.Minute));
						}
					}
					else
						ModVariable.Log_Write("Error Rapport Gloabl : No Days Selected...");

					break;

				case 1:
					// AddMonths(-1) crosses year ends correctly. Run on 15 March, this gives 1
					// February 00:00:00 to 28 or 29 February 23:59:59; run in January, it gives
					// December of the year before.
					DateTime Month1 = DateAndTime.Now.AddMonths(-1);
					DateFrom = new DateTime(Month1.Year, Month1.Month, 1, 0, 0, 0);
					DateTo = new DateTime(Month1.Year, Month1.Month, DateTime.DaysInMonth(Month1.Year, Month1.Month), 23, 59, 59);
					Go = true;
					break;
			}

			if (Go)
			{
				// ModPDF returns a file name, which is joined to Repertoire_PDF. The CSV twin is
				// added only when ActiveCSV is set.
				Files.Add(Path.Combine(ModParam.Params.Repertoire_PDF, ModPDF.StatistiqueGlobalPDF(DateFrom, DateTo, false)));
				if (ModParam.Params.ActiveCSV)
					Files.Add(Path.Combine(ModParam.Params.Repertoire_PDF, ModPDF.StatistiqueGlobalCSV(DateFrom, DateTo, false)));
				// The main address is added first. Autre_Email may separate extra addresses with
				// commas or semicolons, and commas are turned into semicolons so one split handles
				// both.
				AdrMail.Add(ModParam.Params.Email);
				if (ModParam.Params.Autre_Email != string.Empty)
				{
					string[] Adr = Strings.Split(Strings.Replace(ModParam.Params.Autre_Email, ",", ";"), ";", -1, CompareMethod.Binary);
					for (int i = 0, loopTo3 = Adr.Length - 1; i <= loopTo3; i++)
						AdrMail.Add(Adr[i]);
				}

				// The subject is the localized from/to phrase with both dates in short form, and
				// the body is HTML joined with <br> and signed with the company name. Only a true
				// return moves DateRapportGlobal forward; on failure it is left unchanged.
				if (ModPostVersion.SendEmail("Pointeuse", "reports@vendor.example", AdrMail, ModLang.Lang.PointageFrom + " " + DateFrom.ToShortDateString() + " " + ModLang.Lang.PointageTo + " " + DateTo.ToShortDateString(), ModLang.Lang.MessageHello + ",<br><br>" + ModLang.Lang.MessageCorps + "<br><br>" + ModLang.Lang.MessageEnd + ",<br><br>" + ModParam.Params.Company, Files))
				{
					ModVariable.Log_Write("Mail Ok : Rapport Global...");
					switch (ModParam.Params.TypeRapportGlobal)
					{
						case 0:
							int Jour;
							Jour = -1;
							// Mirrors the backward search, looking forward from tomorrow for the
							// next flagged weekday. When nothing is found, Jour defaults to 7.
							for (int i = 1, loopTo4 = 7; i <= loopTo4; i++)
							{
								for (int j = 0, loopTo5 = Days.Length - 1; j <= loopTo5; j++)
								{
									if (Conversions.ToBoolean(Days[(int)DateAndTime.Now.AddDays(i).DayOfWeek]))
									{
										Jour = i;
										break;
									}
								}

								if (Jour != -1)
									break;
							}

							if (Jour == -1)
								Jour = 7;

							DateTime DayWeek = DateAndTime.Now.AddDays(Jour);
							// The next run is midnight of that day. For example, a Monday send
							// with Monday and Thursday flagged sets Thursday 00:00.
							ModParam.Params.DateRapportGlobal = new DateTime(DayWeek.Year, DayWeek.Month, DayWeek.Day, 0, 0, 0);
							break;

						case 1:
							// The next date is day RapportGlobalDelay of next month. A delay of 0
							// is stored as 1, and larger values are cut to the month's length, so
							// a delay of 31 before February gives the 28th or 29th.
							DateTime Month = DateAndTime.Now.AddMonths(1);
							if (ModParam.Params.RapportGlobalDelay == 0)
								ModParam.Params.RapportGlobalDelay = 1;
							ModParam.Params.DateRapportGlobal = new DateTime(Month.Year, Month.Month, Math.Min(ModParam.Params.RapportGlobalDelay, DateTime.DaysInMonth(Month.Year, Month.Month)), 0, 0, 0);
							break;
					}
				}
				else
					ModVariable.Log_Write("Error Send Mail Rapport Global...");
			}
			else
			{
				ModVariable.Log_Write("Error Paranètre Rapport Global...");
				// Invalid settings push the next attempt two months ahead rather than retrying at
				// once.
				ModParam.Params.DateRapportGlobal = DateAndTime.Now.AddMonths(2);
			}

			try
			{
				// A save error is only logged, so the worker returns normally and the completion
				// handler still runs.
				ModParam.Save(ModVariable.AppPath);
			}
			catch (Exception ex)
			{
				ModVariable.Log_Write("Error Save Param Rapport Global" + "\r\n" + ex.Message);
			}
		}

		/// <summary>
		/// Runs on the UI thread after DoWork ends, whether DoWork completed or threw, and clears
		/// the running flag.
		/// </summary>
		private void BackgroundWorker_RapportGlobal_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
		{
			SendRapGlobal = false;
		}

		/// <summary>
		/// Follows the same date and scheduling logic as the global report, using the user
		/// settings. The difference is that the attachments are one PDF (plus an optional CSV) per
		/// selected employee, all sent in one email.
		/// </summary>
		private void BackgroundWorker_RapportUser_DoWork(object sender, DoWorkEventArgs e)
		{
			DateTime DateFrom = default(DateTime), DateTo = default(DateTime);
			Collection<string> Files = new Collection<string>();
			Collection<string> AdrMail = new Collection<string>();
			bool Go = false;
			if (ModParam.Params.RapportUserWeekly == string.Empty)
				ModParam.Params.RapportUserWeekly = "False;False;False;False;False;False;False";

			string[] Days = Strings.Split(ModParam.Params.RapportUserWeekly, ";", -1, CompareMethod.Binary);
			switch (ModParam.Params.TypeRapportUser)
			{
				case 0:
					bool OneOk = false;
					for (int i = 0, loopTo = Days.Length - 1; i <= loopTo; i++)
					{
						if (Operators.CompareString(Days[i], "True", false) == 0)
						{
							OneOk = true;
							break;
						}
					}

					if (OneOk)
					{
						int Jour = -1;
						for (int i = 1, loopTo1 = 7; i <= loopTo1; i++)
						{
							for (int j = 0, loopTo2 = Days.Length - 1; j <= loopTo2; j++)
							{
								if (Conversions.ToBoolean(Days[(int)DateAndTime.Now.AddDays(-i).DayOfWeek]))
								{
									Jour = i;
									break;
								}
							}

							if (Jour != -1)
								break;
						}

						if (Jour != -1)
						{
							Go = true;
							DateTime DayWeek = DateAndTime.Now.AddDays(-Jour);
							DateFrom = new DateTime(DayWeek.Year, DayWeek.Month, DayWeek.Day, 0, 0, 0);
							DateTo = DateAndTime.Now.AddHours(23 - Conversions.ToDouble(DateAndTime.Now.Hour)).AddMinutes(59 - Conversions.ToDouble(DateAndTime.Now.Minute));
						}
					}
					else
						ModVariable.Log_Write("Error Rapport User : No Days Selected...");

					break;

				case 1:
					DateTime Month1 = DateAndTime.Now.AddMonths(-1);
					DateFrom = new DateTime(Month1.Year, Month1.Month, 1, 0, 0, 0);
					DateTo = new DateTime(Month1.Year, Month1.Month, DateTime.DaysInMonth(Month1.Year, Month1.Month), 23, 59, 59);
					Go = true;
					break;
			}

			if (Go)
			{
				string[] IDs;
				// "All" asks SelectRecord for the ID of every Personnels row whose Statuts is not
				// 99. Otherwise ListRapportUser holds the IDs separated by semicolons.
				if (Operators.CompareString(ModParam.Params.ListRapportUser, "All", false) == 0)
					IDs = Strings.Split(ModSQLite.SelectRecord("Personnels", "Statuts", Conversions.ToString(99), "<>", "ID", "*", "", "", "=", "", "", "", "", ""), ";", -1, CompareMethod.Binary);
				else
					IDs = Strings.Split(ModParam.Params.ListRapportUser, ";", -1, CompareMethod.Binary);

				// An empty first entry means no employee was found or listed. Every other entry
				// must be an integer, or ToInteger throws.
				if (IDs[0] != string.Empty)
				{
					for (int i = 0, loopTo3 = IDs.Length - 1; i <= loopTo3; i++)
					{
						// Files for all employees are gathered first and then sent together in a
						// single email.
						Files.Add(Path.Combine(ModParam.Params.Repertoire_PDF, ModPDF.StatistiqueUserPDF(DateFrom, DateTo, Conversions.ToInteger(IDs[i]))));
						if (ModParam.Params.ActiveCSV)
							Files.Add(Path.Combine(ModParam.Params.Repertoire_PDF, ModPDF.StatistiqueUserCSV(DateFrom, DateTo, Conversions.ToInteger(IDs[i]))));
					}

					AdrMail.Add(ModParam.Params.Email);
					if (ModParam.Params.Autre_Email != string.Empty)
					{
						string[] Adr = Strings.Split(Strings.Replace(ModParam.Params.Autre_Email, ",", ";"), ";", -1, CompareMethod.Binary);
						for (int i = 0, loopTo4 = Adr.Length - 1; i <= loopTo4; i++)
							AdrMail.Add(Adr[i]);
					}

					if (ModPostVersion.SendEmail("Pointeuse", "reports@vendor.example", AdrMail, ModLang.Lang.PointageFrom + " " + DateFrom.ToShortDateString() + " " + ModLang.Lang.PointageTo + " " + DateTo.ToShortDateString(), ModLang.Lang.MessageHello + ",<br><br>" + ModLang.Lang.MessageCorps + "<br><br>" + ModLang.Lang.MessageEnd + ",<br><br>" + ModParam.Params.Company, Files))
					{
						ModVariable.Log_Write("Mail Ok : Rapport User...");
						switch (ModParam.Params.TypeRapportUser)
						{
							case 0:
								int Jour;
								Jour = -1;
								for (int i = 1, loopTo5 = 7; i <= loopTo5; i++)
								{
									for (int j = 0, loopTo6 = Days.Length - 1; j <= loopTo6; j++)
									{
										// The same forward search as the global report, used to
										// find the next flagged weekday.
										if (Conversions.ToBoolean(Days[(int)DateAndTime.Now.AddDays(i).DayOfWeek]))
										{
											Jour = i;
											break;
										}
									}

									if (Jour != -1)
										break;
								}

								if (Jour == -1)
									Jour = 7;

								DateTime DayWeek = DateAndTime.Now.AddDays(Jour);
								ModParam.Params.DateRapportUser = new DateTime(DayWeek.Year, DayWeek.Month, DayWeek.Day, 0, 0, 0);
								break;

							case 1:
								DateTime Month = DateAndTime.Now.AddMonths(1);
								if (ModParam.Params.RapportUserDelay == 0)
									ModParam.Params.RapportUserDelay = 1;
								ModParam.Params.DateRapportUser = new DateTime(Month.Year, Month.Month, Math.Min(ModParam.Params.RapportUserDelay, DateTime.DaysInMonth(Month.Year, Month.Month)), 0, 0, 0);
								break;
						}
					}
					else
						ModVariable.Log_Write("Error Send Mail Rapport User...");
				}
				else
				{
					ModVariable.Log_Write("Error Rapport User : No User Selected...");
					// With no employees, the next attempt is pushed two months ahead, the same as
					// for invalid settings.
					ModParam.Params.DateRapportUser = DateAndTime.Now.AddMonths(2);
				}
			}
			else
			{
				ModVariable.Log_Write("Error Paranètre Rapport User...");
				ModParam.Params.DateRapportUser = DateAndTime.Now.AddMonths(2);
			}

			try
			{
				ModParam.Save(ModVariable.AppPath);
			}
			catch (Exception ex)
			{
				ModVariable.Log_Write("Error Save Param Rapport User" + "\r\n" + ex.Message);
			}
		}

		private void BackgroundWorker_RapportUser_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
		{
			SendRapUser = false;
		}

		/// <summary>
		/// Sends each employee their own report for the seven days before the configured weekday,
		/// one email per employee, and sets the next due date in DateRapport. SendRapForUser is set
		/// only when no send failed.
		/// </summary>
		private void BackgroundWorker_RapportForUser_DoWork(object sender, DoWorkEventArgs e)
		{
			DateTime DateRap = default(DateTime), DateFrom = default(DateTime), DateTo = default(DateTime);
			Collection<string> Files, AdrMail;
			// Semicolons between addresses in Email are read as commas, so each row keeps its four fields.
			string[] users = Strings.Split(ModSQLite.SelectRecord("Personnels", "Statuts", Conversions.ToString(99), "<>", "ID;Email;DateRapport;Name", "ID, REPLACE(Email, ';', ',') AS Email, DateRapport, Name", "", "", "=", "", "", "", "", ""), ";", -1, CompareMethod.Binary);
			bool ErrorSend = false;
			// Rows arrive as one flat list of four fields per employee (ID, Email, DateRapport,
			// Name), so the loop steps by 4. An empty result splits to a single entry, and the
			// loop does not run.
			for (int i = 0, loopTo = users.Length - 4; i <= loopTo; i += 4)
			{
				bool ok = false;
				// An employee never reported before is due now if they have an email. DateRap is
				// put ten days back so the weekday search below still spans a full week.
				if (users[i + 2] == string.Empty)
				{
					if (users[i + 1] != string.Empty)
					{
						ok = true;
						DateRap = DateAndTime.Now.AddDays(-10d);
					}
				}
				else
				{
					// An employee with a stored date is due when that date is today or earlier and
					// an email exists. Rows that are not due are logged by name.
					DateRap = Conversions.ToDate(users[i + 2]);
					if (users[i + 1] != string.Empty && DateRap.Date <= DateAndTime.Now.Date)
						ok = true;
					else
						ModVariable.Log_Write("No Rapport for : " + users[i + 3]);
				}

				if (ok)
				{
					// ActiveRapportForUserDays is compared with a DayOfWeek number. On any other
					// day, the latest matching weekday in the past week becomes the report day.
					if ((int)DateAndTime.Now.DayOfWeek != ModParam.Params.ActiveRapportForUserDays)
					{
						// The search spans at least the last seven days, so it always meets the report day.
						if (DateRap > DateAndTime.Now.AddDays(-7d))
							DateRap = DateAndTime.Now.AddDays(-7d);
						// nDays counts whole days from DateRap to now, and the loop tests DateRap
						// + j from the most recent day backwards. For example, today Wednesday,
						// target Monday and DateRap = now − 7: j = 6 is Tuesday, then j = 5 is
						// Monday, which matches.
						int nDays = (int)DateAndTime.DateDiff(DateInterval.Day, DateRap, DateAndTime.Now, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1);
						for (int j = nDays - 1; j >= 0; j -= 1)
						{
							if ((int)DateRap.AddDays(j).DayOfWeek == ModParam.Params.ActiveRapportForUserDays)
							{
								DateRap = DateRap.AddDays(j);
								// The range is the seven days before the report day, from midnight
								// a week earlier to 23:59 the day before, with DateRap's seconds
								// kept. A Monday report day therefore covers the previous Monday
								// through Sunday.
								DateFrom = DateRap.AddDays(-7d).AddHours(0d - DateRap.Hour).AddMinutes(0d - DateRap.Minute);
								DateTo = DateRap.AddDays(-1d).AddHours(23 - DateRap.Hour).AddMinutes(59 - DateRap.Minute);
								break;
							}
						}
					}
					else
					{
						// On the report day itself, the same seven-day window is counted back from
						// now.
						DateFrom = DateAndTime.Now.AddDays(-7d).AddHours(0d - DateAndTime.Now.Hour).AddMinutes(0d - DateAndTime.Now.Minute);
						DateTo = DateAndTime.Now.AddDays(-1d).AddHours(23 - DateAndTime.Now.Hour).AddMinutes(59 - DateAndTime.Now.Minute);
					}

					// Fresh collections for each employee keep every email limited to that
					// employee's files and addresses.
					Files = new Collection<string>();
					AdrMail = new Collection<string>();
					Files.Add(Path.Combine(ModParam.Params.Repertoire_PDF, ModPDF.StatistiqueUserPDF(DateFrom, DateTo, Conversions.ToInteger(users[i]))));
					if (ModParam.Params.ActiveCSV)
						Files.Add(Path.Combine(ModParam.Params.Repertoire_PDF, ModPDF.StatistiqueUserCSV(DateFrom, DateTo, Conversions.ToInteger(users[i]))));
					// The query turned semicolons into commas; here commas become semicolons again
					// and the field is split into single addresses.
					string[] Adr = Strings.Split(Strings.Replace(users[i + 1], ",", ";"), ";", -1, CompareMethod.Binary);
					for (int k = 0, loopTo3 = Adr.Length - 1; k <= loopTo3; k++)
						AdrMail.Add(Adr[k]);
					if (AdrMail.Count > 0)
					{
						if (ModPostVersion.SendEmail("Pointeuse", "reports@vendor.example", AdrMail, ModLang.Lang.PointageFrom + " " + DateFrom.ToShortDateString() + " " + ModLang.Lang.PointageTo + " " + DateTo.ToShortDateString() + " : " + users[i + 3], ModLang.Lang.MessageHello + ",<br><br>" + ModLang.Lang.MessageCorps + "<br><br>" + ModLang.Lang.MessageEnd + ",<br><br>" + ModParam.Params.Company, Files))
						{
							ModVariable.Log_Write("Rapport To User OK : " + users[i + 3]);
							// A successful send schedules the next report seven days from now. A
							// failed send leaves DateRapport as it was, so the employee stays due.
							ModSQLite.UpdateRecord("Personnels", users[i], "DateRapport", ModSQLite.DateToDB(DateAndTime.Now.AddDays(7d), true), "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "");
						}
						else
						{
							ModVariable.Log_Write("Error Send Mail Rapport for User to : " + users[i + 3]);
							ErrorSend = true;
						}
					}
				}
			}

			if (!ErrorSend)
				SendRapForUser = true;
		}

		/// <summary>
		/// Runs two upload phases, employees then clock records, each reading one pending row per
		/// pass in ascending ID order. Afterwards it retries the deletions queued in the settings.
		/// </summary>
		private void BackgroundWorker_DataWeb_DoWork(object sender, DoWorkEventArgs e)
		{
			BackgroundWorker Worker = (BackgroundWorker)sender;
			// These counts fix the number of passes in each phase and the total used for progress,
			// even if rows change during the run.
			int CountSend = ModSQLite.CountSendWebData(), CountUser = ModSQLite.CountSendWebUser();
			Console.WriteLine("Send Data : " + Conversions.ToString(CountSend) + " Records");
			Console.WriteLine("Send User : " + Conversions.ToString(CountUser) + " Records");
			// Each pass takes the next pending row after the last one tried, so a failed one is not taken again.
			string LastID = "0";
			if (CountUser > 0)
			{
				for (int i = 0, loopTo = CountUser - 1; i <= loopTo; i++)
				{
					// When no pending row is left, Row[0] is empty, and the pass only reports
					// progress.
					string[] Row = Strings.Split(ModSQLite.SelectRecord("Personnels", "ID", LastID, ">", "ID;Name;Service;Email;Statuts", "*", "", "", "=", "", "", "", "", "And (Web is NULL or Web='') Order By ID Limit 1"), ";", -1, CompareMethod.Binary);
					LastID = Row[0];
					Console.WriteLine("Send User ID : " + Row[0] + " (" + Conversions.ToString(i) + ")");
					// The ID and Internet checks run first, so SendUserWeb is not called offline
					// or for an empty row.
					if (Row[0] != string.Empty && ModVariable.Internet && ModPostVersion.SendUserWeb(Conversions.ToInteger(Row[0]), Row[1], Row[2], Row[3], Conversions.ToInteger(Row[4])))
					{

						Console.WriteLine("Update Personnels Send Data ID : " + Row[1]);
						// Stamping Web with the current time takes the row out of the pending
						// query.
						ModSQLite.UpdateRecord("Personnels", Conversions.ToString(Conversions.ToInteger(Row[0])), "Web", ModSQLite.DateToDB(DateAndTime.Now, true), "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "");
					}

					// Progress is i divided by (total − 1) as a percentage. With 3 users and 2
					// records, the user passes report 0, 25 and 50; with a single item overall,
					// the bar goes straight to 100.
					Worker.ReportProgress(CountSend + CountUser > 1 ? (int)Conversion.Int(i / (double)(CountSend + CountUser - 1) * 100d) : 100);
					// Cancellation is checked only after each row. Breaking here still lets the
					// record phase start, and that phase checks again after its first row.
					if (Worker.CancellationPending)
						break;
				}
			}

			if (CountSend > 0)
			{
				LastID = "0";
				for (int i = 0, loopTo1 = CountSend - 1; i <= loopTo1; i++)
				{
					// Takes only records with Etat "False", an ID above LastID and no Web stamp.
					// LastID is reset so this phase starts from the lowest ID.
					string[] Row = Strings.Split(ModSQLite.SelectRecord("Pointages", "Etat", "False", "=", "ID;IDUtilisateur;Debut;Fin;Type;Designation", "*", "ID", LastID, ">", "", "", "", "", "And (Web is NULL or Web='') Order By ID Limit 1"), ";", -1, CompareMethod.Binary);
					LastID = Row[0];
					Console.WriteLine("Send Data ID : " + Row[0] + " (" + Conversions.ToString(i) + ")");
					if (Row[0] != string.Empty && ModVariable.Internet)
					{
						string Type = "???";
						// The numeric type selects a localized label that is sent with the number.
						// Unlisted type values keep "???".
						switch (Conversions.ToInteger(Row[4]))
						{
							case 1: // Arrivée
								Type = ModLang.Lang.Work;
								break;
							case 2: // Pause
								Type = ModLang.Lang.Pause;
								break;
							case 3: // Repas
								Type = ModLang.Lang.Repas;
								break;
							case 4: // Absence
								Type = ModLang.Lang.Absence;
								break;
							case 5: // Maladie
								Type = ModLang.Lang.Maladie;
								break;
							case 6: // Congé
								Type = ModLang.Lang.Conge;
								break;
							case 7: // Recup
								Type = ModLang.Lang.RecoveryTime;
								break;
							case 8: // RTT
								Type = ModLang.Lang.RTT;
								break;
						}

						// Debut and Fin must parse as dates, or ToDate throws before the upload.
						if (ModPostVersion.SendDataWeb(Conversions.ToInteger(Row[0]), Conversions.ToInteger(Row[1]), Conversions.ToDate(Row[2]), Conversions.ToDate(Row[3]), Type, Conversions.ToInteger(Row[4]), Row[5]))
						{
							Console.WriteLine("Update Pointages Send Data ID : " + Row[0]);
							ModSQLite.UpdateRecord("Pointages", Conversions.ToString(Conversions.ToInteger(Row[0])), "Web", ModSQLite.DateToDB(DateAndTime.Now, true), "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "");
						}
					}

					// Records follow the users in the combined progress.
					Worker.ReportProgress(CountSend + CountUser > 1 ? (int)Conversion.Int((CountUser + i) / (double)(CountSend + CountUser - 1) * 100d) : 100);
					if (Worker.CancellationPending)
						break;
				}
			}

			// Walks from last to first, so RemoveAt on a successful deletion does not shift
			// entries not yet visited. Failed deletions stay in the list for a later run.
			if (ModParam.Params.ListDelWeb.Count > 0)
			{
				for (int i = ModParam.Params.ListDelWeb.Count - 1; i >= 0; i -= 1)
				{
					if (ModPostVersion.DelOneDataWeb(ModParam.Params.ListDelWeb[i]))
						ModParam.Params.ListDelWeb.RemoveAt(i);
				}
			}
		}

		/// <summary>
		/// ProgressChanged is raised on the UI thread, so the bar can be set directly here.
		/// </summary>
		private void BackgroundWorker_DataWeb_ProgressChanged(object sender, ProgressChangedEventArgs e)
		{
			BProgBar_Web.Value = e.ProgressPercentage;
			BProgBar_Web.Refresh();
		}

		private void BackgroundWorker_DataWeb_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
		{
			// Resets and hides the bar, clears the running flag and records when this upload round
			// ended.
			BProgBar_Web.Value = 0;
			BProgBar_Web.Visible = false;
			TSendData = false;
			LastSendData = DateAndTime.Now;
		}

		/// <summary>
		/// When barcode input is on, this empties the barcode box and focuses it so the next scan
		/// goes there.
		/// </summary>
		private void BarcodeSet()
		{
			if (ModParam.Params.ActiveBarcode)
			{
				TextBox_Barcode.Text = string.Empty;
				TextBox_Barcode.Focus();
			}
		}
		#endregion
	}
}
