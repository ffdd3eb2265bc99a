/*
 * Turns an XML reservation message into rows of the given reservation detail table. Each
 * foglalas_szolg element, at any depth under the root, becomes one new row whose columns are
 * copied from its child elements. Rows are only added to the table and are not saved.
 */
using System.Windows.Forms;
using System.Xml;
using System.Data;

namespace ReservationInterface
{
	public class ResDetXmlParser
	{
		
		private ReservationDS.istReservationDetailDataTable _reservationdetailsdt;

		public ReservationDS.istReservationDetailDataTable ReservationDetailsDT
		{
			get{ return _reservationdetailsdt; }
		}

		/// <summary>
		/// Rows are appended to the table passed in, so any rows it already holds stay.
		/// </summary>
		public ResDetXmlParser(ReservationDS.istReservationDetailDataTable dt)
		{
			_reservationdetailsdt = dt;
		}
		
		public void ParseXml (string xml)
		{			 
			XmlDocument doc = new XmlDocument ();
			// A null resolver keeps LoadXml from fetching external DTDs or entities.
			doc.XmlResolver = null;
			doc.LoadXml (xml);

			XmlElement rootElement = doc.DocumentElement;

			#region foglalas szolgaltatas feldolgozasa
			DataRow r;					
			XmlNodeList szol_node_list = rootElement.GetElementsByTagName("foglalas_szolg");
			if (szol_node_list.Count > 0)
			{
				foreach (XmlNode foglalas_szolg in szol_node_list)
				{
					r = _reservationdetailsdt.NewRow();
					if (foglalas_szolg.Attributes["szolgaltatas_megnevezes"] != null)
						r["resdet_Name"] = foglalas_szolg.Attributes["szolgaltatas_megnevezes"].InnerText;
					// Only the name attribute is optional. A missing child element makes the
					// indexer return null, and InnerText then throws.
					r["resdet_DateFrom"] = foglalas_szolg["szolgaltatas_datum_tol"].InnerText;
					r["resdet_DateTo"] = foglalas_szolg["szolgaltatas_datum_ig"].InnerText;
					r["resdet_PriceGross"] = foglalas_szolg["szolgaltatas_eladasi_ar"].InnerText;
					r["resdet_Discount"] = foglalas_szolg["szolgaltatas_kedvezmeny"].InnerText;
					r["resdet_Brokerage"] = foglalas_szolg["szolgaltatas_jutalek"].InnerText;
					r["resdet_Person"] = foglalas_szolg["szolgaltatas_mennyiseg"].InnerText;
					r["resdet_Amount"] = foglalas_szolg["szolgaltatas_egyseg"].InnerText;
					r["resdet_Invoiceable"] = foglalas_szolg["szolgaltatas_szamlazando"].InnerText;
					r["resdet_Insured"] = foglalas_szolg["szolgaltatas_utlemondas_alapja"].InnerText;
					r["resdet_PriceSum"] = foglalas_szolg["szolgaltatas_osszesen"].InnerText;

					// Names, not ids, go into the helper columns that ResDetModel.SetFields later
					// resolves.
					r["_resdet_Unittypename"] = foglalas_szolg["szolgaltatas_mennyisegi_egyseg"].InnerText;
					r["_resdet_Accomname"] = foglalas_szolg["szolgaltatas_szallas"].InnerText;

					_reservationdetailsdt.Rows.Add(r);
					
				} // - end of for
				
			}// - end of if	
			#endregion

		}

	}
}
