/*
 * Builds one reservation row from a reservation XML string, then has the detail and passenger
 * parsers add their rows from the same string. The XML is validated first. Only then is it loaded
 * and mapped field by field from the root's child elements. It is then passed whole to
 * ResDetXmlParser and then to ResPassXmlParser, and each of them parses it again.
 */
using System.Data;
using System.Xml;

namespace ReservationInterface {
	/// <summary>
	/// Summary description for ResXmlParser.
	/// </summary>
	public class ResXmlParser {

		private ReservationDS.istReservationDataTable _reservationdt;
		public ReservationDS.istReservationDataTable ReservationDT {
			get { return _reservationdt; }
		}

		private ResDetXmlParser _resdetparser;
		public ResDetXmlParser ResDetParser {
			get { return this._resdetparser; }
		}

		private ResPassXmlParser _respassparser;
		public ResPassXmlParser ResPassParser {
			get { return this._respassparser; }
		}
		
		/// <summary>
		/// The three tables are kept by reference, so parsed rows land in the caller's tables; the
		/// child parsers are created once here and reused on each ParseXml call.
		/// </summary>
		public ResXmlParser(ReservationDS.istReservationDataTable rt, ReservationDS.istReservationDetailDataTable rdt, ReservationDS.istReservationPassengerDataTable rpt) {
			_reservationdt = rt;
			_resdetparser = new ResDetXmlParser(rdt);
			_respassparser = new ResPassXmlParser(rpt);
		}
		
		public void ParseXml(string xml) {
			ResXmlValidator validator = new ResXmlValidator();
			// ValidateXml either returns true or throws XmlInvalidException, so invalid input
			// leaves this method by exception before any table is touched.
			if (validator.ValidateXml(xml)) {

				XmlDocument xmlDoc = new XmlDocument();
				xmlDoc.XmlResolver = null;
				xmlDoc.LoadXml(xml);

				XmlElement rootElem = xmlDoc.DocumentElement;

				DataRow newdr;

				newdr = _reservationdt.NewRow();
				// Each indexer returns the root's first direct child of that name; a missing
				// element gives null and InnerText throws before the row is added, so the
				// reservation table stays unchanged.
				newdr["res_DateFrom"] = rootElem["foglalas_datum_tol"].InnerText;
				newdr["res_DateTo"] = rootElem["foglalas_datum_ig"].InnerText;
				newdr["res_ConditionalDate"] = rootElem["foglalas_felteteles_datum"].InnerText;
				newdr["res_DeadLineDate"] = rootElem["foglalas_fizetesi_hatarido"].InnerText;
				newdr["res_Accomodation"] = rootElem["foglalas_egyeni_megnev"].InnerText;
				newdr["res_StornoInsurance"] = rootElem["foglalas_utlemondasi_biztositas"].InnerText;
				newdr["res_ResellerAgent"] = rootElem["foglalas_ugynok"].InnerText;
				newdr["res_ResellerConsignee"] = rootElem["foglalas_bizomanyos"].InnerText;
				newdr["res_Price"] = rootElem["foglalas_szerz_osszeg"].InnerText;
				newdr["res_Discount"] = rootElem["foglalas_kedvezmeny"].InnerText;
				newdr["res_Brokerage"] = rootElem["foglalas_jutalek"].InnerText;
				newdr["res_Comment"] = rootElem["foglalas_megjegyzes"].InnerText;
				newdr["res_Adult"] = rootElem["foglalas_felnott"].InnerText;
				newdr["res_Child"] = rootElem["foglalas_gyermek"].InnerText;
				newdr["res_Infant"] = rootElem["foglalas_csecsemo"].InnerText;
				newdr["res_ClientName"] = rootElem["megrendelo_nev"].InnerText;
				newdr["res_ClientPostCode"] = rootElem["megrendelo_irszam"].InnerText;
				newdr["res_ClientCity"] = rootElem["megrendelo_varos"].InnerText;
				newdr["res_ClientAddress"] = rootElem["megrendelo_cim"].InnerText;
				newdr["res_ClientMobile"] = rootElem["megrendelo_mobil"].InnerText;
				newdr["res_ClientPhone"] = rootElem["megrendelo_telefon"].InnerText;
				newdr["res_ClientFax"] = rootElem["megrendelo_fax"].InnerText;
				newdr["res_ClientMail"] = rootElem["megrendelo_email"].InnerText;
				newdr["_res_Currencyname"] = rootElem["foglalas_valuta"].InnerText;
				newdr["_res_ClientCountryname"] = rootElem["megrendelo_orszag"].InnerText;
				newdr["_res_Programname"] = rootElem["foglalas_program"].InnerText;

				newdr["_res_TourOperator_tragUniId"] = rootElem["foglalas_szervezo"].InnerText;

				newdr["_res_Sales_tragUniId"] = rootElem["foglalas_ertekesito"].InnerText;

				// The reservation row is added before the child parsers run, so a failure in them
				// leaves this row in the table without its details or passengers.
				this._reservationdt.Rows.Add(newdr);

				_resdetparser.ParseXml(xml);
				_respassparser.ParseXml(xml);

				
			}

		}
		
	}
}
