/*
 * Tests the XML parser on its own, without a database. A helper loads the sample reservation XML
 * stored beside the test assembly. Parse builds a fresh ReservationDS, hands its three reservation
 * tables to ResXmlParser and records whatever ParseXml throws. The theories check two failures.
 * XML that fails validation must raise XmlInvalidException. A missing or unreadable field must
 * raise some other error. In both cases no row may be left in the tables.
 */
using System;
using System.IO;
using Xunit;

namespace ReservationInterface.Tests
{
	/// <summary>The validator and parser rules the import rests on (no database needed).</summary>
	public class ResXmlParserTests
	{
		/// <summary>
		/// Reads data/reservation.xml from the assembly's folder and fills its two agency
		/// placeholders. The import tests reuse this helper with real agency ids.
		/// </summary>
		internal static string SampleXml(string tourOperator, string sales)
		{
			string dir = Path.GetDirectoryName(typeof(ResXmlParserTests).Assembly.Location);
			string xml = File.ReadAllText(Path.Combine(Path.Combine(dir, "data"), "reservation.xml"));
			return xml.Replace("#TOUROPERATOR#", tourOperator).Replace("#SALES#", sales);
		}

		private static ReservationDS Parse(string xml, out Exception error)
		{
			ReservationDS ds = new ReservationDS();
			ResXmlParser p = new ResXmlParser((ReservationDS.istReservationDataTable)ds.Tables["istReservation"],
				(ReservationDS.istReservationDetailDataTable)ds.Tables["istReservationDetail"],
				(ReservationDS.istReservationPassengerDataTable)ds.Tables["istReservationPassenger"]);
			// Record.Exception returns null when nothing is thrown, so each test asserts on error
			// itself.
			error = Record.Exception(() => p.ParseXml(xml));
			return ds;
		}

		/// <summary>
		/// The first input is not well-formed because its end tag does not match. The second is
		/// well-formed but holds an element that its own DTD does not allow in the root.
		/// </summary>
		[Theory]
		[InlineData("<egyeni_foglalas><foglalas_datum_tol>2025-07-01</egyeni_foglalas>")]
		[InlineData("<!DOCTYPE egyeni_foglalas [<!ELEMENT egyeni_foglalas (foglalas_szolg)*><!ELEMENT foglalas_szolg (#PCDATA)>]><egyeni_foglalas><foglalas_utas/></egyeni_foglalas>")]
		public void InvalidXmlIsRejectedBeforeAnythingIsRead(string xml)
		{
			Exception error;
			ReservationDS ds = Parse(xml, out error);
			Assert.IsType<XmlInvalidException>(error);
			Assert.Empty(ds.Tables["istReservation"].Rows);
		}

		/// <summary>
		/// The first case drops a field entirely. The second puts non-numeric text where a count is
		/// expected. The error must not be XmlInvalidException, which shows the edited sample still
		/// passes validation.
		/// </summary>
		[Theory]
		[InlineData("<foglalas_csecsemo>0</foglalas_csecsemo>", "")]
		[InlineData("<foglalas_felnott>1</foglalas_felnott>", "<foglalas_felnott>egy</foglalas_felnott>")]
		public void AMissingOrUnreadableFieldAddsNoReservation(string field, string replacement)
		{
			Exception error;
			ReservationDS ds = Parse(SampleXml("1", "2").Replace(field, replacement), out error);
			Assert.NotNull(error);
			Assert.IsNotType<XmlInvalidException>(error);
			Assert.Empty(ds.Tables["istReservation"].Rows);
			Assert.Empty(ds.Tables["istReservationDetail"].Rows);
		}
	}
}
