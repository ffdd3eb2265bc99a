namespace ReservationInterface {
	/// <summary>
	/// Summary description for XmlInvalidException.
	/// </summary>
    public class XmlInvalidException : System.Exception {
		/// <summary>
		/// Thrown by the validator for any failure while reading the document.
		/// </summary>
		public XmlInvalidException(string mess) : base(mess) {
			
		}
	}
}
