/*
 * Turns each foglalas_utas element of a reservation XML string into a new row and appends it to
 * the passenger table given at construction.
 */
using System.Data;
using System.Xml;

namespace ReservationInterface {
	/// <summary>
	/// Summary description for ResPassXmlParser.
	/// </summary>
	public class ResPassXmlParser {
		private ReservationDS.istReservationPassengerDataTable _reservationpassengersdt;
		public ReservationDS.istReservationPassengerDataTable ReservationPassengersDT {
			get { return _reservationpassengersdt; }
		}
		
		public ResPassXmlParser(ReservationDS.istReservationPassengerDataTable dt) {
			this._reservationpassengersdt = dt;
		}

		public void ParseXml(string xml) {
			XmlDocument xmlDoc = new XmlDocument();
			xmlDoc.XmlResolver = null;
			xmlDoc.LoadXml(xml);

			XmlElement rootElem = xmlDoc.DocumentElement;

			// Matching elements are found at any depth below the root, and if none exist, no rows
			// are added.
			XmlNodeList children = rootElem.GetElementsByTagName("foglalas_utas");
			if (children.Count  > 0) {
				foreach(XmlNode child in children) {
					DataRow newdr = this._reservationpassengersdt.NewRow();
					if(child.Attributes["utas_nev"] != null)
						newdr["respass_Name"] = child.Attributes["utas_nev"].InnerText;
					// The name attribute is optional, but a missing child element here gives null
					// and InnerText throws, leaving earlier rows already added.
					newdr["respass_DateOfBirth"] = child["utas_szuldatum"].InnerText;
					newdr["respass_Main"] = child["utas_foutas"].InnerText;
					newdr["respass_Child"] = child["utas_gyermek"].InnerText;

					this._reservationpassengersdt.Rows.Add(newdr);
				}
			}
		}
	}
}
