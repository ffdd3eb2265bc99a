/*
 * Runs the whole import against a real SQL Server database. ImportDatabase is an xUnit class
 * fixture, built once for the test class. Its constructor inserts the agencies, office, user,
 * clients and code rows that the import looks up, and points the active centre row at them. It
 * also offers query helpers, an Import method that drives ResControl, and a reader for mails
 * stored as .eml files in a folder. Each test imports the sample XML under its own client name so
 * its rows can be found. Tests that change shared settings restore them in finally blocks.
 */
using System;
using System.Collections;
using System.Data;
using System.Data.SqlClient;
using System.IO;
using System.Linq;
using Xunit;

namespace ReservationInterface.Tests
{
	/// <summary>
	/// The rows an individual-reservation import looks up, added once to the test database (SQL
	/// stand-in with db/'s settings rows: the centre and the position-number options): the centre is
	/// pointed at an import user whose office's agency allows the import, at a default realize service
	/// and at 127.0.0.1 as SMTP host.
	/// </summary>
	public class ImportDatabase
	{
		/// <summary>
		/// TEST_SQL and TEST_MAIL_DIR override these two settings.
		/// </summary>
		public readonly string ConnectionString = Env("TEST_SQL", "Data Source=127.0.0.1,14330;Initial Catalog=Iserver;User ID=sa;Password=sa;Pooling=false");
		public readonly string MailDir = Env("TEST_MAIL_DIR", Path.Combine(Path.GetTempPath(), "smtp-mail"));
		public const string ImportUserMail = "import.user@agency.example";
		/// <summary>
		/// These hold the identity values of the three agencies the constructor inserts.
		/// TourOperatorTrag and SalesTrag go into the sample XML placeholders.
		/// </summary>
		public int CenterTrag, TourOperatorTrag, SalesTrag;

		/// <summary>
		/// An empty variable counts as unset, so the fallback is used.
		/// </summary>
		private static string Env(string name, string fallback)
		{
			string v = Environment.GetEnvironmentVariable(name);
			return string.IsNullOrEmpty(v) ? fallback : v;
		}

		/// <summary>
		/// nameValues alternates parameter name and value, so its length must be even. With an odd
		/// length, the last name has no value and the loop throws IndexOutOfRangeException. Each
		/// call opens a new connection and disposes it.
		/// </summary>
		public object Scalar(string sql, params object[] nameValues)
		{
			using (SqlConnection conn = new SqlConnection(ConnectionString))
			{
				SqlCommand cmd = new SqlCommand(sql, conn);
				for (int i = 0; i < nameValues.Length; i += 2)
					cmd.Parameters.AddWithValue((string)nameValues[i], nameValues[i + 1]);
				conn.Open();
				return cmd.ExecuteScalar();
			}
		}

		/// <summary>
		/// Uses the same name/value pairing as Scalar. Fill opens and closes the connection itself.
		/// </summary>
		public DataTable Rows(string sql, params object[] nameValues)
		{
			SqlDataAdapter da = new SqlDataAdapter(sql, ConnectionString);
			for (int i = 0; i < nameValues.Length; i += 2)
				da.SelectCommand.Parameters.AddWithValue((string)nameValues[i], nameValues[i + 1]);
			DataTable dt = new DataTable();
			da.Fill(dt);
			return dt;
		}

		private int Insert(string sql, params object[] nameValues)
		{
			// Appending SELECT @@IDENTITY lets the same command return the key the insert just
			// produced.
			return Convert.ToInt32(Scalar(sql + "; SELECT @@IDENTITY", nameValues));
		}

		/// <summary>Inserts a named code row unless db/ has one.</summary>
		private void Ensure(string table, string nameColumn, string name)
		{
			// COUNT(*) comes back as a boxed int, so Equals(0) compares int with int. Table and
			// column names are concatenated into the SQL, and only the value is a parameter.
			if (Scalar("SELECT COUNT(*) FROM " + table + " WHERE " + nameColumn + " = @n", "@n", name).Equals(0))
				Scalar("INSERT INTO " + table + " (" + nameColumn + ") VALUES (@n)", "@n", name);
		}

		/// <summary>
		/// The centre agency allows import and the other two do not. The office and the import user
		/// hang off the centre agency. The fixed tech ids 9101, 9201 and 9301 to 9303 are the
		/// values the tests assert against.
		/// </summary>
		public ImportDatabase()
		{
			CenterTrag = Insert("INSERT INTO istTravelAgency (trag_SysActive, trag_IsReservationImportAllowed, trag_UID) VALUES (1, 1, 'CENTER')");
			TourOperatorTrag = Insert("INSERT INTO istTravelAgency (trag_SysActive, trag_IsReservationImportAllowed, trag_UID) VALUES (1, 0, 'TOUR')");
			SalesTrag = Insert("INSERT INTO istTravelAgency (trag_SysActive, trag_IsReservationImportAllowed, trag_UID) VALUES (1, 0, 'SALES')");
			Scalar("INSERT INTO istOffice (office_TechId, office_SysActive, office_Name, office_trag_UniId) VALUES (9101, 1, 'Import office', @t)", "@t", CenterTrag);
			Scalar("INSERT INTO istUser (user_TechId, user_SysActive, user_Name, user_EmailAddress, user_office_TechId) VALUES (9201, 1, 'Import', @m, 9101)", "@m", ImportUserMail);
			// One statement serves the three clients. Only the tour operator has the organizer
			// flag, only the reseller has the reseller flag, and each client belongs to its own
			// agency.
			string client = "INSERT INTO istClient (client_TechId, client_SysActive, client_Name, client_Organizer, client_Reseller, client_trag_UniId) VALUES (@id, 1, @n, @o, @r, @t)";
			Scalar(client, "@id", 9301, "@n", "Own office", "@o", false, "@r", false, "@t", CenterTrag);
			Scalar(client, "@id", 9302, "@n", "Tour operator", "@o", true, "@r", false, "@t", TourOperatorTrag);
			Scalar(client, "@id", 9303, "@n", "Reseller", "@o", false, "@r", true, "@t", SalesTrag);
			// Updates every active centre row. The import user, catalog code, default realize
			// service and centre agency set here are what the first test reads back from the
			// reservation and its details.
			Scalar("UPDATE istCenter SET center_ImportUser_TechId = 9201, center_IndividualCatalogCode = 'EGY', center_Default_realserv_TechId = 9401, center_trag_UniId = @t, center_SMTPHost = '127.0.0.1' WHERE center_SysActive = 1", "@t", CenterTrag);
			// Ensure leaves existing rows alone, so these lookups work whether or not the database
			// scripts already hold them. The program row, by contrast, is inserted on every
			// fixture run.
			Ensure("istCurrency", "curr_Name", "HUF");
			Ensure("istCountry", "country_Code", "HU");
			Ensure("istUnitType", "unittype_Name", "FŐ/TURNUS");
			Ensure("istUnitType", "unittype_Name", "FŐ/ÉJ");
			Ensure("istAccomodation", "accom_Name", "Hotel Napfény");
			Scalar("INSERT INTO istProgram (prog_SysActive, prog_Name, prog_Code) VALUES (1, @n, 'BN25')", "@n", "Balaton nyár");
		}

		public int Id(string sql, string name)
		{
			return Convert.ToInt32(Scalar(sql, "@n", name));
		}

		/// <summary>The import job as the service runs it (IserverService.ProcessIndividualReservation).</summary>
		public ResControl Import(string xml)
		{
			// ResControl gets the raw XML and an unopened connection. DoCommand receives the
			// fixture and a table whose command key is import. Exceptions from the import reach
			// the caller, which the Assert.Throws tests rely on.
			ResControl rc = new ResControl(xml, new SqlConnection(ConnectionString));
			Hashtable h = new Hashtable();
			h.Add("command", "import");
			rc.DoCommand(this, h);
			return rc;
		}

		/// <summary>Mails the SMTP sink stored for the import user that contain the given text.</summary>
		public string[] Mails(string text)
		{
			// A missing folder yields no mails. Otherwise every .eml file is read on each call, so
			// mails from earlier tests count too unless text narrows the match to one reservation.
			if (!Directory.Exists(MailDir))
				return new string[0];
			return Directory.GetFiles(MailDir, "*.eml").Select(f => File.ReadAllText(f))
				.Where(m => m.Contains(ImportUserMail) && m.Contains(text)).ToArray();
		}
	}

	/// <summary>
	/// One ImportDatabase is shared by all these tests, so rows and setting changes persist between
	/// them. Client names and res_TechId keep each test's checks on its own rows.
	/// </summary>
	public class ReservationImportTests : IClassFixture<ImportDatabase>
	{
		private readonly ImportDatabase db;

		public ReservationImportTests(ImportDatabase db)
		{
			this.db = db;
		}

		private string Xml(string clientName)
		{
			// Fills the placeholders with this fixture's agency ids and replaces the sample client
			// name, so each test's reservation can be found by client name.
			return ResXmlParserTests.SampleXml(db.TourOperatorTrag.ToString(), db.SalesTrag.ToString()).Replace("Kiss Anna</megrendelo_nev>", clientName + "</megrendelo_nev>");
		}

		/// <summary>The last service's accommodation renamed to one that is not in the database.</summary>
		private static string UnknownAccommodation(string xml)
		{
			// Only the last occurrence changes, so earlier services still name a hotel that
			// exists.
			int last = xml.LastIndexOf("Hotel Napfény");
			return xml.Substring(0, last) + "Nincs ilyen szálló" + xml.Substring(last + "Hotel Napfény".Length);
		}

		[Fact]
		public void ImportsAReservationWithItsServicesAndPassengersAndMailsTheImportUser()
		{
			ResControl rc = db.Import(Xml("Kiss Anna"));
			// After the import, the model's row holds the key that the insert returned.
			int techId = (int)rc.ResModel.Table.Rows[0]["res_TechId"];

			DataTable res = db.Rows("SELECT * FROM istReservation WHERE res_TechId = @t AND res_SysActive = 1", "@t", techId);
			Assert.Single(res.Rows);
			DataRow r = res.Rows[0];
			Assert.Equal("Kiss Anna", r["res_ClientName"]);
			Assert.Equal(db.Id("SELECT curr_UniId FROM istCurrency WHERE curr_Name = @n", "HUF"), r["res_curr_UniId"]);
			Assert.Equal(db.Id("SELECT country_UniId FROM istCountry WHERE country_Code = @n", "HU"), r["res_ClientCountry_UniId"]);
			Assert.Equal(db.Id("SELECT prog_UniId FROM istProgram WHERE prog_Name = @n", "Balaton nyár"), r["res_program_UniId"]);
			Assert.Equal(9302, r["res_client_TechId_TourOperator"]);
			Assert.Equal(9303, r["res_client_TechId_Sales"]);
			Assert.Equal(9201, r["res_user_TechId"]);
			Assert.Equal(9101, r["res_office_TechId"]);
			Assert.Equal(5, r["res_restype_UniId"]);
			// The position number is built from the tour operator agency's UID, the centre's
			// catalog code and the program code set by the fixture, followed by the two travel
			// dates.
			Assert.Equal("TOUR-EGY-BN25-250701-250708", r["res_PositionNumber"]);
			Assert.Equal(250000m, r["res_Price"]);
			Assert.Equal(true, r["res_StornoInsurance"]);
			string number = (string)r["res_Number"];
			Assert.NotEqual("", number);

			DataTable det = db.Rows("SELECT * FROM istReservationDetail WHERE resdet_res_TechId = @t ORDER BY resdet_UniId", "@t", techId);
			// Ordering by resdet_UniId returns the services in the order they were inserted.
			Assert.Equal(new object[] { "Szállás félpanzióval", "Idegenforgalmi adó" }, det.Rows.Cast<DataRow>().Select(d => d["resdet_Name"]));
			int hotel = db.Id("SELECT accom_UniId FROM istAccomodation WHERE accom_Name = @n", "Hotel Napfény");
			Assert.All(det.Rows.Cast<DataRow>(), d => Assert.Equal(hotel, d["resdet_accom_UniId"]));
			// The named unit type is found; the empty one falls back to FŐ/TURNUS.
			Assert.Equal(db.Id("SELECT unittype_UniId FROM istUnitType WHERE unittype_Name = @n", "FŐ/ÉJ"), det.Rows[0]["resdet_unittype_UniId"]);
			Assert.Equal(db.Id("SELECT unittype_UniId FROM istUnitType WHERE unittype_Name = @n", "FŐ/TURNUS"), det.Rows[1]["resdet_unittype_UniId"]);
			Assert.Equal(9401, det.Rows[0]["resdet_realizeservice_TechId"]);
			Assert.Equal(9301, det.Rows[0]["resdet_client_TechId"]);
			Assert.Equal(210000m, Convert.ToDecimal(det.Rows[0]["resdet_PriceSum"]));

			DataTable pass = db.Rows("SELECT * FROM istReservationPassenger WHERE respass_res_TechId = @t ORDER BY respass_UniId", "@t", techId);
			Assert.Equal(new object[] { "Kiss Anna", "Kiss Bence" }, pass.Rows.Cast<DataRow>().Select(p => p["respass_Name"]));
			Assert.Equal(new object[] { true, false }, pass.Rows.Cast<DataRow>().Select(p => p["respass_Main"]));
			Assert.Equal(new DateTime(2015, 9, 30), pass.Rows[1]["respass_DateOfBirth"]);

			// Exactly one event of type 128 must exist whose Param1 pairs this res_Number with
			// this res_TechId.
			Assert.Equal(1, Convert.ToInt32(db.Scalar("SELECT COUNT(*) FROM istEventLog WHERE eventlog_eventtype_UniId = 128 AND eventlog_Param1 = @p",
				"@p", "res_Number: " + number + " / res_TechId: " + techId)));
			// The import user gets exactly one mail naming this res_TechId, and that mail also
			// carries the reservation number.
			string mail = Assert.Single(db.Mails("ResTechId: " + techId));
			Assert.Contains("ResNumber: " + number, mail);
		}

		[Fact]
		public void TheImportUserIsMailedWhenTheCentreHasNoInsuranceSendingRow()
		{
			// Empties istCenterInsuranceSending for this test. The finally block puts back a row
			// for centre 1 whether or not the asserts pass.
			db.Scalar("DELETE FROM istCenterInsuranceSending");
			try
			{
				int techId = (int)db.Import(Xml("Biztositas Nelkul")).ResModel.Table.Rows[0]["res_TechId"];
				Assert.Single(db.Mails("ResTechId: " + techId));
			}
			finally
			{
				db.Scalar("INSERT INTO istCenterInsuranceSending (centerinssend_center_UniId) VALUES (1)");
			}
		}

		[Fact]
		public void WithTheMailServerDownTheImportStillSucceedsOrFailsOnItsOwnAndIsLogged()
		{
			// Moves SMTP to another host. The successful import must still save the reservation
			// and log a type 128 event whose Param2 starts with the no-mail text. The failing
			// import must still throw ResException and add one type 129 event. That count is taken
			// before and after because other tests may already have logged the same failure.
			db.Scalar("UPDATE istCenter SET center_SMTPHost = '127.0.0.2' WHERE center_SysActive = 1");
			try
			{
				int techId = (int)db.Import(Xml("Levelezes Nelkul")).ResModel.Table.Rows[0]["res_TechId"];
				Assert.Equal(1, Convert.ToInt32(db.Scalar("SELECT COUNT(*) FROM istReservation WHERE res_TechId = @t", "@t", techId)));
				Assert.Equal(1, Convert.ToInt32(db.Scalar("SELECT COUNT(*) FROM istEventLog WHERE eventlog_eventtype_UniId = 128 AND eventlog_Param1 LIKE @p AND eventlog_Param2 LIKE 'E-mail küldés nem történt!%'",
					"@p", "%res_TechId: " + techId)));

				string failures = "SELECT COUNT(*) FROM istEventLog WHERE eventlog_eventtype_UniId = 129 AND eventlog_Param1 LIKE 'ReservationInterface.ResException: Ilyen nevű szállás nincs az adatbázisban!%'";
				int logged = Convert.ToInt32(db.Scalar(failures));
				Assert.Throws<ResException>(() => db.Import(UnknownAccommodation(Xml("Levelezes Nelkul Hibas"))));
				Assert.Equal(logged + 1, Convert.ToInt32(db.Scalar(failures)));
			}
			finally
			{
				db.Scalar("UPDATE istCenter SET center_SMTPHost = '127.0.0.1' WHERE center_SysActive = 1");
			}
		}

		[Fact]
		public void AnUnknownAccommodationRollsTheWholeReservationBack()
		{
			// No reservation row with this client name may remain after the throw, and exactly one
			// mail must carry the failure text. The same failure in the mail-server test is not
			// mailed, so it does not break this single-mail check.
			Assert.Throws<ResException>(() => db.Import(UnknownAccommodation(Xml("Rollback Teszt"))));
			Assert.Equal(0, Convert.ToInt32(db.Scalar("SELECT COUNT(*) FROM istReservation WHERE res_ClientName = @n", "@n", "Rollback Teszt")));
			Assert.Single(db.Mails("Ilyen nevű szállás nincs az adatbázisban!"));
		}

		[Fact]
		public void AnOfficeNotAllowedToImportGetsNothingImported()
		{
			// Turning off the centre agency's flag must block the import with no row saved and a
			// mail naming the exception. The finally block turns the flag back on for the other
			// tests.
			db.Scalar("UPDATE istTravelAgency SET trag_IsReservationImportAllowed = 0 WHERE trag_UniId = @t", "@t", db.CenterTrag);
			try
			{
				Assert.Throws<ReservationImportNotAllowedException>(() => db.Import(Xml("Tiltott Iroda")));
				Assert.Equal(0, Convert.ToInt32(db.Scalar("SELECT COUNT(*) FROM istReservation WHERE res_ClientName = @n", "@n", "Tiltott Iroda")));
				Assert.Single(db.Mails("ReservationImportNotAllowedException"));
			}
			finally
			{
				db.Scalar("UPDATE istTravelAgency SET trag_IsReservationImportAllowed = 1 WHERE trag_UniId = @t", "@t", db.CenterTrag);
			}
		}
	}
}
