/*
 * Checks that an XML string is well-formed and, where it declares a DTD or schema, valid.
 */
using System;
using System.Xml;
using System.Xml.Schema;
using System.IO;

namespace ReservationInterface {
	/// <summary>
	/// Summary description for ResXmlValidator.
	/// </summary>
	public class ResXmlValidator {

		public ResXmlValidator() {
		}

		public bool ValidateXml(string xml) {
			XmlTextReader rdr = new XmlTextReader(new StringReader(xml)); 
			rdr.XmlResolver = null;
			XmlValidatingReader rdr2 = new XmlValidatingReader(rdr); 
			try { 
				rdr2.XmlResolver = null;
				rdr2.ValidationType = ValidationType.Auto; 

				// forell a teljes xml-t
				while (rdr2.Read());
				return true;
			} 
			catch (Exception e) { 
				// Any parse or validation error is rethrown wrapped with its full text, so this
				// method never returns false.
				throw new XmlInvalidException(e.ToString());
			} 
			finally { 
				if (rdr != null) rdr.Close(); 
				if (rdr2 != null) rdr2.Close();
			}
		}
	}
}
