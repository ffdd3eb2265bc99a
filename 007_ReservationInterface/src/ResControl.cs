/*
 * Imports a reservation from XML into the database and reports the outcome. On an "import"
 * command, ResControl.DoCommand uses the Commons lookups to check that the travel agency of the
 * import user's office allows reservation import. It then parses the XML into the three
 * reservation tables held by ResModel, optionally overwrites fields, and has ResModel save.
 * Success or failure is emailed to the import user when an address and an SMTP host are found, and
 * is written to the event log; failures are rethrown.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Collections;
using CaltaVik;

namespace ReservationInterface
{
    /// <summary>
    /// Static lookups that resolve the center's import user and that user's office and email
    /// address; each call runs its own queries.
    /// </summary>
    public class Commons
	{
		private const string GETCENTERIMPORTUSERTECHID_COMMAND = "select center_ImportUser_TechId from istCenter where center_SysActive = 1";
		private const string GETCENTERIMPORTUSEROFFICETECHID_COMMAND = "select user_office_TechId from istUser where user_SysActive = 1 and user_TechId = @TechId";
		private const string GETIMPORTUSEREMAIL_COMMAND = "select user_EmailAddress from istUser where user_SysActive = 1 and user_TechId = @TechId";

		private const string CENTERIMPORTUSERTECHID_IS_ZERO = "A center táblában a center_ImportUser_TechId mező 0!";
		private const string CENTERIMPORTUSER_IS_NOT_IN_ISTUSER = "A center táblában levő ImportUserhez nincs felhasználó a istUser táblában!";

		private Commons() { }
        
		/// <summary>
		/// Builds an adapter whose SelectCommand has the given text and command type; callers add
		/// any parameters and then call Fill, which opens a closed connection and closes it again
		/// afterwards.
		/// </summary>
		public static SqlDataAdapter InitDA(bool storedproc, string commandtext, SqlConnection conn)
		{
			SqlDataAdapter da = new SqlDataAdapter();
			da.SelectCommand = new SqlCommand();
			if (storedproc)
				da.SelectCommand.CommandType = CommandType.StoredProcedure;
			else
				da.SelectCommand.CommandType = CommandType.Text;
			da.SelectCommand.Connection = conn;
			da.SelectCommand.CommandText = commandtext;
			return da;
		}

		/// <summary>
		/// Reads only the first row returned for active centers; an empty result and a zero id are
		/// both treated as missing and raise ResException.
		/// </summary>
		public static int GetCenterImportUserTechId(SqlConnection conn)
		{
			SqlDataAdapter da = InitDA(false, GETCENTERIMPORTUSERTECHID_COMMAND, conn);
			DataTable dt = new DataTable();
			da.Fill(dt);
			if ((dt.Rows.Count > 0) && ((int)dt.Rows[0]["center_ImportUser_TechId"] != 0))
				return (int)dt.Rows[0]["center_ImportUser_TechId"];
			else
				throw new ResException(CENTERIMPORTUSERTECHID_IS_ZERO);
		}

		/// <summary>
		/// Resolves the import user id first, which is a separate query that can throw on its own,
		/// then returns the office id from the first matching active user row; no row raises
		/// ResException.
		/// </summary>
		public static int GetCenterImportUserOfficeTechId(SqlConnection conn)
		{
			SqlDataAdapter da = InitDA(false, GETCENTERIMPORTUSEROFFICETECHID_COMMAND, conn);
			da.SelectCommand.Parameters.AddWithValue("@TechId", Commons.GetCenterImportUserTechId(conn));
			DataTable dt = new DataTable();
			da.Fill(dt);
			if (dt.Rows.Count > 0)
				return (int)dt.Rows[0]["user_office_TechId"];
			else
				throw new ResException(CENTERIMPORTUSER_IS_NOT_IN_ISTUSER);
		}

		/// <summary>
		/// Uses the same two-step lookup as the office id, but returns the import user's email
		/// address.
		/// </summary>
		public static string GetImportUserEmail(SqlConnection conn)
		{
			SqlDataAdapter da = InitDA(false, GETIMPORTUSEREMAIL_COMMAND, conn);
			da.SelectCommand.Parameters.AddWithValue("@TechId", Commons.GetCenterImportUserTechId(conn));
			DataTable dt = new DataTable();
			da.Fill(dt);
			if (dt.Rows.Count > 0)
				return (string)dt.Rows[0]["user_EmailAddress"];
			else
				throw new ResException(CENTERIMPORTUSER_IS_NOT_IN_ISTUSER);
		}
    }

	/// <summary>
	/// Holds the XML text, the connection and the model for one import; ResModel owns the header
	/// table and, through its detail and passenger submodels, the other two tables.
	/// </summary>
	public class ResControl : AbstractControl
	{
		private string _xml;
		private ResModel _rm;
		private SqlConnection _conn;
        
		private const string EMAILFROM = "reservationinterface@vendor.example";
		private const string EMAILACCESS = "";
		private const string NEWLINE = "\n";

		private const string EMAILIMPORTSUCCESSFULSUBJECT = "Egyéni foglalás interfész: Import OK!";
		private const string EMAILIMPORTSUCCESSFULMESSAGEBEGIN = "ReservationInterface: Import is successful";
		private const string EMAILIMPORTSUCCESSFUL_RESTECHID_TEXT = "ResTechId: ";
		private const string EMAILIMPORTSUCCESSFUL_RESNUMBER_TEXT = "ResNumber: ";
		private const string EMAILIMPORTSUCCESSFUL_RESBOOKINGDATE_TEXT = "ResBookingDate: ";

		private const string EMAILIMPORTFAILEDSUBJECT = "Egyéni foglalás interfész: Import sikertelen!";
		private const string EMAILIMPORTFAILEDMESSAGEBEGIN = "ReservationInterface: Import failed";

		private const string EVENTLOGFORM = "Egyéni foglalás interfész";
		private const int PARAM1MAXLENGTH = 200;
		private const int RESERVATIONSUCCESSFUL_EVENTYPEUNIID = 128;
		private const int RESERVATIONFAILED_EVENTYPEUNIID = 129;
		private const string EMAILNOTSENTMESSAGE = "E-mail küldés nem történt! Importáló user email címe nem szabályos vagy üres, vagy az SMTP host nincs beállítva!";

		private const string ISRESERVATIONIMPORTALLOWED_SELECT = "select trag_IsReservationImportAllowed from istTravelAgency inner join istOffice on istTravelAgency.trag_UniId = istOffice.office_trag_UniId where istTravelAgency.trag_SysActive = 1 and istOffice.office_SysActive = 1 and office_TechId = @OfficeTechId";
		private const string ISRESERVATIONIMPORTALLOWED_RESEXCEPTION_MESSAGE = "Az importáló user irodájának nincs megfelelő iroda a istTravelAgency táblában!";

		/// <summary>
		/// The first active center row supplies the host.
		/// </summary>
		private const string EMAILSMTP_SELECT = "select center_SMTPHost from istCenter where center_SysActive = 1";
		
		public ResModel ResModel
		{
			get { return _rm; }
			set { _rm = value; }
		}

		private string EmailFrom
		{
			get { return EMAILFROM; }
		}
        
		private string EmailAccess
		{
			get { return EMAILACCESS; }
		}

		/// <summary>
		/// Runs the import-user queries on every read, so SendResponseEmail reads it once into a
		/// local.
		/// </summary>
		private string EmailTo
		{
			get 
			{ 
				return Commons.GetImportUserEmail(_conn);
			}
		}

		/// <summary>
		/// Returns an empty string when there is no active center row, which SendResponseEmail
		/// treats as having no SMTP host.
		/// </summary>
		private string EmailSmtp
		{
			get 
			{ 
				SqlDataAdapter da = Commons.InitDA(false, EMAILSMTP_SELECT, _conn);
				DataTable dt = new DataTable();
				da.Fill(dt);
				if (dt.Rows.Count > 0)
					return (string)dt.Rows[0]["center_SMTPHost"];
				else
					return "";

			}
		}

		/// <summary>
		/// Chains three queries: the import user, that user's office, then the flag of the active
		/// travel agency joined to that active office. A missing agency row raises ResException
		/// rather than returning false.
		/// </summary>
		private bool isReservationImportAllowed
		{
			get
			{
				SqlDataAdapter da = Commons.InitDA(false, ISRESERVATIONIMPORTALLOWED_SELECT, _conn);
				da.SelectCommand.Parameters.AddWithValue("@OfficeTechId", Commons.GetCenterImportUserOfficeTechId(_conn));
				DataTable dt = new DataTable();
				da.Fill(dt);
				if (dt.Rows.Count > 0)
					return (bool)dt.Rows[0]["trag_IsReservationImportAllowed"];
				else
					throw new ResException(ISRESERVATIONIMPORTALLOWED_RESEXCEPTION_MESSAGE);
			}
		}
		
		/// <summary>
		/// Creates a new typed dataset, hands its three tables to the model and its two submodels,
		/// and calls Init only after all three are assigned. The base receives null.
		/// </summary>
		public ResControl(string xml, SqlConnection conn) : base (null) 
		{
			_xml = xml;
			_conn = conn;
			this.ResModel = new ResModel(conn);
			ReservationDS ds = new ReservationDS();   
			ReservationDS.istReservationDataTable resTable = (ReservationDS.istReservationDataTable)ds.Tables["istReservation"];
			ReservationDS.istReservationDetailDataTable resDetTable = (ReservationDS.istReservationDetailDataTable)ds.Tables["istReservationDetail"]; 
			ReservationDS.istReservationPassengerDataTable resPassTable = (ReservationDS.istReservationPassengerDataTable)ds.Tables["istReservationPassenger"]; 
			this.ResModel.Table = resTable;
			this.ResModel.ResDetModel.Table = resDetTable;
			this.ResModel.ResPassModel.Table = resPassTable;
			this.ResModel.Init();			
		}

		/// <summary>
		/// When setmyfields is true, writes one value into a named column of every row of each of
		/// the three tables. All six name and value keys are read, and respassfieldvalue is unboxed
		/// as int, so it must hold a boxed int.
		/// </summary>
		private void SetMyFields(Hashtable Args)
		{
			if (Args.Contains("setmyfields") && (bool)Args["setmyfields"])
			{
				foreach(DataRow dr in this.ResModel.Table.Rows)
				{
					dr[(string)Args["resfieldname"]] = (string)Args["resfieldvalue"];
				}
				foreach(DataRow dr in this.ResModel.ResDetModel.Table.Rows)
				{
					dr[(string)Args["resdetfieldname"]] = (string)Args["resdetfieldvalue"];
				}
				foreach(DataRow dr in this.ResModel.ResPassModel.Table.Rows)
				{
					dr[(string)Args["respassfieldname"]] = (int)Args["respassfieldvalue"];
				}
			}
		}

		/// <summary>
		/// Writes one event log entry on the model's transaction, opening the connection if needed
		/// and closing it afterwards. Success entries carry the number and tech id of the first
		/// reservation row; failure entries carry the exception text. Param2 notes when no email
		/// went out.
		/// </summary>
		private void Log(Exception ex, bool emailsent)
		{
			SqlCommand cmd = new SqlCommand();
			cmd.Connection = _conn;
			cmd.Transaction = ResModel.Transaction;
			if (cmd.Connection.State != ConnectionState.Open)
				cmd.Connection.Open();


			if (ex == null)
			{
				string Param1 = "";
				Param1 += "res_Number: " + this.ResModel.Table.Rows[0]["res_Number"].ToString();
				Param1 += " / ";
				Param1 += "res_TechId: " + this.ResModel.Table.Rows[0]["res_TechId"].ToString();
				string Param2 = "";
				if (!emailsent)
					Param2 += EMAILNOTSENTMESSAGE;
				Globals.WriteToLog(RESERVATIONSUCCESSFUL_EVENTYPEUNIID, EVENTLOGFORM, Param1, Param2, "", "", cmd);
			}
			else
			{
				string Param1 = ex.ToString();
				// Caps the text at PARAM1MAXLENGTH: a 350-character exception text is cut to its
				// first 200 characters, while a 150-character one is kept whole.
				if (Param1.Length >= PARAM1MAXLENGTH)
				{
					Param1 = "";
					Param1 = ex.ToString().Substring(0, PARAM1MAXLENGTH);
				}
				string Param2 = "";
				if (!emailsent)
					Param2 +=  EMAILNOTSENTMESSAGE;
				Globals.WriteToLog(RESERVATIONFAILED_EVENTYPEUNIID, EVENTLOGFORM, Param1, Param2, "", "", cmd);
			}
			
			cmd.Connection.Close();
		}

		/// <summary>
		/// Success text is the header plus three labeled lines from the first reservation row, with
		/// the booking date cut to its first 11 characters; failure text is the header followed by
		/// the full exception text.
		/// </summary>
		private string GenerateResponseEmail(Exception ex)
		{
			string IM = "";
			if (ex == null)
			{
				string ResTechID = this.ResModel.Table.Rows[0]["res_TechId"].ToString();
				string ResNum = this.ResModel.Table.Rows[0]["res_Number"].ToString();
				string ResBDate = this.ResModel.Table.Rows[0]["res_BookingDate"].ToString().Substring(0, 11);

				IM = EMAILIMPORTSUCCESSFULMESSAGEBEGIN;
				IM += NEWLINE;
				IM += EMAILIMPORTSUCCESSFUL_RESTECHID_TEXT;
				IM += ResTechID;
				IM += NEWLINE;
				IM += EMAILIMPORTSUCCESSFUL_RESNUMBER_TEXT;
				IM += ResNum;
				IM += NEWLINE;
				IM += EMAILIMPORTSUCCESSFUL_RESBOOKINGDATE_TEXT;
				IM += ResBDate;
			}
			else
			{
				string Message = ex.ToString();
				IM = EMAILIMPORTFAILEDMESSAGEBEGIN;
				IM += NEWLINE;
				IM += Message;
			}
			return IM;
		}
		
		/// <summary>
		/// Returns false without sending when the address is empty or malformed or the SMTP host is
		/// empty, and returns true once Send returns. Exceptions from the lookups or from Send
		/// reach the caller.
		/// </summary>
		private bool SendResponseEmail(Exception ex)
		{
			string EmailTo = this.EmailTo;
			string EmailSmtp = this.EmailSmtp;

			if ((EmailTo != "") && Globals.CheckInternetEmailFormat(EmailTo) && (EmailSmtp != ""))
			{

				if (ex == null)
				{
					string IM = GenerateResponseEmail(null);
					Email EmailSuccess = new Email(this.EmailFrom, EMAILIMPORTSUCCESSFULSUBJECT, 
						IM, this.EmailAccess, EmailTo, EmailSmtp);
					EmailSender.Send(EmailSuccess);
				}
				else
				{
					string IM = GenerateResponseEmail(ex);
					Email EmailFailed = new Email(this.EmailFrom, EMAILIMPORTFAILEDSUBJECT, 
						IM, this.EmailAccess, EmailTo, EmailSmtp);
					EmailSender.Send(EmailFailed);
				}

				return true;
			}
			else
				return false;
		}

		/// <summary>
		/// Email errors are swallowed so the log entry is still written and records that no email
		/// went out; the exception is then rethrown to DoCommand's caller.
		/// </summary>
		private void HandleException(Exception ex)
		{
			bool emailsent = false;
			try { emailsent = this.SendResponseEmail(ex); } catch (Exception) { }
			this.Log(ex, emailsent);
			throw ex;
		}

		/// <summary>
		/// Handles import and saveres; every command, these two included, is then passed on to the
		/// base.
		/// </summary>
		public override object DoCommand(object Sender, Hashtable Args)
		{
			if (Args.Contains("command") && ((string)Args["command"] == "import"))
			{
				try
				{
					// Checked before parsing, so when import is not allowed the tables are never
					// filled or saved.
					if (this.isReservationImportAllowed)
					{
						ResXmlParser rxp = new ResXmlParser((ReservationDS.istReservationDataTable) this.ResModel.Table, 
							(ReservationDS.istReservationDetailDataTable) this.ResModel.ResDetModel.Table, 
							(ReservationDS.istReservationPassengerDataTable) this.ResModel.ResPassModel.Table);
						rxp.ParseXml(_xml);
						// Overrides run after parsing, so they replace parsed values, and before
						// saving, so the saved rows include them.
						this.SetMyFields(Args);
						Hashtable MyArgs = new Hashtable();
						MyArgs.Add("command","saveres");
						this.ResModel.DoCommand(this, MyArgs); 

						// After a successful save, email and log failures are swallowed so they
						// cannot turn a saved import into a reported failure.
						bool emailsent = false;
						try { emailsent = this.SendResponseEmail(null); } catch (Exception) { }
						try { this.Log(null, emailsent); } catch (Exception) { }
					} 
					else
						throw new ReservationImportNotAllowedException("A foglalás importálás nem engedélyezett az importáló felhasználó irodájánál!");
				}
				catch (Exception ex)
				{
					// Any failure, including the not-allowed exception, is emailed, logged and
					// rethrown by HandleException.
					this.HandleException(ex);
				}
			}
			// Saves whatever the model's tables already hold, without parsing and without the
			// permission check.
			if (Args.Contains("command") && ((string)Args["command"] == "saveres"))
			{
				Hashtable MyArgs = new Hashtable();
				MyArgs.Add("command","saveres");
				this.ResModel.DoCommand(this, MyArgs); 
			}
			return base.DoCommand (Sender, Args);
		}
	}
}
