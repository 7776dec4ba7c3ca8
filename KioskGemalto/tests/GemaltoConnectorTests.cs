/*
 * Feeds documents to the reader and checks what GemaltoConnector passes on. A licence barcode and
 * a passport code line each give exactly one record with the parsed fields, and an unsupported
 * barcode gives none.
 */
using System;
using System.Collections.Generic;
using KioskGemalto;
using MMM.Readers.FullPage;
using Xunit;

namespace KioskGemalto.Tests
{
    public class GemaltoConnectorTests
    {
        // Started as the kiosk starts it (Main.LoadSettings.vb, Main.LoginAndMachineInfo.vb), on a CR5400 (audit number 54…).
        private static List<ColumnMap> ReadOnConnector(DocumentOnWindow document)
        {
            Reader.ConnectScanner("5400123");
            var connector = new GemaltoConnector("CR5400 Document Reader");
            var received = new List<ColumnMap>();
            // Records are collected from the event, so the list holds exactly what the connector
            // passed on.
            connector.DocumentDataProcessed += (s, e) => received.Add(e.Data);
            // Licence data is on and logging and images are off. Start must succeed for the later
            // checks to mean anything.
            Assert.True(connector.StartWihSettings(new GemaltoSettings(true, false, false)));
            try
            {
                Reader.PlaceDocument(document);
                Reader.RemoveDocument();
            }
            finally
            {
                connector.Stop();
            }
            Assert.False(connector.IsRunning);
            return received;
        }

        [Fact]
        public void DrivingLicence_GivesOneDocumentWithTheAamvaFields()
        {
            // A barcode holding only the fields the test checks. The eight-digit dates read month,
            // day, year, and the asserted name puts the first name before the last name.
            string pdf417 = "@\n\u001e\rANSI 636014080101DL00310105" +
                            "DLDAQD1234562\nDCSDOE\nDACJANE\nDBB07041985\nDBA07042030\nDAG456 OAK AVE\nDAISPRINGFIELD\nDAJIL\nDAK627010000  \n\r";

            var received = ReadOnConnector(new DocumentOnWindow { Pdf417 = pdf417 });

            var data = Assert.Single(received);
            Assert.Equal("JANE DOE", data.FirstNameLastName);
            Assert.Equal(new DateTime(1985, 7, 4), data.DOB);
            Assert.Equal("D1234562", data.GovernmentID);
            Assert.Equal(new DateTime(2030, 7, 4), data.ExpiryDate);
        }

        [Fact]
        public void PassportCodeline_GivesOneDocumentWithTheMrzNameAndBirthDate()
        {
            // The filler characters in the name field separate the surname from the given names.
            // The result puts the given names before the surname.
            string mrz = "P<UTOERIKSSON<<ANNA<MARIA<<<<<<<<<<<<<<<<<<<\nL898902C36UTO7408122F1204159ZE184226B<<<<<10";

            var received = ReadOnConnector(new DocumentOnWindow { Codeline = mrz });

            var data = Assert.Single(received);
            Assert.Equal("ANNA MARIA ERIKSSON", data.FirstNameLastName);
            Assert.Equal("ANNA", data.FirstName);
            Assert.Equal("ERIKSSON", data.LastName);
            Assert.Equal(new DateTime(1974, 8, 12), data.DOB);
        }

        [Fact]
        public void UnsupportedDocument_RaisesNoDataEvent()
        {
            // A barcode that is not a licence gives a push with no data, which the connector
            // drops.
            var received = ReadOnConnector(new DocumentOnWindow { Pdf417 = "LIBRARY CARD 0042" });

            Assert.Empty(received);
        }
    }
}
