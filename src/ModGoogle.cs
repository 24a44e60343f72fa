/*
 * Records time-clock periods as events in the user's primary Google Calendar. GetCredential reads
 * OAuth client secrets from credentials.json beside the executable and authorizes through the web
 * broker. It stores tokens under ModVariable.AppPath so later calls can reuse them. Authenticate
 * only checks that offline mode is off and that credentials and a service can be built, returning
 * false on any exception. UpdateCalendar maps a period type code to a localized description and a
 * colour id, then inserts one event spanning the given start and end.
 */
using System;
using System.IO;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using Google.Apis.Auth.OAuth2;
using Google.Apis.Calendar.v3;
using Google.Apis.Calendar.v3.Data;
using Google.Apis.Services;
using Google.Apis.Util.Store;

namespace BelbeFen
{
    public static class ModGoogle
    {
        private const string ApplicationName = "TELBELIX Time Clock";
        /// <summary>
        /// The events scope is enough to list and insert events on the user's calendars.
        /// </summary>
        private static readonly string[] Scopes = new string[] { CalendarService.Scope.CalendarEvents };

        private static UserCredential GetCredential()
        {
            using (FileStream stream = new FileStream(Path.Combine(Application.StartupPath, "credentials.json"), FileMode.Open, FileAccess.Read))
            {
                // FileDataStore is created with fullPath set to true, so tokenPath is used as the
                // folder itself. token.json is therefore a directory that holds the stored tokens.
                string tokenPath = Path.Combine(ModVariable.AppPath, "token.json");
                // Result blocks the calling thread until authorization completes, which can
                // include waiting for the user's browser consent. Failures surface as an
                // AggregateException.
                return GoogleWebAuthorizationBroker.AuthorizeAsync(
                    GoogleClientSecrets.Load(stream).Secrets,
                    Scopes,
                    "user",
                    CancellationToken.None,
                    new FileDataStore(tokenPath, true),
                    null).Result;
            }
        }

        public static bool Authenticate()
        {
            // When offline, this returns false before any credential file is opened.
            if (!ModVariable.Internet)
                return false;

            try
            {
                UserCredential credential = GetCredential();
                BaseClientService.Initializer initializer = new BaseClientService.Initializer();
                initializer.HttpClientInitializer = credential;
                initializer.ApplicationName = ApplicationName;
                using (CalendarService service = new CalendarService(initializer))
                {
                    service.Events.List("primary");
                }
                return true;
            }
            catch (Exception ex)
            {
                ModVariable.Log_Write(MethodBase.GetCurrentMethod().Name + " : " + ex.Message);
                return false;
            }
        }

        public static void UpdateCalendar(string User, int Type, DateTime TimeDeb, DateTime TimeEnd)
        {
            if (!ModVariable.Internet)
                return;

            // This call sits outside the try below, so a missing credentials.json or a failed
            // authorization propagates to the caller instead of being logged.
            UserCredential credential = GetCredential();
            BaseClientService.Initializer initializer = new BaseClientService.Initializer();
            initializer.HttpClientInitializer = credential;
            initializer.ApplicationName = ApplicationName;
            using (CalendarService service = new CalendarService(initializer))
            {
                string description = "";
                int colorId = 0;
                // Codes 4, 5 and 6 share colour id 4, and code 6 yields ModLang.Lang.Conge with
                // ColorId "4". Any other code keeps an empty description and colour id 0, sent as
                // "0".
                switch (Type)
                {
                    case 1:
                        description = ModLang.Lang.Work;
                        colorId = 2;
                        break;
                    case 2:
                        description = ModLang.Lang.Pause;
                        colorId = 6;
                        break;
                    case 4:
                        description = ModLang.Lang.Absence;
                        colorId = 4;
                        break;
                    case 6:
                        description = ModLang.Lang.Conge;
                        colorId = 4;
                        break;
                    case 5:
                        description = ModLang.Lang.Maladie;
                        colorId = 4;
                        break;
                    case 3:
                        description = ModLang.Lang.Repas;
                        colorId = 1;
                        break;
                }

                // Start and End take the given DateTime values as they are. Turning off default
                // reminders without adding overrides leaves the event with no reminders.
                Event calendarEvent = new Event()
                {
                    Summary = "TELBELIX Pointeuse : " + User,
                    Description = description,
                    Start = new EventDateTime() { DateTime = TimeDeb },
                    End = new EventDateTime() { DateTime = TimeEnd },
                    Reminders = new Event.RemindersData() { UseDefault = false },
                    ColorId = colorId.ToString()
                };

                try
                {
                    // The "primary" calendar id targets the main calendar of the authorized
                    // account.
                    service.Events.Insert(calendarEvent, "primary").Execute();
                }
                catch (Exception ex)
                {
                    // Insert failures are logged and swallowed, so the caller gets no signal that
                    // the event was not created.
                    ModVariable.Log_Write("Error: Google Agenda : \r\n" + MethodBase.GetCurrentMethod().Name + " : " + ex.Message);
                }
            }
        }
    }
}
