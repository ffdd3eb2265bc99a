-- Settings rows a site needs to run: one centre with its office, user and agency, and the lookup rows the jobs read.
-- Every address points at this machine (where tests/run.sh starts the stand-ins: web services on 127.0.0.1:18080, SMTP on 127.0.0.1:25).
-- The jobs are switched off (flight tickets, exchange rates, insurance, Colombus, cycle update): a fresh site starts
-- quietly and a test switches on what it runs. Identity values follow insert order in the fresh database (1, 2, ...).

-- The centre's own agency (trag_UniId 1).
INSERT INTO istTravelAgency (trag_SysActive, trag_IsMailSendingEnabled, trag_IsReservationImportAllowed, trag_trag_UniId, trag_UID)
VALUES (1, 0, 1, 0, 'KOZPONT')
GO

-- The centre (center_UniId 1). center_NALogin/center_NAPassword are the bytes of "agent" / "secret".
INSERT INTO istCenter (center_TechId, center_SysActive, center_Name, center_ShortName, center_PostCode, center_City,
    center_Address, center_Country, center_Email, center_Date, center_trag_UniId, center_Mitenia_UniId, center_NALogin,
    center_NAPassword, center_NUraIP, center_MNBUrl, center_TransDayDiff, center_ProxyHost, center_ProxyPort, center_ProxyLogin,
    center_ProxyPassword, center_SMTPHost, center_SMTPPort, center_SMTPUser, center_SMTPPassword,
    center_InsuranceSending, center_AtlasDaily, center_AtlasMonthly, center_AtlasEmail, center_AtlasSubject, center_AtlasFrom,
    center_EuromondialEmail, center_EuromondialSubject, center_EuromondialFrom,
    center_Colombus, center_ColombusFolder, center_user_TechId_Colombus, center_office_TechId_Colombus,
    center_FlightTicketImport, center_FlightTicketInvoicing, center_CRSFilePath, center_CurrencyRateImport, center_UpdateDir,
    center_DefaultFT_office_TechId, center_ImportUser_TechId, center_user_TechId_B2B, center_user_TechId_B2C,
    center_IndividualCatalogCode, center_Default_realserv_TechId, center_bookkeeper_UniId, center_PaySupplierAfterConfirmed,
    center_CommandTimeoutBackup, center_TopMargin, center_BottomMargin, center_LeftMargin, center_RightMargin,
    center_StornoNone, center_StornoDateFrom, center_StornoAddReq, center_StornoAdd, center_StornoFee,
    center_InvoiceWithoutInsurance, center_FTRegFeeToPrice, center_FTRegFeeToTAX, center_FTRegFeeSeparate,
    center_InvoiceOppress, center_defaultcurrency_UniId, center_VersionMajor, center_VersionMinor, center_VersionBuild,
    center_Licence, center_ModulesCode)
VALUES (1, 1, N'Központ', N'Központ', '1011', 'Budapest', N'Fő utca 1.', N'Magyarország', 'kozpont@iroda.local', '1/1/2024', 1, 1,
    0x6167656E74, 0x736563726574, 'http://127.0.0.1:18080/mitenia/MiteniaService.asmx', 'http://127.0.0.1:18080/arfolyamok.asmx', 0, '', 0, '',
    '', '127.0.0.1', 25, '', '',
    0, 1, 0, 'atlas@iroda.local', N'Atlas biztosítások', 'kozpont@iroda.local',
    'euromondial@iroda.local', N'Euromondial biztosítások', 'kozpont@iroda.local',
    0, '', 1, 1,
    0, 0, '', 0, '',
    1, 1, 1, 1,
    'EGY', 0, 0, 0,
    600, 10, 10, 10, 10,
    0, '1/1/2024', 0, 0, 0,
    0, 0, 0, 0,
    0, 1, 1, 0, 0,
    '', 0)
GO

-- The centre's insurance-sending row, and its Colombus row, the single row istCenter is joined with (IserverService.vb:19).
INSERT INTO istCenterInsuranceSending (centerinssend_center_UniId) VALUES (1)
GO
INSERT INTO istCenterColombusConfig (centercolombus_center_UniId) VALUES (1)
GO

-- Agent configuration: no cycle update, so the update timer runs every 5 minutes (IserverService.vb:581-586).
INSERT INTO istCenterConfig (centerconf_CycleUpdate, centerconf_UdpUpdate, centerconf_CycleTimer, centerconf_ModuleCode,
    centerconf_MiteniaPubKey)
VALUES (0, 0, 300, 0, '')
GO

-- Session settings: the values SessionSettings.Init uses when there is no row (time-out 10000, update interval
-- 5000, one session), stored as the UTF-16 text bytes the client reads; updates allowed.
INSERT INTO istSessionSettings (sessionsettings_SysActive, sessionsettings_DenyUpdate, sessionsettings_TimeOut,
    sessionsettings_UpdateTimeInterval, sessionsettings_MaxSession)
VALUES (1, 0, 0x31003000300030003000, 0x3500300030003000, 0x3100)
GO

-- One office and one user (office_TechId 1, user_TechId 1, the import user of the centre).
INSERT INTO istOffice (office_TechId, office_SysActive, office_Name, office_PostCode, office_City, office_Address, office_Email,
    office_BCCEmail, office_BCCEmailAsSender, office_PCC, office_AmadeusCode, office_AtlasCode, office_EuromondialCode,
    office_trag_UniId)
VALUES (1, 1, N'Központi iroda', '1011', 'Budapest', N'Fő utca 1.', 'iroda@iroda.local', '', 0, '', '', '', '', 1)
GO
INSERT INTO istUser (user_TechId, user_SysActive, user_Name, user_Code, user_EmailAddress, user_office_TechId)
VALUES (1, 1, 'Admin', 'AD', 'admin@iroda.local', 1)
GO

-- The centre as a partner (client_TechId 1): tour operator and seller of its own reservations.
INSERT INTO istClient (client_TechId, client_SysActive, client_Name, client_Organizer, client_Reseller, client_PCC, client_trag_UniId)
VALUES (1, 1, N'Központ', 1, 1, '', 1)
GO

-- Currencies: 1 HUF (the code takes curr_UniId 1 for HUF), 2 EUR, 3 USD.
INSERT INTO istCurrency (curr_SysActive, curr_Name) VALUES (1, 'HUF')
GO
INSERT INTO istCurrency (curr_SysActive, curr_Name) VALUES (1, 'EUR')
GO
INSERT INTO istCurrency (curr_SysActive, curr_Name) VALUES (1, 'USD')
GO

INSERT INTO istCountry (country_SysActive, country_Code) VALUES (1, 'HU')
GO

-- Parts of a position number (posnumop_UniId = Enums.PositionNumberOptions: 1 organizer, 3 program, 6 date
-- from, 7 date to, 8 catalogue; 2, 4 and 5 are not used), in posnumop_Number order.
INSERT INTO istPositionNumberOption (posnumop_SysActive, posnumop_Name, posnumop_Value, posnumop_Number) VALUES (1, N'Szervező', 1, 1)
GO
INSERT INTO istPositionNumberOption (posnumop_SysActive, posnumop_Name, posnumop_Value, posnumop_Number) VALUES (1, N'(nem használt)', 0, 6)
GO
INSERT INTO istPositionNumberOption (posnumop_SysActive, posnumop_Name, posnumop_Value, posnumop_Number) VALUES (1, 'Program', 1, 3)
GO
INSERT INTO istPositionNumberOption (posnumop_SysActive, posnumop_Name, posnumop_Value, posnumop_Number) VALUES (1, N'(nem használt)', 0, 7)
GO
INSERT INTO istPositionNumberOption (posnumop_SysActive, posnumop_Name, posnumop_Value, posnumop_Number) VALUES (1, N'(nem használt)', 0, 8)
GO
INSERT INTO istPositionNumberOption (posnumop_SysActive, posnumop_Name, posnumop_Value, posnumop_Number) VALUES (1, N'Utazás kezdete', 1, 4)
GO
INSERT INTO istPositionNumberOption (posnumop_SysActive, posnumop_Name, posnumop_Value, posnumop_Number) VALUES (1, N'Utazás vége', 1, 5)
GO
INSERT INTO istPositionNumberOption (posnumop_SysActive, posnumop_Name, posnumop_Value, posnumop_Number) VALUES (1, N'Katalógus', 1, 2)
GO

-- Pay modes 1-10 as the flight-ticket import numbers them (FlightTicketController.vb:690-711).
INSERT INTO istPaymode (paymode_Name) VALUES (N'Készpénz')
GO
INSERT INTO istPaymode (paymode_Name) VALUES ('American Express')
GO
INSERT INTO istPaymode (paymode_Name) VALUES ('Diners')
GO
INSERT INTO istPaymode (paymode_Name) VALUES ('EuroCard')
GO
INSERT INTO istPaymode (paymode_Name) VALUES ('JCB')
GO
INSERT INTO istPaymode (paymode_Name) VALUES ('MasterCard')
GO
INSERT INTO istPaymode (paymode_Name) VALUES ('Visa')
GO
INSERT INTO istPaymode (paymode_Name) VALUES (N'Átutalás')
GO
INSERT INTO istPaymode (paymode_Name) VALUES (N'Elektronikus')
GO
INSERT INTO istPaymode (paymode_Name) VALUES (N'Nincs fizetés')
GO

-- Invoice types 1-4 (InvoiceClass.vb:190-199).
INSERT INTO istInvoiceType (invtype_Name) VALUES (N'Számla')
GO
INSERT INTO istInvoiceType (invtype_Name) VALUES (N'Előlegszámla')
GO
INSERT INTO istInvoiceType (invtype_Name) VALUES (N'Fizetésbekérő')
GO
INSERT INTO istInvoiceType (invtype_Name) VALUES (N'Átterhelő számla')
GO

-- Reservation statuses (res_resstat_UniId; Enums.TravelStatus.Cancelled = 2).
INSERT INTO istReservationStatus (resstat_Name) VALUES (N'Foglalás')
GO
INSERT INTO istReservationStatus (resstat_Name) VALUES (N'Lemondva')
GO

-- Passenger titles the Netbook import looks up (NetBookParser.vb:893).
INSERT INTO istMister (mist_SysActive, mist_Name) VALUES (1, 'MR')
GO
INSERT INTO istMister (mist_SysActive, mist_Name) VALUES (1, 'MRS')
GO
INSERT INTO istMister (mist_SysActive, mist_Name) VALUES (1, 'MS')
GO
INSERT INTO istMister (mist_SysActive, mist_Name) VALUES (1, 'MISS')
GO

INSERT INTO istLanguage (lang_SysActive, lang_Name) VALUES (1, 'Magyar')
GO
INSERT INTO istLanguage (lang_SysActive, lang_Name) VALUES (1, 'English')
GO
INSERT INTO istLanguage (lang_SysActive, lang_Name) VALUES (1, 'Deutsch')
GO

-- Error-mail settings of the central tables; no centre is listed in nutErrorMailCenter, so no error mail is sent.
INSERT INTO nutCenter (center_SysActive, center_NALogin, center_NAPassword, center_Name, center_IP, center_FixIP, center_LastAccess,
    center_SessionId, center_AgentVersion, center_Iserver, center_NU3, center_TransDayDiff)
VALUES (1, 0x6167656E74, 0x736563726574, N'Központ', '127.0.0.1', 1, '1/1/2024', '', '', 1, 0, 0)
GO
INSERT INTO nutErrorMailSettings (ems_name, ems_Email, ems_Subject, ems_SmtpServer)
VALUES ('iserver@iroda.local', 'hiba@iroda.local', 'Hiba', '127.0.0.1')
GO

-- Messages the code reads by id (Globals.GetMessage), loaded per form by Globals.LoadMessages.
SET IDENTITY_INSERT istMessage ON
INSERT INTO istMessage (mess_UniId, mess_Form, mess_NameHUN, mess_NameENG, mess_NameGER)
VALUES (361, 'MiteniaCommForm', N'Kapcsolódás a központi szerverhez...', 'Connecting to the central server...', 'Verbindung zum Zentralserver...')
INSERT INTO istMessage (mess_UniId, mess_Form, mess_NameHUN, mess_NameENG, mess_NameGER)
VALUES (362, 'MiteniaCommForm', N'Kijelentkezés a központi szerverről...', 'Logging out of the central server...', 'Abmeldung vom Zentralserver...')
INSERT INTO istMessage (mess_UniId, mess_Form, mess_NameHUN, mess_NameENG, mess_NameGER)
VALUES (426, 'isfInsurancePolicy', N'Biztosan visszatéríti a kötvényt?', 'Do you want to refund the policy?', N'Möchten Sie die Police erstatten?')
INSERT INTO istMessage (mess_UniId, mess_Form, mess_NameHUN, mess_NameENG, mess_NameGER)
VALUES (427, 'isfInsurancePolicy', N'Visszatérítés', 'Refund', 'Erstattung')
SET IDENTITY_INSERT istMessage OFF
GO
