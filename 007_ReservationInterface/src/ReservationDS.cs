/*
 * Holds the rows of one reservation import in memory: a DataSet with four named DataTable
 * subclasses, each building its columns in its constructor through the shared Add helper. Columns
 * are added in groups of one type and one default, so a new row already holds zeros, false, empty
 * strings or the flags set to true, and it leaves DBNull only where a null default is given. Other
 * code reaches each table by the name its constructor passes to base, as the tests do with
 * Tables["istReservation"].
 */
using System;
using System.Data;

namespace ReservationInterface
{
	/// <summary>
	/// Typed DataSet of the reservation import: the tables the XML parsers fill and the models save
	/// through the stored procedures. Each table has the columns its procedure parameters read, the
	/// helper columns (leading underscore) the parsers fill with names and agency ids, and defaults
	/// for what the XML does not carry (res_TechId/resdet_res_TechId/respass_res_TechId 0 tie the
	/// children to the one new reservation until the insert returns its res_TechId).
	/// </summary>
	public class ReservationDS : DataSet
	{
		/// <summary>
		/// The tables are added in a fixed order. Each table's name comes from its own constructor,
		/// and that name is the key that Tables[...] lookups use.
		/// </summary>
		public ReservationDS()
		{
			DataSetName = "ReservationDS";
			Tables.Add(new istReservationDataTable());
			Tables.Add(new istReservationDetailDataTable());
			Tables.Add(new istReservationPassengerDataTable());
			Tables.Add(new istPositionNumberOptionDataTable());
		}

		/// <summary>
		/// Adds one column per name, all of the given type. A null defaultValue leaves the column's
		/// default at DBNull, so those fields stay empty until something fills them. A name already
		/// in the table makes Columns.Add throw DuplicateNameException.
		/// </summary>
		private static void Add(DataTable t, Type type, object defaultValue, params string[] names)
		{
			foreach (string name in names)
			{
				DataColumn c = t.Columns.Add(name, type);
				if (defaultValue != null)
					c.DefaultValue = defaultValue;
			}
		}

		public class istReservationDataTable : DataTable
		{
			public istReservationDataTable() : base("istReservation")
			{
				// Every id and foreign key starts at 0 rather than DBNull, so a parsed row has a
				// number in each of these columns even when nothing set it.
				Add(this, typeof(int), 0, "res_TechId", "res_UniId", "res_client_TechId_TourOperator", "res_client_TechId_Sales",
					"res_user_TechId", "res_office_TechId", "res_curr_UniId", "res_client_TechId", "res_restype_UniId",
					"res_program_UniId", "res_catalog_UniId", "res_transtype_UniId", "res_ClientCountry_UniId",
					"res_admin_TechId", "res_orgstatus_UniId", "res_media_UniId", "res_ta_UniId");
				// Status is the one id column here whose default is 1 instead of 0.
				Add(this, typeof(int), 1, "res_resstat_UniId");
				Add(this, typeof(bool), true, "res_SysActive");
				Add(this, typeof(bool), false, "res_ContractPrinted", "res_VoucherPrinted", "res_OrderFormPrinted",
					"res_TravCondPrinted", "res_TravelTicketPrinted", "res_ConfirmationPrinted", "res_Several",
					"res_ResellerAgent", "res_ResellerConsignee", "res_StornoInsurance", "res_OnlyTransport");
				Add(this, typeof(string), "", "res_Number", "res_NumberSales", "res_PositionNumber", "res_Comment",
					"res_ClientName", "res_ClientPostCode", "res_ClientCity", "res_ClientAddress", "res_ClientPhone",
					"res_ClientMobile", "res_ClientFax", "res_ClientMail", "res_Program", "res_SubNumber",
					"res_Accomodation", "res_ClientEInvoiceMail");
				// No default is given, so dates the XML does not supply stay DBNull.
				Add(this, typeof(DateTime), null, "res_DateFrom", "res_DateTo", "res_ConditionalDate", "res_DeadlineDate");
				// The import time is the booking date.
				Add(this, typeof(DateTime), DateTime.Now, "res_BookingDate");
				Add(this, typeof(byte), (byte)0, "res_Adult", "res_Child", "res_Infant");
				Add(this, typeof(decimal), 0m, "res_Price", "res_Margin", "res_Brokerage", "res_Discount");
				Add(this, typeof(string), "", "_res_Currencyname", "_res_ClientCountryname", "_res_Programname");
				// Unlike the id columns above, these two agency-id helpers start as DBNull, so an
				// unset agency can be told apart from agency 0.
				Add(this, typeof(int), null, "_res_TourOperator_tragUniId", "_res_Sales_tragUniId");
			}
		}

		public class istReservationDetailDataTable : DataTable
		{
			public istReservationDetailDataTable() : base("istReservationDetail")
			{
				// Person and Amount default to 0 like the ids, so a service without them carries
				// zero rather than DBNull.
				Add(this, typeof(int), 0, "resdet_UniId", "resdet_res_TechId", "resdet_progserv_UniId", "resdet_Person",
					"resdet_Amount", "resdet_unittype_UniId", "resdet_accom_UniId", "resdet_transgroup_UniId",
					"resdet_supply_UniId", "resdet_realizeservice_TechId", "resdet_client_TechId", "resdet_servprice_UniId",
					"resdet_resturn_UniId", "resdet_accomroomtype_UniId", "resdet_supplycurr_UniId");
				Add(this, typeof(decimal), 0m, "resdet_PriceGross", "resdet_Margin", "resdet_Brokerage", "resdet_PriceSum",
					"resdet_Discount", "resdet_PriceVAT", "resdet_DiscountPercent", "resdet_BrokeragePercent",
					"resdet_SupplyPrice", "resdet_MarginPercent");
				Add(this, typeof(bool), true, "resdet_SysActive");
				Add(this, typeof(bool), false, "resdet_DiscountPercentBit", "resdet_BrokeragePercentBit", "resdet_Invoiceable",
					"resdet_Insured", "resdet_Generated", "resdet_MarginPercentBit");
				Add(this, typeof(string), "", "resdet_Name", "resdet_ForeignName", "_resdet_Unittypename", "_resdet_Accomname");
				// Service dates keep DBNull when the XML gives none.
				Add(this, typeof(DateTime), null, "resdet_DateFrom", "resdet_DateTo");
			}
		}

		public class istReservationPassengerDataTable : DataTable
		{
			public istReservationPassengerDataTable() : base("istReservationPassenger")
			{
				Add(this, typeof(int), 0, "respass_UniId", "respass_pass_TechId", "respass_res_TechId", "respass_mister_UniId",
					"respass_accom_UniId", "respass_insdet_UniId");
				Add(this, typeof(string), "", "respass_Name");
				// A passenger without a birth date keeps DBNull here.
				Add(this, typeof(DateTime), null, "respass_DateOfBirth");
				Add(this, typeof(bool), false, "respass_Child", "respass_Main");
				Add(this, typeof(bool), true, "respass_SysActive");
			}
		}

		public class istPositionNumberOptionDataTable : DataTable
		{
			public istPositionNumberOptionDataTable() : base("istPositionNumberOption")
			{
				// This table sets no defaults at all, so a new row has DBNull in every column.
				Add(this, typeof(int), null, "posnumop_UniId", "posnumop_Number");
				Add(this, typeof(bool), null, "posnumop_SysActive", "posnumop_Value");
				Add(this, typeof(string), null, "posnumop_Name");
			}
		}
	}
}
