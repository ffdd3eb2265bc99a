/*
 * Turns imported reservation rows into rows ready for the istReservation table and saves them
 * through the base model's Save. When DoCommand receives the "saveres" command, SetFields walks
 * every row of Table. For each row it replaces the currency name, country code, program name and
 * agency ids with database keys, stamps the import user and office, and generates a position
 * number; SaveRes then saves inside one transaction and closes the connection. A lookup that finds
 * nothing raises ResException, which stops the walk at the failing row. The _currentRow field
 * carries the row being processed into the helpers of the position-number step, so SetFields must
 * set it before calling them.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using CaltaVik;

namespace ReservationInterface
{
	/// <summary>
	/// Model over the reservation table. Its Connection is handed to both child models in the
	/// constructor, and the lookup helpers run plain queries on it against active reference rows
	/// (SysActive = 1).
	/// </summary>
	public class ResModel : AbstractModel
	{
		/// <summary>
		/// Lookup queries for the name-to-id helpers. Each filters on SysActive and compares with
		/// LIKE, so a % or _ in the input acts as a wildcard and the first matching row wins.
		/// </summary>
		private const string CURRNAME2CURRUNIID_COMMAND     = 
			"select curr_UniId from istCurrency where curr_SysActive = 1 and curr_Name like @CurrName";
		private const string COUNTRYCODE2COUNTRYUNIID_COMMAND     = 
			"select country_UniId from istCountry where country_SysActive = 1 and country_Code like @CountryCode";
		private const string PROGRAMNAME2PROGRAMUNIID_COMMAND =
			"select prog_UniId from istProgram where prog_SysActive = 1 and UPPER(prog_Name) like @ProgName";
		/// <summary>
		/// Ends with an equals sign. TragUniId2ClientTechId appends the integer id and a role
		/// filter to it, so it is not usable alone.
		/// </summary>
		private const string TRAGUNIID2CLIENTTECHID_COMMAND   = 
			"select client_TechId from istClient where client_SysActive = 1 and client_trag_UniId = ";
		/// <summary>
		/// Has no filter beyond SysActive; GetCenterIndividualCatalogCode reads only the first row
		/// returned.
		/// </summary>
		private const string GETCENTERINDIVIDUALCATALOGCODE_COMMAND =
			"select center_IndividualCatalogCode from istCenter where center_SysActive = 1";
		private const string GETPROGCODE_COMMAND              = 
			"select prog_Code from istProgram where prog_SysActive = 1 and prog_Name like @ProgName";

		/// <summary>
		/// Hungarian texts passed to ResException by the lookups below; the caller of DoCommand
		/// sees them when a row cannot be resolved.
		/// </summary>
		private const string TRAG_TRAGUID_IS_EMPTY     = "A TravelAgency táblában a Trag_UID mező üres!";
		private const string TRAVELAGENCY_NOT_EXISTS   = "A megadott kódú utazási iroda nem létezik!";
		private const string CENTER_INDCATCODE_IS_EMPTY = "A Center táblában az center_IndividualCatalogCode mező üres!";
		private const string PROGNAME_NOT_EXISTS       = "A megadott program neve nem szerepel az adatbázisban!";
		private const string PROGNAME_IS_EMPTY         = "Üres program!";
		private const string CURRNAME_NOT_EXISTS       = "A megadott pénznem kód nem létezik!";
		private const string CURRNAME_IS_EMPTY         = "Pénznem kódja üres!";
		private const string COUNTRYCODE_NOT_EXISTS    = "A megadott országkód nem létezik!";
		private const string COUNTRYCODE_IS_EMPTY      = "Országkód üres!";

		/// <summary>
		/// Reservation type id that SetFields writes to every row it handles, whatever the input
		/// row held.
		/// </summary>
		private const int RESTYPE_UNIID = 5;

		/// <summary>
		/// Child models for reservation details and passengers. Init initialises them and registers
		/// them as children keyed on res_TechId.
		/// </summary>
		ResDetModel _resdet;
		ResPassModel _respass;
		/// <summary>
		/// Row currently handled by SetFields. It is null until the first iteration. GetTragUID and
		/// GetProgCode read from it, so calling either before SetFields assigns it throws
		/// NullReferenceException.
		/// </summary>
		private DataRow _currentRow;
		/// <summary>
		/// Replacing a child model after Init leaves the earlier instance in Children, because Init
		/// registers whatever the field held at that time; assign before Init.
		/// </summary>
		public ResDetModel ResDetModel
		{
			get { return _resdet; }
			set { _resdet = value; }
		}
		public ResPassModel ResPassModel
		{
			get { return _respass; }
			set { _respass = value; }
		}
		/// <summary>
		/// Both child models get the same connection object as this model, so the Connection.Close
		/// in SaveRes also closes theirs.
		/// </summary>
		public ResModel(SqlConnection conn) : base(conn)
		{
			_resdet = new ResDetModel(conn);
			_respass = new ResPassModel(conn);
		}
		/// <summary>
		/// Returns trag_UID of the tour operator of the row being processed. It throws when the agency is not
		/// found or its UID is empty. A DBNull trag_UID makes the string cast throw
		/// InvalidCastException instead.
		/// </summary>
		private string GetTragUID()
		{
			SqlDataAdapter da = Commons.InitDA(true, "[istTravelAgencySP_Select]", Connection);
			SqlParameter p = new SqlParameter();
			p.ParameterName = "@FilterSQL";
			p.SqlDbType = SqlDbType.NVarChar;
			p.Size = 300;
			p.Direction = ParameterDirection.Input;
			// The filter is built as text from the row's tour-operator id; an id of 42 gives "
			// trag_UniId = 42". SetFields has already cast this value to int for the client
			// lookup, so a DBNull would have failed there first.
			p.Value = " trag_UniId = " + _currentRow["_res_TourOperator_tragUniId"];
			da.SelectCommand.Parameters.Add(p);
			DataTable dt = new DataTable();
			da.Fill(dt);
			// Only the first returned row is checked; further matches are ignored.
			if (dt.Rows.Count > 0)
			{
				if ((string)dt.Rows[0]["trag_UID"] != "")
					return (string)dt.Rows[0]["trag_UID"];
				else
					throw new ResException(TRAG_TRAGUID_IS_EMPTY);
			}
			else
				throw new ResException(TRAVELAGENCY_NOT_EXISTS);
		}

		/// <summary>
		/// Returns the catalog code from the first active center row. No rows and an empty string
		/// both raise the same CENTER_INDCATCODE_IS_EMPTY message; a DBNull value fails the string
		/// cast with InvalidCastException.
		/// </summary>
		private string GetCenterIndividualCatalogCode()
		{
			SqlDataAdapter da = Commons.InitDA(false, GETCENTERINDIVIDUALCATALOGCODE_COMMAND, Connection);
			DataTable dt = new DataTable();
			da.Fill(dt);
			if (dt.Rows.Count > 0 && (string)dt.Rows[0]["center_IndividualCatalogCode"] != "")
				return (string)dt.Rows[0]["center_IndividualCatalogCode"];
			else
				throw new ResException(CENTER_INDCATCODE_IS_EMPTY);
		}
		/// <summary>
		/// Returns a constant empty string, which PositionNumberGenerate passes to Generate as the
		/// catalog code.
		/// </summary>
		private string GetCatalogCode()
		{
			return "";
		}
		/// <summary>
		/// Looks up prog_Code by the upper-cased program name of the row being processed. The query compares
		/// prog_Name without UPPER. With several matches, the first row returned is used.
		/// </summary>
		private string GetProgCode()
		{
			SqlDataAdapter da = Commons.InitDA(false, GETPROGCODE_COMMAND, Connection);
			// The name is read from _currentRow. ProgramName2ProgramUniId runs on the same column
			// earlier in SetFields and rejects an empty name, so an empty value does not reach
			// this query from there.
			da.SelectCommand.Parameters.AddWithValue("@ProgName", _currentRow["_res_Programname"].ToString().ToUpper());
			DataTable dt = new DataTable();
			da.Fill(dt);
			if (dt.Rows.Count > 0)
				return (string)dt.Rows[0]["prog_Code"];
			else
				throw new ResException(PROGNAME_NOT_EXISTS);
		}
		/// <summary>
		/// Returns a constant 0, which PositionNumberGenerate passes to Generate as the catalog id.
		/// </summary>
		private int GetCatalogUniId()
		{
			return 0;
		}
		/// <summary>
		/// Builds the position number for _currentRow. It first loads the option table from
		/// istPositionNumberOptionSP_Select with no parameters, then hands it to
		/// PositionNumber.Generate together with the lookup results. C# evaluates the arguments
		/// left to right, so a missing agency is reported before a missing center code or program.
		/// </summary>
		private string PositionNumberGenerate(string DateFrom, string DateTo)
		{
			PositionNumber check = new PositionNumber();
			ReservationDS.istPositionNumberOptionDataTable dt = new ReservationDS.istPositionNumberOptionDataTable();
			// The adapter is built by hand rather than through Commons.InitDA; its Fill loads the
			// typed istPositionNumberOption table passed to Generate as the last argument.
			SqlDataAdapter da = new SqlDataAdapter();

			da.SelectCommand = new SqlCommand();
			da.SelectCommand.CommandType = CommandType.StoredProcedure;
			da.SelectCommand.CommandText = "[istPositionNumberOptionSP_Select]";
			da.SelectCommand.Connection = Connection;
			da.Fill(dt);

			// The dates arrive as row values turned into strings and are parsed back by
			// Convert.ToDateTime under the current culture. An empty string, which is what a
			// DBNull column gives, throws FormatException.
			return check.Generate(
				GetTragUID(), 
				GetCatalogCode(),
				GetCenterIndividualCatalogCode(), 
				GetProgCode(), 
				Convert.ToDateTime(DateFrom), 
				Convert.ToDateTime(DateTo),
				GetCatalogUniId(),
				dt);
		}
		/// <summary>
		/// Maps a currency name to curr_UniId. An empty name, which is also what a DBNull column
		/// gives through ToString, raises CURRNAME_IS_EMPTY before any query runs. The name is
		/// upper-cased but curr_Name is compared as stored, so whether a lower-case stored name
		/// matches depends on the column collation.
		/// </summary>
		private int CurrName2CurrUniId(string CurrName)
		{
			if (CurrName != "")
			{
				SqlDataAdapter da = Commons.InitDA(false, CURRNAME2CURRUNIID_COMMAND, Connection);
				da.SelectCommand.Parameters.AddWithValue("@CurrName", CurrName.ToUpper());
				DataTable dt = new DataTable();
				da.Fill(dt);
				if (dt.Rows.Count > 0)
					return (int)dt.Rows[0]["curr_UniId"];
				else
					throw new ResException(CURRNAME_NOT_EXISTS);
			}
			else
				throw new ResException(CURRNAME_IS_EMPTY);
		}

		/// <summary>
		/// Follows the pattern of CurrName2CurrUniId for country codes. Empty input raises
		/// COUNTRYCODE_IS_EMPTY and no match raises COUNTRYCODE_NOT_EXISTS; otherwise the first
		/// row's country_UniId is returned.
		/// </summary>
		private int CountryCode2CountryUniId(string CountryCode)
		{
			if (CountryCode != "")
			{
				SqlDataAdapter da = Commons.InitDA(false, COUNTRYCODE2COUNTRYUNIID_COMMAND, Connection);
				da.SelectCommand.Parameters.AddWithValue("@CountryCode", CountryCode.ToUpper());
				DataTable dt = new DataTable();
				da.Fill(dt);
				if (dt.Rows.Count > 0)
					return (int)dt.Rows[0]["country_UniId"];
				else
					throw new ResException(COUNTRYCODE_NOT_EXISTS);
			}
			else
				throw new ResException(COUNTRYCODE_IS_EMPTY);
		}
		
		/// <summary>
		/// Unlike the program-code query, this one upper-cases prog_Name as well. So "Lake tour"
		/// and "LAKE TOUR" resolve to the same prog_UniId whatever the collation.
		/// </summary>
		private int ProgramName2ProgramUniId(string programname)
		{
			if (programname != "")
			{
				SqlDataAdapter da = Commons.InitDA(false, PROGRAMNAME2PROGRAMUNIID_COMMAND, Connection);
				da.SelectCommand.Parameters.AddWithValue("@ProgName", programname.ToUpper());
				DataTable dt = new DataTable();
				da.Fill(dt);
				if (dt.Rows.Count > 0)
					return (int)dt.Rows[0]["prog_UniId"];
				else
					throw new ResException(PROGNAME_NOT_EXISTS);
			}
			else
				throw new ResException(PROGNAME_IS_EMPTY);
		}

		/// <summary>
		/// Finds the partner record of a travel agency in one role: the organizer flag selects
		/// client_Organizer, otherwise client_Reseller is used. For id 42 as organizer the query
		/// ends "client_trag_UniId = 42 and client_Organizer = 1". The id is an int, so only digits
		/// and a sign reach the SQL text. Zero counts as empty and raises an exception before any
		/// query.
		/// </summary>
		private int TragUniId2ClientTechId(bool isorganizer, int traguniid)
		{
			if (traguniid != 0)
			{
				string wherefilter = " and ";
				if (isorganizer)
					wherefilter += "client_Organizer = 1";
				else
					wherefilter += "client_Reseller = 1";
				SqlDataAdapter da = Commons.InitDA(false, TRAGUNIID2CLIENTTECHID_COMMAND + traguniid + wherefilter, Connection);
				DataTable dt = new DataTable();
				da.Fill(dt);
				if (dt.Rows.Count > 0)
					return (int)dt.Rows[0]["client_TechId"];
				else
				{
					// Puts the role word into the message, so a missing organizer and a missing
					// reseller produce different texts.
					string wk = "";
					if (isorganizer)
						wk = " szervező ";
					else
						wk = " értékesítő ";
					throw new ResException("A megadott" + wk + "tragUniId nem létezik a partnertáblában!");
				}
			}
			else
				throw new ResException("Üres tragUniId!");

		}
		/// <summary>
		/// Resolves every row of Table in place before saving, in a fixed order: currency, country,
		/// program, organizer, reseller, user and office, then position number. Any ResException or
		/// cast failure stops the loop, leaving earlier rows already changed and the failing row
		/// partly filled. Nothing has been saved at that point, because DoCommand calls SaveRes
		/// only after SetFields returns.
		/// </summary>
		private void SetFields()
		{
			foreach (DataRow row in Table.Rows)
			{
				row["res_curr_UniId"] = CurrName2CurrUniId(row["_res_Currencyname"].ToString());
				row["res_ClientCountry_UniId"] = CountryCode2CountryUniId(row["_res_ClientCountryname"].ToString());
				row["res_program_UniId"] = ProgramName2ProgramUniId(row["_res_Programname"].ToString());
				// Both agency ids are unboxed as int, so a DBNull there throws
				// InvalidCastException rather than the ResException for an empty id.
				row["res_client_TechId_TourOperator"] = TragUniId2ClientTechId(true, (int)row["_res_TourOperator_tragUniId"]);
				row["res_client_TechId_Sales"] = TragUniId2ClientTechId(false, (int)row["_res_Sales_tragUniId"]);
				// Queried again for every row, so each row gets the values current at the moment
				// it is processed.
				row["res_user_TechId"] = Commons.GetCenterImportUserTechId(Connection);
				row["res_office_TechId"] = Commons.GetCenterImportUserOfficeTechId(Connection);
				// The position number comes from the dates, agency and program of this row.
				_currentRow = row;
				// Must stay after the assignment above, because GetTragUID and GetProgCode read
				// this row through _currentRow.
				row["res_PositionNumber"] = 
					PositionNumberGenerate(row["res_DateFrom"].ToString(), row["res_DateTo"].ToString());
				// Set last, so a row that fails earlier keeps whatever type value it came in with.
				row["res_restype_UniId"] = RESTYPE_UNIID;
			}
		}
		/// <summary>
		/// Saves pending changes inside one transaction, then closes the connection shared with the
		/// child models. If Save throws, Commit and Close are skipped and the exception reaches the
		/// caller of DoCommand.
		/// </summary>
		private void SaveRes()
		{
			BeginTransaction();
			Save();
			Commit();
			Connection.Close();
		}

		#region AbstractModel implementation

		/// <summary>
		/// Configures the data adapters after base.Init: a paged select, then insert, update and
		/// delete procedures whose parameters are bound to same-named reservation columns, then the
		/// child models.
		/// </summary>
		override public void Init()
		{
			base.Init();

			// istReservation DataAdapter Init
			//
			this.DataAdapter.SelectCommand = new SqlCommand();
			this.DataAdapter.SelectCommand.CommandText = "[istReservationSP_Select]";
			this.DataAdapter.SelectCommand.CommandType = CommandType.StoredProcedure;
			this.DataAdapter.SelectCommand.Connection = Connection;
			// The select parameters name no source column. Page size, page number, filter text and
			// reservation type must be given values before the adapter fills.
			this.DataAdapter.SelectCommand.Parameters.Add(new SqlParameter("@RETURN_VALUE",
				SqlDbType.Int, 4, ParameterDirection.ReturnValue, false, 0, 0,
				"", DataRowVersion.Current, null));
			this.DataAdapter.SelectCommand.Parameters.Add(new SqlParameter("@MaxRowsInPage",
				SqlDbType.Int, 4));
			this.DataAdapter.SelectCommand.Parameters.Add(new SqlParameter("@CurrentPage",
				SqlDbType.Int, 4));
			this.DataAdapter.SelectCommand.Parameters.Add(new SqlParameter("@Filter",
				SqlDbType.NVarChar, 50));
			this.DataAdapter.SelectCommand.Parameters.Add(new SqlParameter("@res_restype_UniId",
				SqlDbType.Int, 4));

			// Each insert parameter takes the current value of the column it names; the
			// return-value parameter receives the procedure's return code.
			this.DataAdapter.InsertCommand = new SqlCommand();
			this.DataAdapter.InsertCommand.CommandText = "[istReservationSP_Insert]";
			this.DataAdapter.InsertCommand.CommandType = CommandType.StoredProcedure;
			this.DataAdapter.InsertCommand.Connection = Connection;
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@RETURN_VALUE", SqlDbType.Int, 4, ParameterDirection.ReturnValue, false, 0, 0, "", DataRowVersion.Current, null));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@res_TechId", SqlDbType.Int, 4, "res_TechId"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@res_SysActive", SqlDbType.Bit, 1, "res_SysActive"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@res_client_TechId_TourOperator", SqlDbType.Int, 4, "res_client_TechId_TourOperator"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@res_client_TechId_Sales", SqlDbType.Int, 4, "res_client_TechId_Sales"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@res_user_TechId", SqlDbType.Int, 4, "res_user_TechId"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@res_office_TechId", SqlDbType.Int, 4, "res_office_TechId"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@res_curr_UniId", SqlDbType.Int, 4, "res_curr_UniId"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@res_client_TechId", SqlDbType.Int, 4, "res_client_TechId"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@res_resstat_UniId", SqlDbType.Int, 4, "res_resstat_UniId"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@res_restype_UniId", SqlDbType.Int, 4, "res_restype_UniId"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@res_program_UniId", SqlDbType.Int, 4, "res_program_UniId"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@res_catalog_UniId", SqlDbType.Int, 4, "res_catalog_UniId"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@res_transtype_UniId", SqlDbType.Int, 4, "res_transtype_UniId"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@res_Number", SqlDbType.NVarChar, 10, "res_Number"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@res_NumberSales", SqlDbType.NVarChar, 10, "res_NumberSales"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@res_PositionNumber", SqlDbType.NVarChar, 30, "res_PositionNumber"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@res_DateFrom", SqlDbType.DateTime, 4, "res_DateFrom"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@res_DateTo", SqlDbType.DateTime, 4, "res_DateTo"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@res_BookingDate", SqlDbType.DateTime, 4, "res_BookingDate"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@res_ConditionalDate", SqlDbType.DateTime, 4, "res_ConditionalDate"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@res_DeadlineDate", SqlDbType.DateTime, 4, "res_DeadlineDate"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@res_Adult", SqlDbType.TinyInt, 1, "res_Adult"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@res_Child", SqlDbType.TinyInt, 1, "res_Child"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@res_Infant", SqlDbType.TinyInt, 1, "res_Infant"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@res_Comment", SqlDbType.NVarChar, 2000, "res_Comment"));
			// Money columns use precision 12 and scale 2, so the largest value they hold is
			// 9,999,999,999.99.
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@res_Price", SqlDbType.Decimal, 9, ParameterDirection.Input, false, ((System.Byte)(12)), ((System.Byte)(2)), "res_Price", DataRowVersion.Current, null));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@res_Margin", SqlDbType.Decimal, 9, ParameterDirection.Input, false, ((System.Byte)(12)), ((System.Byte)(2)), "res_Margin", DataRowVersion.Current, null));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@res_Brokerage", SqlDbType.Decimal, 9, ParameterDirection.Input, false, ((System.Byte)(12)), ((System.Byte)(2)), "res_Brokerage", DataRowVersion.Current, null));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@res_Discount", SqlDbType.Decimal, 9, ParameterDirection.Input, false, ((System.Byte)(12)), ((System.Byte)(2)), "res_Discount", DataRowVersion.Current, null));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@res_ContractPrinted", SqlDbType.Bit, 1, "res_ContractPrinted"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@res_VoucherPrinted", SqlDbType.Bit, 1, "res_VoucherPrinted"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@res_OrderFormPrinted", SqlDbType.Bit, 1, "res_OrderFormPrinted"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@res_TravCondPrinted", SqlDbType.Bit, 1, "res_TravCondPrinted"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@res_TravelTicketPrinted", SqlDbType.Bit, 1, "res_TravelTicketPrinted"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@res_ClientName", SqlDbType.NVarChar, 50, "res_ClientName"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@res_ClientPostCode", SqlDbType.NVarChar, 8, "res_ClientPostCode"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@res_ClientCity", SqlDbType.NVarChar, 50, "res_ClientCity"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@res_ClientAddress", SqlDbType.NVarChar, 100, "res_ClientAddress"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@res_ClientCountry_UniId", SqlDbType.Int, 4, "res_ClientCountry_UniId"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@res_ClientPhone", SqlDbType.NVarChar, 20, "res_ClientPhone"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@res_ClientMobile", SqlDbType.NVarChar, 20, "res_ClientMobile"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@res_ClientFax", SqlDbType.NVarChar, 20, "res_ClientFax"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@res_ClientMail", SqlDbType.NVarChar, 100, "res_ClientMail"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@res_Program", SqlDbType.NVarChar, 100, "res_Program"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@res_ConfirmationPrinted", SqlDbType.Bit, 1, "res_ConfirmationPrinted"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@res_SubNumber", SqlDbType.NVarChar, 50, "res_SubNumber"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@res_admin_TechId", SqlDbType.Int, 4, "res_admin_TechId"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@res_orgstatus_UniId", SqlDbType.Int, 4, "res_orgstatus_UniId"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@res_Several", SqlDbType.Bit, 1, "res_Several"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@res_Accomodation", SqlDbType.NVarChar, 50, "res_Accomodation"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@res_ResellerAgent", SqlDbType.Bit, 1, "res_ResellerAgent"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@res_ResellerConsignee", SqlDbType.Bit, 1, "res_ResellerConsignee"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@res_media_UniId", SqlDbType.Int, 4, "res_media_UniId"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@res_StornoInsurance", SqlDbType.Bit, 1, "res_StornoInsurance"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@res_OnlyTransport", SqlDbType.Bit, 1, "res_OnlyTransport"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@res_ta_UniId", SqlDbType.Int, 4, "res_ta_UniId"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@res_ClientEInvoiceMail", SqlDbType.NVarChar, 200, "res_ClientEInvoiceMail"));

			this.DataAdapter.UpdateCommand = new SqlCommand();
			this.DataAdapter.UpdateCommand.CommandText = "[istReservationSP_Update]";
			this.DataAdapter.UpdateCommand.CommandType = CommandType.StoredProcedure;
			this.DataAdapter.UpdateCommand.Connection = Connection;
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@RETURN_VALUE", SqlDbType.Int, 4, ParameterDirection.ReturnValue, false, 0, 0, "", DataRowVersion.Current, null));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@res_TechId", SqlDbType.Int, 4, "res_TechId"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@res_SysActive", SqlDbType.Bit, 1, "res_SysActive"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@res_client_TechId_TourOperator", SqlDbType.Int, 4, "res_client_TechId_TourOperator"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@res_client_TechId_Sales", SqlDbType.Int, 4, "res_client_TechId_Sales"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@res_user_TechId", SqlDbType.Int, 4, "res_user_TechId"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@res_office_TechId", SqlDbType.Int, 4, "res_office_TechId"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@res_curr_UniId", SqlDbType.Int, 4, "res_curr_UniId"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@res_client_TechId", SqlDbType.Int, 4, "res_client_TechId"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@res_resstat_UniId", SqlDbType.Int, 4, "res_resstat_UniId"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@res_restype_UniId", SqlDbType.Int, 4, "res_restype_UniId"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@res_program_UniId", SqlDbType.Int, 4, "res_program_UniId"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@res_catalog_UniId", SqlDbType.Int, 4, "res_catalog_UniId"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@res_transtype_UniId", SqlDbType.Int, 4, "res_transtype_UniId"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@res_Number", SqlDbType.NVarChar, 10, "res_Number"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@res_NumberSales", SqlDbType.NVarChar, 10, "res_NumberSales"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@res_PositionNumber", SqlDbType.NVarChar, 30, "res_PositionNumber"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@res_DateFrom", SqlDbType.DateTime, 4, "res_DateFrom"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@res_DateTo", SqlDbType.DateTime, 4, "res_DateTo"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@res_BookingDate", SqlDbType.DateTime, 4, "res_BookingDate"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@res_ConditionalDate", SqlDbType.DateTime, 4, "res_ConditionalDate"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@res_DeadlineDate", SqlDbType.DateTime, 4, "res_DeadlineDate"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@res_Adult", SqlDbType.TinyInt, 1, "res_Adult"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@res_Child", SqlDbType.TinyInt, 1, "res_Child"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@res_Infant", SqlDbType.TinyInt, 1, "res_Infant"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@res_Comment", SqlDbType.NVarChar, 2000, "res_Comment"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@res_Price", SqlDbType.Decimal, 9, ParameterDirection.Input, false, ((System.Byte)(12)), ((System.Byte)(2)), "res_Price", DataRowVersion.Current, null));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@res_Margin", SqlDbType.Decimal, 9, ParameterDirection.Input, false, ((System.Byte)(12)), ((System.Byte)(2)), "res_Margin", DataRowVersion.Current, null));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@res_Brokerage", SqlDbType.Decimal, 9, ParameterDirection.Input, false, ((System.Byte)(12)), ((System.Byte)(2)), "res_Brokerage", DataRowVersion.Current, null));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@res_Discount", SqlDbType.Decimal, 9, ParameterDirection.Input, false, ((System.Byte)(12)), ((System.Byte)(2)), "res_Discount", DataRowVersion.Current, null));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@res_ContractPrinted", SqlDbType.Bit, 1, "res_ContractPrinted"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@res_VoucherPrinted", SqlDbType.Bit, 1, "res_VoucherPrinted"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@res_OrderFormPrinted", SqlDbType.Bit, 1, "res_OrderFormPrinted"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@res_TravCondPrinted", SqlDbType.Bit, 1, "res_TravCondPrinted"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@res_TravelTicketPrinted", SqlDbType.Bit, 1, "res_TravelTicketPrinted"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@res_ClientName", SqlDbType.NVarChar, 50, "res_ClientName"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@res_ClientPostCode", SqlDbType.NVarChar, 8, "res_ClientPostCode"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@res_ClientCity", SqlDbType.NVarChar, 50, "res_ClientCity"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@res_ClientAddress", SqlDbType.NVarChar, 100, "res_ClientAddress"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@res_ClientCountry_UniId", SqlDbType.Int, 4, "res_ClientCountry_UniId"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@res_ClientPhone", SqlDbType.NVarChar, 20, "res_ClientPhone"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@res_ClientMobile", SqlDbType.NVarChar, 20, "res_ClientMobile"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@res_ClientFax", SqlDbType.NVarChar, 20, "res_ClientFax"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@res_ClientMail", SqlDbType.NVarChar, 100, "res_ClientMail"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@res_Program", SqlDbType.NVarChar, 100, "res_Program"));
			// The update finds the row by res_UniId from the row's Original version, while
			// @res_UniId carries the current value. A changed key is therefore still matched by
			// its old value.
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@Original_res_UniId", SqlDbType.Int, 4, ParameterDirection.Input, false, 0, 0, "res_UniId", DataRowVersion.Original, null));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@res_UniId", SqlDbType.Int, 4, "res_UniId"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@res_ConfirmationPrinted", SqlDbType.Bit, 1, "res_ConfirmationPrinted"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@res_SubNumber", SqlDbType.NVarChar, 50, "res_SubNumber"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@res_admin_TechId", SqlDbType.Int, 4, "res_admin_TechId"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@res_orgstatus_UniId", SqlDbType.Int, 4, "res_orgstatus_UniId"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@res_Several", SqlDbType.Bit, 1, "res_Several"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@res_Accomodation", SqlDbType.NVarChar, 150, "res_Accomodation"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@res_ResellerAgent", SqlDbType.Bit, 1, "res_ResellerAgent"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@res_ResellerConsignee", SqlDbType.Bit, 1, "res_ResellerConsignee"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@res_media_UniId", SqlDbType.Int, 4, "res_media_UniId"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@res_StornoInsurance", SqlDbType.Bit, 1, "res_StornoInsurance"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@res_OnlyTransport", SqlDbType.Bit, 1, "res_OnlyTransport"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@res_ta_UniId", SqlDbType.Int, 4, "res_ta_UniId"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@res_ClientEInvoiceMail", SqlDbType.NVarChar, 200, "res_ClientEInvoiceMail"));

			this.DataAdapter.DeleteCommand = new SqlCommand();
			this.DataAdapter.DeleteCommand.CommandText = "[istReservationSP_Delete]";
			this.DataAdapter.DeleteCommand.CommandType = CommandType.StoredProcedure;
			this.DataAdapter.DeleteCommand.Connection = Connection;
			this.DataAdapter.DeleteCommand.Parameters.Add(new SqlParameter("@RETURN_VALUE", SqlDbType.Int, 4, ParameterDirection.ReturnValue, false, 0, 0, "", DataRowVersion.Current, null));
			// Delete passes only original values: res_TechId and res_resstat_UniId as they were
			// when the row was loaded or last accepted.
			this.DataAdapter.DeleteCommand.Parameters.Add(new SqlParameter("@Original_res_TechId", SqlDbType.Int, 4, ParameterDirection.Input, false, 0, 0, "res_TechId", DataRowVersion.Original, null));
			this.DataAdapter.DeleteCommand.Parameters.Add(new SqlParameter("@Original_res_resstat_UniId", SqlDbType.Int, 4, ParameterDirection.Input, false, 0, 0, "res_resstat_UniId", DataRowVersion.Original, null));

			// istReservation Filter DataAdapter Init
			//
			this.FilterDataAdapter.SelectCommand = new SqlCommand();
			// Text command with no parameters added here; the names in the text stay as written.
			this.FilterDataAdapter.SelectCommand.CommandText = "select @columns from istReservation where @filters order by @sort";
			this.FilterDataAdapter.SelectCommand.CommandType = CommandType.Text;
			this.FilterDataAdapter.SelectCommand.Connection = Connection;

			// jelentkezo_detailok jelentkezo DataAdapter init
			//
			this.ResDetModel.Init();
			this.ResPassModel.Init();

			// Set DataSet Children
			//
			this.Children.Add(_resdet, new ChildMapping("res_TechId", "resdet_res_TechId"));
			this.Children.Add(_respass, new ChildMapping("res_TechId", "respass_res_TechId"));
		}
		/// <summary>
		/// Handles "saveres" by resolving and saving all rows, then always falls through to the
		/// base implementation with the same arguments and returns its result. A missing "command"
		/// key skips the save, and a non-string value makes the cast throw InvalidCastException.
		/// </summary>
		override public Object DoCommand(Object Sender, System.Collections.Hashtable Args)
		{
			// istReservation Commands
			//
			if (Args.Contains("command") && (string)Args["command"] == "saveres")
			{
				SetFields();
				SaveRes();
			}
			return base.DoCommand (Sender, Args);
		}
		#endregion
	}
}
