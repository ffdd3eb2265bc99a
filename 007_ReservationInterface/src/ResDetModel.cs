/*
 * Holds reservation detail rows and saves them through stored procedures, filling in four id
 * columns of each row first. Init wires the select, insert, update and delete commands of the
 * inherited DataAdapter to istReservationDetail procedures. Before the base Save runs, SetFields
 * walks the rows of Table. It turns the unit type and accommodation names held in helper columns
 * into ids and stamps a default service id and a default office id on each row. Each of these runs
 * its own query on the shared Connection and Transaction. A lookup that cannot find its value
 * rolls back the Transaction and throws ResException, which stops the save, and DoCommand exposes
 * the save as the "saveresdet" command.
 */
using System;
using System.Collections;
using System.Data;
using System.Data.SqlClient;
using System.Windows.Forms;

namespace ReservationInterface
{
	/// <summary>
	/// Model for reservation detail rows. The lookup methods below set the base class's Transaction
	/// on every query they run, so they take part in whatever transaction is open when SetFields is
	/// called.
	/// </summary>
	public class ResDetModel : CaltaVik.AbstractModel
	{
		/// <summary>
		/// Ends in an open quote, so a caller either appends a literal name plus a closing quote,
		/// or trims the quote and appends a parameter name. UPPER on the column together with
		/// ToUpper on the value makes the match case-insensitive.
		/// </summary>
		private const string UNITTYPENAME2UNITTYPEUNIID_COMMAND = @"select unittype_UniId from istUnitType where unittype_SysActive = 1 and UPPER(unittype_Name) like '";
		/// <summary>
		/// Same shape as the unit type query, but only the parameterized form is used, after
		/// TrimEnd strips the trailing quote.
		/// </summary>
		private const string ACCOMNAME2ACCOMUNIID_COMMAND = @"select accom_UniId from istAccomodation where accom_SysActive = 1 and UPPER(accom_Name) like '";
		/// <summary>
		/// Has no filter beyond SysActive, so the first active center row returned supplies the
		/// value.
		/// </summary>
		private const string GETCENTERDEFAULTREALSERVTECHID_COMMAND = "select center_Default_realserv_TechId from istCenter\twhere center_SysActive = 1";
		/// <summary>
		/// Joins clients to centers on the trag id, and only the first row's client_TechId is read.
		/// </summary>
		private const string GETDEFAULTOFFICETECHID_COMMAND = @"select client_TechId from istClient, istCenter where client_SysActive = 1 and center_SysActive = 1 and client_trag_UniId = center_trag_UniId";

		/// <summary>
		/// The messages below are the texts carried by ResException when a lookup fails.
		/// </summary>
		private const string ACCOMODATION_IS_NOT_IN_DATABASE = "Ilyen nevű szállás nincs az adatbázisban!";
		private const string ACCOMODATION_NAME_IS_EMPTY = "Szállás név üres!";
		private const string CENTER_DEFAULT_REALSERV_TECHID_IS_NULL = "A center táblában a center_Default_realserv_TechId 0!";
		private const string DEFAULT_OFFICE_IS_NOT_SET = "Az alapértelmezett iroda nincs beállítva!";
		/// <summary>
		/// Fallback unit type name. UnittypeName2UnittypeUniId looks it up on every call and uses
		/// it when no name is given or the given name matches nothing.
		/// </summary>
		private const string DEFAULT_UNITTYPE = "FŐ/TURNUS";


		/// <summary>
		/// Takes the connection that is shared by every lookup and adapter command in this class.
		/// </summary>
		public ResDetModel(SqlConnection conn) : base(conn)
		{

		}
		/// <summary>
		/// Resolves a unit type name to its id. It first loads the id for DEFAULT_UNITTYPE, which
		/// must exist because Rows[0] is read without a count check. For a non-empty name it then
		/// reruns the same adapter with a parameterized LIKE and returns the first match. Example:
		/// "" returns the default id at once, and "abc" is uppercased to "ABC" and returns the
		/// default id when no row matches.
		/// </summary>
		private int UnittypeName2UnittypeUniId (string unittypename)
		{
			#region paraméterek
			// The default name is spliced into the SQL text between the open quote and the added
			// closing quote.
			SqlDataAdapter da = Commons.InitDA(false, UNITTYPENAME2UNITTYPEUNIID_COMMAND + DEFAULT_UNITTYPE + "'", Connection);
			DataTable dt = new DataTable();
			//Tranzakcióhoz kell, mert az InitDA létrehozza a Connectiont
			da.SelectCommand.Transaction = Transaction;
			#endregion

			#region unittypefindelés
			//Fill inicializálja a DataTable-t
			dt.Clear();
			da.Fill(dt);
			//ha szöveges nevet adtak, akkor ezen terkedik tovább, ha meg nem akkor visszaadja a 
			//DEFAULT_UNITTYPE-nak megfelelő unittype_Uniid-t
			int unittype_uniid = (int)dt.Rows[0]["unittype_UniId"];
			#endregion

			// An empty string skips the second query. Values come from SetFields through ToString,
			// so a DBNull cell arrives here as an empty string.
			if (unittypename != "")
			{
				// Reuses the adapter and table. The trailing quote is trimmed so the text ends in
				// "like @unittypename". No wildcards are added, so the match is on the whole name
				// unless the value itself holds % or _.
				da.SelectCommand.CommandText = UNITTYPENAME2UNITTYPEUNIID_COMMAND.TrimEnd('\'') + "@unittypename";
				da.SelectCommand.Parameters.AddWithValue("@unittypename", unittypename.ToUpper());

				// Clearing drops the default row, so Rows[0] below can only be a match from this
				// query.
				dt.Clear();
				da.Fill(dt);

				// LIKE can match several rows, and the first row returned wins.
				if (dt.Rows.Count > 0)
					return (int)dt.Rows[0]["unittype_UniId"];
				else
					return unittype_uniid;
			}
			else
				return unittype_uniid;    
		}
		/// <summary>
		/// Resolves an accommodation name to its id. Unlike the unit type lookup there is no
		/// fallback: an empty name, or a name with no match, rolls back the Transaction and throws
		/// ResException. A row without a known accommodation therefore stops the whole save.
		/// </summary>
		private int AccomName2AccomUniId(string accomname)
		{
				//Ha szállásnevet adtak akkor azzal megy tovább

				if (accomname != "")
				{
					// Trimming the quote turns the text into "like @accomname", and the name is
					// uppercased to match UPPER(accom_Name).
					SqlDataAdapter da = Commons.InitDA(false, ACCOMNAME2ACCOMUNIID_COMMAND.TrimEnd('\'') + "@accomname", Connection);
					da.SelectCommand.Parameters.AddWithValue("@accomname", accomname.ToUpper());
					//Tranzakcióhoz kell, mert az InitDA létrehozza a Connectiont
					da.SelectCommand.Transaction = Transaction;
					DataTable dt = new DataTable();

					da.Fill(dt);
					// The first match wins when several rows match.
					if (dt.Rows.Count > 0)
						return (int)dt.Rows[0]["accom_UniId"];
					else
					{
						// Rollback comes before the throw, so a caller that catches ResException
						// finds the transaction already rolled back.
						Transaction.Rollback();
						throw new ResException(ACCOMODATION_IS_NOT_IN_DATABASE);
					}
				} 
				else
				{
					// A DBNull in _resdet_Accomname also lands here, since its ToString gives an
					// empty string.
					Transaction.Rollback();
					throw new ResException(ACCOMODATION_NAME_IS_EMPTY);
				}
		}
		/// <summary>
		/// Reads the default service id from the first active istCenter row. Zero counts as unset,
		/// as does an empty result, and either way the transaction is rolled back and ResException
		/// is thrown. The value does not depend on the row, so SetFields writes the same id into
		/// each row while the table is unchanged.
		/// </summary>
		private int GetCenterDefaultRealServTechId()
		{
			#region paraméterek
			SqlDataAdapter da = Commons.InitDA(false, GETCENTERDEFAULTREALSERVTECHID_COMMAND, Connection);
			//Tranzakcióhoz kell, mert az InitDA létrehozza a Connectiont
			da.SelectCommand.Transaction = Transaction;
			DataTable dt = new DataTable();
			#endregion

			da.Fill(dt);

			// Rows.Count is tested first, and && short-circuits, so Rows[0] is never read from an
			// empty table.
			if (dt.Rows.Count > 0 && (int)dt.Rows[0]["center_Default_realserv_TechId"] != 0)
				return (int)dt.Rows[0]["center_Default_realserv_TechId"];
			else
			{
				Transaction.Rollback();
				throw new ResException(CENTER_DEFAULT_REALSERV_TECHID_IS_NULL);
			}
		}
		/// <summary>
		/// Returns the first client_TechId from the client-center join. Zero or no rows counts as
		/// an unset default office and fails the same way as GetCenterDefaultRealServTechId.
		/// </summary>
		private int GetDefaultOfficeTechId()
		{
			#region paraméterek
			SqlDataAdapter da = Commons.InitDA(false, GETDEFAULTOFFICETECHID_COMMAND, Connection);
			//Tranzakcióhoz kell, mert az InitDA létrehozza a Connectiont
			da.SelectCommand.Transaction = Transaction;
			DataTable dt = new DataTable();
			#endregion

			da.Fill(dt);

			if (dt.Rows.Count > 0 && (int)dt.Rows[0]["client_TechId"] != 0)
				return (int)dt.Rows[0]["client_TechId"];
			else
			{
				Transaction.Rollback();
				throw new ResException(DEFAULT_OFFICE_IS_NOT_SET);
			}


		}

		/// <summary>
		/// Configures the four stored-procedure commands of the inherited DataAdapter plus a text
		/// command on FilterDataAdapter, all bound to the shared Connection. base.Init runs first,
		/// and the assignments here then set each command.
		/// </summary>
		public override void Init()
		{
			base.Init();

			#region DataAdapter
			// 
			// SelectCommand
			// 
			DataAdapter.SelectCommand = new SqlCommand();
			// Select takes only @resdet_res_TechId, which has no source column, so the caller must
			// set its Value before filling.
			DataAdapter.SelectCommand.CommandText = "[istReservationDetailSP_Select]";
			DataAdapter.SelectCommand.CommandType = System.Data.CommandType.StoredProcedure;
			DataAdapter.SelectCommand.Connection = Connection;
			// The ReturnValue parameter receives the procedure's return code after execution.
			DataAdapter.SelectCommand.Parameters.Add(new SqlParameter("@RETURN_VALUE", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.ReturnValue, false, ((System.Byte)(0)), ((System.Byte)(0)), "", System.Data.DataRowVersion.Current, null));
			DataAdapter.SelectCommand.Parameters.Add(new SqlParameter("@resdet_res_TechId", System.Data.SqlDbType.Int, 4));
			// 
			// InsertCommand
			// 
			DataAdapter.InsertCommand = new SqlCommand();
			DataAdapter.InsertCommand.CommandText = "[istReservationDetailSP_Insert]";
			DataAdapter.InsertCommand.CommandType = System.Data.CommandType.StoredProcedure;
			DataAdapter.InsertCommand.Connection = Connection;
			DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@RETURN_VALUE", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.ReturnValue, false, ((System.Byte)(0)), ((System.Byte)(0)), "", System.Data.DataRowVersion.Current, null));
			// Insert parameters take their values from each row's current version through the
			// source column names. Money values are declared with precision 12 and scale 2.
			DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@resdet_res_TechId", System.Data.SqlDbType.Int, 4, "resdet_res_TechId"));
			DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@resdet_progserv_UniId", System.Data.SqlDbType.Int, 4, "resdet_progserv_UniId"));
			DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@resdet_Name", System.Data.SqlDbType.NVarChar, 100, "resdet_Name"));
			DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@resdet_PriceGross", System.Data.SqlDbType.Money, 9, System.Data.ParameterDirection.Input, false, ((System.Byte)(12)), ((System.Byte)(2)), "resdet_PriceGross", System.Data.DataRowVersion.Current, null));
			DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@resdet_Margin", System.Data.SqlDbType.Money, 9, System.Data.ParameterDirection.Input, false, ((System.Byte)(12)), ((System.Byte)(2)), "resdet_Margin", System.Data.DataRowVersion.Current, null));
			DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@resdet_Brokerage", System.Data.SqlDbType.Money, 9, System.Data.ParameterDirection.Input, false, ((System.Byte)(12)), ((System.Byte)(2)), "resdet_Brokerage", System.Data.DataRowVersion.Current, null));
			DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@resdet_Person", System.Data.SqlDbType.Int, 4, "resdet_Person"));
			DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@resdet_Amount", System.Data.SqlDbType.Int, 4, "resdet_Amount"));
			DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@resdet_PriceSum", System.Data.SqlDbType.Money, 9, System.Data.ParameterDirection.Input, false, ((System.Byte)(12)), ((System.Byte)(2)), "resdet_PriceSum", System.Data.DataRowVersion.Current, null));
			DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@resdet_Discount", System.Data.SqlDbType.Money, 9, System.Data.ParameterDirection.Input, false, ((System.Byte)(12)), ((System.Byte)(2)), "resdet_Discount", System.Data.DataRowVersion.Current, null));
			DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@resdet_SysActive", System.Data.SqlDbType.Bit, 1, "resdet_SysActive"));
			DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@resdet_PriceVAT", System.Data.SqlDbType.Money, 9, System.Data.ParameterDirection.Input, false, ((System.Byte)(12)), ((System.Byte)(2)), "resdet_PriceVAT", System.Data.DataRowVersion.Current, null));
			// The unit type, accommodation, service and client ids that SetFields fills are among
			// these parameters, so they must be set before the adapter writes the rows.
			DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@resdet_unittype_UniId", System.Data.SqlDbType.Int, 4, "resdet_unittype_UniId"));
			DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@resdet_DateFrom", System.Data.SqlDbType.SmallDateTime, 4, "resdet_DateFrom"));
			DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@resdet_DateTo", System.Data.SqlDbType.SmallDateTime, 4, "resdet_DateTo"));
			DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@resdet_accom_UniId", System.Data.SqlDbType.Int, 4, "resdet_accom_UniId"));
			DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@resdet_transgroup_UniId", System.Data.SqlDbType.Int, 4, "resdet_transgroup_UniId"));
			DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@resdet_supply_UniId", System.Data.SqlDbType.Int, 4, "resdet_supply_UniId"));
			DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@resdet_realizeservice_TechId", System.Data.SqlDbType.Int, 4, "resdet_realizeservice_TechId"));
			DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@resdet_client_TechId", System.Data.SqlDbType.Int, 4, "resdet_client_TechId"));
			DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@resdet_DiscountPercent", System.Data.SqlDbType.Money, 9, System.Data.ParameterDirection.Input, false, ((System.Byte)(12)), ((System.Byte)(2)), "resdet_DiscountPercent", System.Data.DataRowVersion.Current, null));
			DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@resdet_DiscountPercentBit", System.Data.SqlDbType.Bit, 1, "resdet_DiscountPercentBit"));
			DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@resdet_BrokeragePercent", System.Data.SqlDbType.Money, 9, System.Data.ParameterDirection.Input, false, ((System.Byte)(12)), ((System.Byte)(2)), "resdet_BrokeragePercent", System.Data.DataRowVersion.Current, null));
			DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@resdet_BrokeragePercentBit", System.Data.SqlDbType.Bit, 1, "resdet_BrokeragePercentBit"));
			DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@resdet_SupplyPrice", System.Data.SqlDbType.Money, 9, System.Data.ParameterDirection.Input, false, ((System.Byte)(12)), ((System.Byte)(2)), "resdet_SupplyPrice", System.Data.DataRowVersion.Current, null));
			DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@resdet_servprice_UniId", System.Data.SqlDbType.Int, 4, "resdet_servprice_UniId"));
			DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@resdet_Invoiceable", System.Data.SqlDbType.Bit, 1, "resdet_Invoiceable"));
			DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@resdet_Insured", System.Data.SqlDbType.Bit, 1, "resdet_Insured"));
			DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@resdet_Generated", System.Data.SqlDbType.Bit, 1, "resdet_Generated"));
			DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@resdet_resturn_UniId", System.Data.SqlDbType.Int, 4, "resdet_resturn_UniId"));
			DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@resdet_accomroomtype_UniId", System.Data.SqlDbType.Int, 4, "resdet_accomroomtype_UniId"));
			DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@resdet_supplycurr_UniId", System.Data.SqlDbType.Int, 4, "resdet_supplycurr_UniId"));
			DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@resdet_ForeignName", System.Data.SqlDbType.NVarChar, 100, "resdet_ForeignName"));
			DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@resdet_MarginPercent", System.Data.SqlDbType.Money, 9, System.Data.ParameterDirection.Input, false, ((System.Byte)(12)), ((System.Byte)(2)), "resdet_MarginPercent", System.Data.DataRowVersion.Current, null));
			DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@resdet_MarginPercentBit", System.Data.SqlDbType.Bit, 1, "resdet_MarginPercentBit"));
			// 
			// UpdateCommand
			// 
			DataAdapter.UpdateCommand = new SqlCommand();
			// Update sends the whole row again, plus the original key below.
			DataAdapter.UpdateCommand.CommandType = System.Data.CommandType.StoredProcedure;
			DataAdapter.UpdateCommand.CommandText = "[istReservationDetailSP_Update]";
			DataAdapter.UpdateCommand.Connection = Connection;
			DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@RETURN_VALUE", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.ReturnValue, false, ((System.Byte)(0)), ((System.Byte)(0)), "", System.Data.DataRowVersion.Current, null));
			DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@resdet_res_TechId", System.Data.SqlDbType.Int, 4, "resdet_res_TechId"));
			DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@resdet_progserv_UniId", System.Data.SqlDbType.Int, 4, "resdet_progserv_UniId"));
			DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@resdet_Name", System.Data.SqlDbType.NVarChar, 100, "resdet_Name"));
			DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@resdet_PriceGross", System.Data.SqlDbType.Money, 9, System.Data.ParameterDirection.Input, false, ((System.Byte)(12)), ((System.Byte)(2)), "resdet_PriceGross", System.Data.DataRowVersion.Current, null));
			DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@resdet_Margin", System.Data.SqlDbType.Money, 9, System.Data.ParameterDirection.Input, false, ((System.Byte)(12)), ((System.Byte)(2)), "resdet_Margin", System.Data.DataRowVersion.Current, null));
			DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@resdet_Brokerage", System.Data.SqlDbType.Money, 9, System.Data.ParameterDirection.Input, false, ((System.Byte)(12)), ((System.Byte)(2)), "resdet_Brokerage", System.Data.DataRowVersion.Current, null));
			DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@resdet_Person", System.Data.SqlDbType.Int, 4, "resdet_Person"));
			DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@resdet_Amount", System.Data.SqlDbType.Int, 4, "resdet_Amount"));
			DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@resdet_PriceSum", System.Data.SqlDbType.Money, 9, System.Data.ParameterDirection.Input, false, ((System.Byte)(12)), ((System.Byte)(2)), "resdet_PriceSum", System.Data.DataRowVersion.Current, null));
			// DataRowVersion.Original passes the key as it was loaded, so the procedure can find
			// the row even if resdet_UniId was changed in memory. @resdet_UniId on the next line
			// carries the current value.
			DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@Original_resdet_UniId", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, false, ((System.Byte)(0)), ((System.Byte)(0)), "resdet_UniId", System.Data.DataRowVersion.Original, null));
			DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@resdet_UniId", System.Data.SqlDbType.Int, 4, "resdet_UniId"));
			DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@resdet_Discount", System.Data.SqlDbType.Money, 9, System.Data.ParameterDirection.Input, false, ((System.Byte)(12)), ((System.Byte)(2)), "resdet_Discount", System.Data.DataRowVersion.Current, null));
			DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@resdet_SysActive", System.Data.SqlDbType.Int, 4, "resdet_SysActive"));
			DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@resdet_PriceVAT", System.Data.SqlDbType.Money, 9, System.Data.ParameterDirection.Input, false, ((System.Byte)(12)), ((System.Byte)(2)), "resdet_PriceVAT", System.Data.DataRowVersion.Current, null));
			DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@resdet_unittype_UniId", System.Data.SqlDbType.Int, 4, "resdet_unittype_UniId"));
			DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@resdet_DateFrom", System.Data.SqlDbType.SmallDateTime, 4, "resdet_DateFrom"));
			DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@resdet_DateTo", System.Data.SqlDbType.SmallDateTime, 4, "resdet_DateTo"));
			DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@resdet_accom_UniId", System.Data.SqlDbType.Int, 4, "resdet_accom_UniId"));
			DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@resdet_transgroup_UniId", System.Data.SqlDbType.Int, 4, "resdet_transgroup_UniId"));
			DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@resdet_supply_UniId", System.Data.SqlDbType.Int, 4, "resdet_supply_UniId"));
			DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@resdet_realizeservice_TechId", System.Data.SqlDbType.Int, 4, "resdet_realizeservice_TechId"));
			DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@resdet_client_TechId", System.Data.SqlDbType.Int, 4, "resdet_client_TechId"));
			DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@resdet_DiscountPercent", System.Data.SqlDbType.Money, 9, System.Data.ParameterDirection.Input, false, ((System.Byte)(12)), ((System.Byte)(2)), "resdet_DiscountPercent", System.Data.DataRowVersion.Current, null));
			DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@resdet_DiscountPercentBit", System.Data.SqlDbType.Bit, 1, "resdet_DiscountPercentBit"));
			DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@resdet_BrokeragePercent", System.Data.SqlDbType.Money, 9, System.Data.ParameterDirection.Input, false, ((System.Byte)(12)), ((System.Byte)(2)), "resdet_BrokeragePercent", System.Data.DataRowVersion.Current, null));
			DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@resdet_BrokeragePercentBit", System.Data.SqlDbType.Bit, 1, "resdet_BrokeragePercentBit"));
			DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@resdet_SupplyPrice", System.Data.SqlDbType.Money, 9, System.Data.ParameterDirection.Input, false, ((System.Byte)(12)), ((System.Byte)(2)), "resdet_SupplyPrice", System.Data.DataRowVersion.Current, null));
			DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@resdet_servprice_UniId", System.Data.SqlDbType.Int, 4, "resdet_servprice_UniId"));
			DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@resdet_Invoiceable", System.Data.SqlDbType.Bit, 1, "resdet_Invoiceable"));
			DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@resdet_Insured", System.Data.SqlDbType.Bit, 1, "resdet_Insured"));
			DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@resdet_Generated", System.Data.SqlDbType.Bit, 1, "resdet_Generated"));
			DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@resdet_resturn_UniId", System.Data.SqlDbType.Int, 4, "resdet_resturn_UniId"));
			DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@resdet_accomroomtype_UniId", System.Data.SqlDbType.Int, 4, "resdet_accomroomtype_UniId"));
			DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@resdet_supplycurr_UniId", System.Data.SqlDbType.Int, 4, "resdet_supplycurr_UniId"));
			DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@resdet_ForeignName", System.Data.SqlDbType.NVarChar, 100, "resdet_ForeignName"));
			DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@resdet_MarginPercent", System.Data.SqlDbType.Money, 9, System.Data.ParameterDirection.Input, false, ((System.Byte)(12)), ((System.Byte)(2)), "resdet_MarginPercent", System.Data.DataRowVersion.Current, null));
			DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@resdet_MarginPercentBit", System.Data.SqlDbType.Bit, 1, "resdet_MarginPercentBit"));
			// 
			// DeleteCommand
			// 
			DataAdapter.DeleteCommand = new SqlCommand();
			DataAdapter.DeleteCommand.CommandText = "[istReservationDetailSP_Delete]";
			DataAdapter.DeleteCommand.CommandType = System.Data.CommandType.StoredProcedure;
			DataAdapter.DeleteCommand.Connection = Connection;
			DataAdapter.DeleteCommand.Parameters.Add(new SqlParameter("@RETURN_VALUE", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.ReturnValue, false, ((System.Byte)(0)), ((System.Byte)(0)), "", System.Data.DataRowVersion.Current, null));
			// Delete needs only the original key, and no other column is sent.
			DataAdapter.DeleteCommand.Parameters.Add(new SqlParameter("@Original_resdet_UniId", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, false, ((System.Byte)(0)), ((System.Byte)(0)), "resdet_UniId", System.Data.DataRowVersion.Original, null));
			// 
			// FilterDataAdapter
			// 
			FilterDataAdapter.SelectCommand = new System.Data.SqlClient.SqlCommand();
			// The placeholders for columns, filters and sort sit in plain command text, and no
			// parameters are added for them here.
			FilterDataAdapter.SelectCommand.CommandText = "select @columns from istReservationDetail where @filters order by @sort";
			FilterDataAdapter.SelectCommand.CommandType = System.Data.CommandType.Text;
			FilterDataAdapter.SelectCommand.Connection = Connection;
			#endregion

		}

		/// <summary>
		/// Fills the four id columns of every row in Table from helper columns and default lookups.
		/// It issues up to five queries per row: two for the unit type and one each for the others.
		/// If any lookup throws, rows already processed keep their new ids in memory and later rows
		/// are left untouched.
		/// </summary>
		private void SetFields()
		{
			foreach (DataRow dr in Table.Rows)
			{
				// The underscore-prefixed columns are filled by ResDetXmlParser and hold names,
				// not ids.
				dr["resdet_unittype_UniId"] = UnittypeName2UnittypeUniId(dr["_resdet_Unittypename"].ToString());
				dr["resdet_accom_UniId"] = AccomName2AccomUniId(dr["_resdet_Accomname"].ToString());
				dr["resdet_realizeservice_TechId"] = GetCenterDefaultRealServTechId();
				dr["resdet_client_TechId"] = GetDefaultOfficeTechId();
			}
		}

		/// <summary>
		/// Ids are resolved before base.Save, so the insert and update parameters read filled
		/// columns.
		/// </summary>
		public override void Save ()
		{
			SetFields();
			base.Save ();
		}
		/// <summary>
		/// Runs the save inside its own transaction. Save runs SetFields again, so the lookups
		/// happen twice, and the second pass runs inside the transaction opened here. If a lookup
		/// throws, it has already rolled back and Commit is not reached.
		/// </summary>
		private void SaveResDet()
		{
			SetFields();

			BeginTransaction();
			Save();
			Commit();
		}

		/// <summary>
		/// The "saveresdet" command runs SaveResDet and then still falls through to base.DoCommand
		/// with the same arguments, and base.DoCommand's result is returned.
		/// </summary>
		public override object DoCommand(object Sender, Hashtable Args)
		{
			#region Saveresdet
			// Args["command"] is cast to string, so a value of another type throws
			// InvalidCastException.
			if (Args.Contains("command") && (string)Args["command"] == "saveresdet")
				SaveResDet();
			#endregion

			return base.DoCommand (Sender, Args);
		}



	}
}
