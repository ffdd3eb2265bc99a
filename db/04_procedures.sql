-- Stored procedures the code calls: adapter-bound ones (parameters named as the SqlParameters) and EXEC-text ones.

-- The centre configuration row (newest) for IserverService.UpdateCenterConfig (IserverService.vb:559).
CREATE PROCEDURE istCenterConfigSP_Select
AS
BEGIN
    SET NOCOUNT ON
    SELECT TOP 1 centerconf_UniId, centerconf_CycleUpdate, centerconf_UdpUpdate, centerconf_CycleTimer,
        centerconf_ModuleCode, centerconf_MiteniaPubKey
    FROM istCenterConfig
    WHERE centerconf_SysActive = 1
    ORDER BY centerconf_UniId DESC
END
GO

-- All istFapadTicket rows (declared by NetbookSQL, never filled).
CREATE PROCEDURE istFapadTicketSP_Select
AS
BEGIN
    SET NOCOUNT ON
    SELECT * FROM istFapadTicket
END
GO

-- Inserts one istFapadTicket row and returns it, so the adapter reads fp_UniId back (NetbookSQL.vb).
CREATE PROCEDURE istFapadTicketSP_Insert
    @fp_SysActive bit, @fp_paymode_UniId int, @fp_TrId nvarchar(30), @fp_Auth nvarchar(20),
    @fp_Approve nvarchar(20), @fp_airline_UniId int, @fp_BookDate datetime, @fp_curr_UniId int,
    @fp_GTotal decimal(12,2), @fp_TAX decimal(12,2), @fp_ServiceFee decimal(12,2),
    @fp_ForeignGTotal decimal(12,2), @fp_curr_UniId_Foreign int, @fp_Route nvarchar(200),
    @fp_Comment nvarchar(1000), @fp_Segments int, @fp_ImportDate datetime, @fp_NotInvoice bit,
    @fp_RecordLocator nvarchar(20), @fp_Reference nvarchar(20), @fp_LCC nvarchar(20), @fp_Way bit,
    @fp_LTkDay datetime, @fp_office_TechId int, @fp_ElectronicTicket bit, @fp_BookerName nvarchar(50),
    @fp_BookerZip nvarchar(10), @fp_BookerCity nvarchar(30), @fp_BookerAddress nvarchar(50),
    @fp_BookerPhone nvarchar(20), @fp_BookerCell nvarchar(20), @fp_BookerFax nvarchar(20),
    @fp_BookerEmail nvarchar(30), @fp_InvoiceName nvarchar(50), @fp_InvoiceZip nvarchar(10),
    @fp_InvoiceCity nvarchar(30), @fp_InvoiceAddress nvarchar(50), @fp_InvoicePhone nvarchar(20),
    @fp_InvoiceCell nvarchar(20), @fp_InvoiceFax nvarchar(20), @fp_InvoiceBill bit, @fp_ExtraFare decimal(12,2)
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @id int
    INSERT INTO istFapadTicket (
        fp_SysActive, fp_paymode_UniId, fp_TrId, fp_Auth, fp_Approve, fp_airline_UniId, fp_BookDate, fp_curr_UniId,
        fp_GTotal, fp_TAX, fp_ServiceFee, fp_ForeignGTotal, fp_curr_UniId_Foreign, fp_Route, fp_Comment,
        fp_Segments, fp_ImportDate, fp_NotInvoice, fp_RecordLocator, fp_Reference, fp_LCC, fp_Way, fp_LTkDay,
        fp_office_TechId, fp_ElectronicTicket, fp_BookerName, fp_BookerZip, fp_BookerCity, fp_BookerAddress,
        fp_BookerPhone, fp_BookerCell, fp_BookerFax, fp_BookerEmail, fp_InvoiceName, fp_InvoiceZip, fp_InvoiceCity,
        fp_InvoiceAddress, fp_InvoicePhone, fp_InvoiceCell, fp_InvoiceFax, fp_InvoiceBill, fp_ExtraFare)
    VALUES (
        @fp_SysActive, @fp_paymode_UniId, @fp_TrId, @fp_Auth, @fp_Approve, @fp_airline_UniId, @fp_BookDate,
        @fp_curr_UniId, @fp_GTotal, @fp_TAX, @fp_ServiceFee, @fp_ForeignGTotal, @fp_curr_UniId_Foreign, @fp_Route,
        @fp_Comment, @fp_Segments, @fp_ImportDate, @fp_NotInvoice, @fp_RecordLocator, @fp_Reference, @fp_LCC,
        @fp_Way, @fp_LTkDay, @fp_office_TechId, @fp_ElectronicTicket, @fp_BookerName, @fp_BookerZip, @fp_BookerCity,
        @fp_BookerAddress, @fp_BookerPhone, @fp_BookerCell, @fp_BookerFax, @fp_BookerEmail, @fp_InvoiceName,
        @fp_InvoiceZip, @fp_InvoiceCity, @fp_InvoiceAddress, @fp_InvoicePhone, @fp_InvoiceCell, @fp_InvoiceFax,
        @fp_InvoiceBill, @fp_ExtraFare)
    SET @id = SCOPE_IDENTITY()
    SELECT * FROM istFapadTicket WHERE fp_UniId = @id
END
GO

-- Updates the istFapadTicket row found by its original key and returns it.
CREATE PROCEDURE istFapadTicketSP_Update
    @fp_SysActive bit, @fp_paymode_UniId int, @fp_TrId nvarchar(30), @fp_Auth nvarchar(20),
    @fp_Approve nvarchar(20), @fp_airline_UniId int, @fp_BookDate datetime, @fp_curr_UniId int,
    @fp_GTotal decimal(12,2), @fp_TAX decimal(12,2), @fp_ServiceFee decimal(12,2),
    @fp_ForeignGTotal decimal(12,2), @fp_curr_UniId_Foreign int, @fp_Route nvarchar(200),
    @fp_Comment nvarchar(1000), @fp_Segments int, @fp_ImportDate datetime, @fp_NotInvoice bit,
    @fp_RecordLocator nvarchar(20), @fp_Reference nvarchar(20), @fp_LCC nvarchar(20), @fp_Way bit,
    @fp_LTkDay datetime, @fp_office_TechId int, @fp_ElectronicTicket bit, @fp_BookerName nvarchar(50),
    @fp_BookerZip nvarchar(10), @fp_BookerCity nvarchar(30), @fp_BookerAddress nvarchar(50),
    @fp_BookerPhone nvarchar(20), @fp_BookerCell nvarchar(20), @fp_BookerFax nvarchar(20),
    @fp_BookerEmail nvarchar(30), @fp_InvoiceName nvarchar(50), @fp_InvoiceZip nvarchar(10),
    @fp_InvoiceCity nvarchar(30), @fp_InvoiceAddress nvarchar(50), @fp_InvoicePhone nvarchar(20),
    @fp_InvoiceCell nvarchar(20), @fp_InvoiceFax nvarchar(20), @fp_InvoiceBill bit, @Original_fp_UniId int,
    @fp_UniId int, @fp_ExtraFare decimal(12,2)
AS
BEGIN
    SET NOCOUNT ON
    UPDATE istFapadTicket SET
        fp_SysActive = @fp_SysActive, fp_paymode_UniId = @fp_paymode_UniId, fp_TrId = @fp_TrId, fp_Auth = @fp_Auth,
        fp_Approve = @fp_Approve, fp_airline_UniId = @fp_airline_UniId, fp_BookDate = @fp_BookDate,
        fp_curr_UniId = @fp_curr_UniId, fp_GTotal = @fp_GTotal, fp_TAX = @fp_TAX, fp_ServiceFee = @fp_ServiceFee,
        fp_ForeignGTotal = @fp_ForeignGTotal, fp_curr_UniId_Foreign = @fp_curr_UniId_Foreign, fp_Route = @fp_Route,
        fp_Comment = @fp_Comment, fp_Segments = @fp_Segments, fp_ImportDate = @fp_ImportDate,
        fp_NotInvoice = @fp_NotInvoice, fp_RecordLocator = @fp_RecordLocator, fp_Reference = @fp_Reference,
        fp_LCC = @fp_LCC, fp_Way = @fp_Way, fp_LTkDay = @fp_LTkDay, fp_office_TechId = @fp_office_TechId,
        fp_ElectronicTicket = @fp_ElectronicTicket, fp_BookerName = @fp_BookerName, fp_BookerZip = @fp_BookerZip,
        fp_BookerCity = @fp_BookerCity, fp_BookerAddress = @fp_BookerAddress, fp_BookerPhone = @fp_BookerPhone,
        fp_BookerCell = @fp_BookerCell, fp_BookerFax = @fp_BookerFax, fp_BookerEmail = @fp_BookerEmail,
        fp_InvoiceName = @fp_InvoiceName, fp_InvoiceZip = @fp_InvoiceZip, fp_InvoiceCity = @fp_InvoiceCity,
        fp_InvoiceAddress = @fp_InvoiceAddress, fp_InvoicePhone = @fp_InvoicePhone,
        fp_InvoiceCell = @fp_InvoiceCell, fp_InvoiceFax = @fp_InvoiceFax, fp_InvoiceBill = @fp_InvoiceBill,
        fp_ExtraFare = @fp_ExtraFare
    WHERE fp_UniId = @Original_fp_UniId
    SELECT * FROM istFapadTicket WHERE fp_UniId = @Original_fp_UniId
END
GO

-- Deletes the istFapadTicket row.
CREATE PROCEDURE istFapadTicketSP_Delete
    @Original_fp_UniId int
AS
BEGIN
    SET NOCOUNT ON
    DELETE FROM istFapadTicket WHERE fp_UniId = @Original_fp_UniId
END
GO

-- All istFapadTicketFare rows (declared by NetbookSQL, never filled).
CREATE PROCEDURE istFapadTicketFareSP_Select
AS
BEGIN
    SET NOCOUNT ON
    SELECT * FROM istFapadTicketFare
END
GO

-- Inserts one istFapadTicketFare row and returns it, so the adapter reads fpfare_UniId back (NetbookSQL.vb).
CREATE PROCEDURE istFapadTicketFareSP_Insert
    @fpfare_fp_UniId int, @fpfare_Type nvarchar(1), @fpfare_Num tinyint, @fpfare_BaseFare decimal(12,2),
    @fpfare_DFare decimal(12,2), @fpfare_Tax decimal(12,2), @fpfare_Total decimal(12,2),
    @fpfare_ServiceFee decimal(12,2), @fpfare_ExtraFare decimal(12,2)
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @id int
    INSERT INTO istFapadTicketFare (
        fpfare_fp_UniId, fpfare_Type, fpfare_Num, fpfare_BaseFare, fpfare_DFare, fpfare_Tax, fpfare_Total,
        fpfare_ServiceFee, fpfare_ExtraFare)
    VALUES (
        @fpfare_fp_UniId, @fpfare_Type, @fpfare_Num, @fpfare_BaseFare, @fpfare_DFare, @fpfare_Tax, @fpfare_Total,
        @fpfare_ServiceFee, @fpfare_ExtraFare)
    SET @id = SCOPE_IDENTITY()
    SELECT * FROM istFapadTicketFare WHERE fpfare_UniId = @id
END
GO

-- Updates the istFapadTicketFare row found by its original key and returns it.
CREATE PROCEDURE istFapadTicketFareSP_Update
    @fpfare_fp_UniId int, @fpfare_Type nvarchar(1), @fpfare_Num tinyint, @fpfare_BaseFare decimal(12,2),
    @fpfare_DFare decimal(12,2), @fpfare_Tax decimal(12,2), @fpfare_Total decimal(12,2),
    @fpfare_ServiceFee decimal(12,2), @Original_fpfare_UniId int, @fpfare_UniId int,
    @fpfare_ExtraFare decimal(12,2)
AS
BEGIN
    SET NOCOUNT ON
    UPDATE istFapadTicketFare SET
        fpfare_fp_UniId = @fpfare_fp_UniId, fpfare_Type = @fpfare_Type, fpfare_Num = @fpfare_Num,
        fpfare_BaseFare = @fpfare_BaseFare, fpfare_DFare = @fpfare_DFare, fpfare_Tax = @fpfare_Tax,
        fpfare_Total = @fpfare_Total, fpfare_ServiceFee = @fpfare_ServiceFee, fpfare_ExtraFare = @fpfare_ExtraFare
    WHERE fpfare_UniId = @Original_fpfare_UniId
    SELECT * FROM istFapadTicketFare WHERE fpfare_UniId = @Original_fpfare_UniId
END
GO

-- Deletes the istFapadTicketFare row.
CREATE PROCEDURE istFapadTicketFareSP_Delete
    @Original_fpfare_UniId int
AS
BEGIN
    SET NOCOUNT ON
    DELETE FROM istFapadTicketFare WHERE fpfare_UniId = @Original_fpfare_UniId
END
GO

-- All istFapadTicketPassenger rows (declared by NetbookSQL, never filled).
CREATE PROCEDURE istFapadTicketPassengerSP_Select
AS
BEGIN
    SET NOCOUNT ON
    SELECT * FROM istFapadTicketPassenger
END
GO

-- Inserts one istFapadTicketPassenger row and returns it, so the adapter reads fppass_UniId back (NetbookSQL.vb).
CREATE PROCEDURE istFapadTicketPassengerSP_Insert
    @fppass_fp_UniId int, @fppass_Type nvarchar(1), @fppass_mister_UniId int, @fppass_Name nvarchar(50),
    @fppass_BirthDate datetime, @fppass_PasspNum nvarchar(12), @fppass_PasspType nvarchar(10),
    @fppass_PasspValid datetime, @fppass_PasspCountry nvarchar(20), @fppass_PasspNation nvarchar(20)
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @id int
    INSERT INTO istFapadTicketPassenger (
        fppass_fp_UniId, fppass_Type, fppass_mister_UniId, fppass_Name, fppass_BirthDate, fppass_PasspNum,
        fppass_PasspType, fppass_PasspValid, fppass_PasspCountry, fppass_PasspNation)
    VALUES (
        @fppass_fp_UniId, @fppass_Type, @fppass_mister_UniId, @fppass_Name, @fppass_BirthDate, @fppass_PasspNum,
        @fppass_PasspType, @fppass_PasspValid, @fppass_PasspCountry, @fppass_PasspNation)
    SET @id = SCOPE_IDENTITY()
    SELECT * FROM istFapadTicketPassenger WHERE fppass_UniId = @id
END
GO

-- Updates the istFapadTicketPassenger row found by its original key and returns it.
CREATE PROCEDURE istFapadTicketPassengerSP_Update
    @fppass_fp_UniId int, @fppass_Type nvarchar(1), @fppass_mister_UniId int, @fppass_Name nvarchar(50),
    @fppass_BirthDate datetime, @fppass_PasspNum nvarchar(12), @fppass_PasspType nvarchar(10),
    @fppass_PasspValid datetime, @fppass_PasspCountry nvarchar(20), @fppass_PasspNation nvarchar(20),
    @Original_fppass_UniId int, @fppass_UniId int
AS
BEGIN
    SET NOCOUNT ON
    UPDATE istFapadTicketPassenger SET
        fppass_fp_UniId = @fppass_fp_UniId, fppass_Type = @fppass_Type, fppass_mister_UniId = @fppass_mister_UniId,
        fppass_Name = @fppass_Name, fppass_BirthDate = @fppass_BirthDate, fppass_PasspNum = @fppass_PasspNum,
        fppass_PasspType = @fppass_PasspType, fppass_PasspValid = @fppass_PasspValid,
        fppass_PasspCountry = @fppass_PasspCountry, fppass_PasspNation = @fppass_PasspNation
    WHERE fppass_UniId = @Original_fppass_UniId
    SELECT * FROM istFapadTicketPassenger WHERE fppass_UniId = @Original_fppass_UniId
END
GO

-- Deletes the istFapadTicketPassenger row.
CREATE PROCEDURE istFapadTicketPassengerSP_Delete
    @Original_fppass_UniId int
AS
BEGIN
    SET NOCOUNT ON
    DELETE FROM istFapadTicketPassenger WHERE fppass_UniId = @Original_fppass_UniId
END
GO

-- All istFapadTicketSegment rows (declared by NetbookSQL, never filled).
CREATE PROCEDURE istFapadTicketSegmentSP_Select
AS
BEGIN
    SET NOCOUNT ON
    SELECT * FROM istFapadTicketSegment
END
GO

-- Inserts one istFapadTicketSegment row and returns it, so the adapter reads fpseg_UniId back (NetbookSQL.vb).
CREATE PROCEDURE istFapadTicketSegmentSP_Insert
    @fpseg_fp_UniId int, @fpseg_departureairport_UniId int, @fpseg_arrivalairport_UniId int,
    @fpseg_Class nvarchar(1), @fpseg_airline_UniId int, @fpseg_Date datetime, @fpseg_DepartureDate datetime,
    @fpseg_ArrivalDate datetime, @fpseg_Stops smallint, @fpseg_DepartureTerminal nvarchar(10),
    @fpseg_ArrivalTerminal nvarchar(10), @fpseg_Plane nvarchar(20)
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @id int
    INSERT INTO istFapadTicketSegment (
        fpseg_fp_UniId, fpseg_departureairport_UniId, fpseg_arrivalairport_UniId, fpseg_Class, fpseg_airline_UniId,
        fpseg_Date, fpseg_DepartureDate, fpseg_ArrivalDate, fpseg_Stops, fpseg_DepartureTerminal,
        fpseg_ArrivalTerminal, fpseg_Plane)
    VALUES (
        @fpseg_fp_UniId, @fpseg_departureairport_UniId, @fpseg_arrivalairport_UniId, @fpseg_Class,
        @fpseg_airline_UniId, @fpseg_Date, @fpseg_DepartureDate, @fpseg_ArrivalDate, @fpseg_Stops,
        @fpseg_DepartureTerminal, @fpseg_ArrivalTerminal, @fpseg_Plane)
    SET @id = SCOPE_IDENTITY()
    SELECT * FROM istFapadTicketSegment WHERE fpseg_UniId = @id
END
GO

-- Updates the istFapadTicketSegment row found by its original key and returns it.
CREATE PROCEDURE istFapadTicketSegmentSP_Update
    @fpseg_fp_UniId int, @fpseg_departureairport_UniId int, @fpseg_arrivalairport_UniId int,
    @fpseg_Class nvarchar(1), @fpseg_airline_UniId int, @fpseg_Date datetime, @fpseg_DepartureDate datetime,
    @fpseg_ArrivalDate datetime, @fpseg_Stops smallint, @fpseg_DepartureTerminal nvarchar(10),
    @fpseg_ArrivalTerminal nvarchar(10), @fpseg_Plane nvarchar(20), @Original_fpseg_UniId int, @fpseg_UniId int
AS
BEGIN
    SET NOCOUNT ON
    UPDATE istFapadTicketSegment SET
        fpseg_fp_UniId = @fpseg_fp_UniId, fpseg_departureairport_UniId = @fpseg_departureairport_UniId,
        fpseg_arrivalairport_UniId = @fpseg_arrivalairport_UniId, fpseg_Class = @fpseg_Class,
        fpseg_airline_UniId = @fpseg_airline_UniId, fpseg_Date = @fpseg_Date,
        fpseg_DepartureDate = @fpseg_DepartureDate, fpseg_ArrivalDate = @fpseg_ArrivalDate,
        fpseg_Stops = @fpseg_Stops, fpseg_DepartureTerminal = @fpseg_DepartureTerminal,
        fpseg_ArrivalTerminal = @fpseg_ArrivalTerminal, fpseg_Plane = @fpseg_Plane
    WHERE fpseg_UniId = @Original_fpseg_UniId
    SELECT * FROM istFapadTicketSegment WHERE fpseg_UniId = @Original_fpseg_UniId
END
GO

-- Deletes the istFapadTicketSegment row.
CREATE PROCEDURE istFapadTicketSegmentSP_Delete
    @Original_fpseg_UniId int
AS
BEGIN
    SET NOCOUNT ON
    DELETE FROM istFapadTicketSegment WHERE fpseg_UniId = @Original_fpseg_UniId
END
GO

-- Contingent rows of a reservation with the joined columns of b2xReservationImport.vb:313 (stations name no city, so the
-- two city_Name_Stage* columns are empty).
CREATE PROCEDURE istReservationDetailContSP_Select
    @resdet_res_TechId int
AS
BEGIN
    SET NOCOUNT ON
    SELECT resdetcont_UniId, resdetcont_SysActive, resdetcont_resdet_UniId, resdetcont_transcont_UniId,
        resdetcont_transstage_UniId, resdetcont_HeadCount, resdetcont_accomcont_UniId, resdetcont_Amount,
        resdetcont_headcont_UniId, resdetcont_Request, resdetcont_Requested, resdetcont_Status, resdetcont_Deleted,
        resdet_res_TechId, accomcont_Date, accomcont_Deleted, accomroomtype_accom_UniId, accomroomtype_UniId,
        transcont_DateTimeFrom, transcont_DateTimeTo, transline_Number, headcount_Name,
        CAST(NULL AS nvarchar(255)) AS city_Name_StageDeparture, CAST(NULL AS nvarchar(255)) AS city_Name_StageArrival
    FROM istReservationDetailCont
        INNER JOIN istReservationDetail ON resdet_UniId = resdetcont_resdet_UniId
        LEFT OUTER JOIN istAccomodationCont ON accomcont_UniId = resdetcont_accomcont_UniId
        LEFT OUTER JOIN istAccomodationRoomType ON accomroomtype_UniId = accomcont_accomroomtype_UniId
        LEFT OUTER JOIN istTransportCont ON transcont_UniId = resdetcont_transcont_UniId
        LEFT OUTER JOIN istTransportLine ON transline_UniId = transcont_transline_UniId
        LEFT OUTER JOIN istHeadCountCont ON headcont_UniId = resdetcont_headcont_UniId
        LEFT OUTER JOIN istHeadCount ON headcount_UniId = headcont_headcount_UniId
    WHERE resdet_res_TechId = @resdet_res_TechId AND resdetcont_SysActive = 1
END
GO

-- Books the contingent of one reservation-detail row and stores the row; the returned resdetcont_Status is
-- 'Nincs elég konti' when the contingent is short (b2xReservationImport.vb:277-291 then rolls the import back).
CREATE PROCEDURE istReservationDetailContSP_Insert
    @resdetcont_SysActive bit, @resdetcont_resdet_UniId int, @resdetcont_transcont_UniId int,
    @resdetcont_transstage_UniId int, @resdetcont_HeadCount int, @resdetcont_accomcont_UniId int,
    @resdetcont_Amount int, @resdetcont_headcont_UniId int, @resdetcont_Requested int, @resdetcont_Request int,
    @resdetcont_CheckCont int
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @status nvarchar(50)
    DECLARE @free int
    DECLARE @headcount int
    DECLARE @accomcont int
    DECLARE @amount int
    DECLARE @headcont int
    DECLARE @heads int
    DECLARE @check int
    DECLARE @id int
    SET @accomcont = @resdetcont_accomcont_UniId
    SET @amount = @resdetcont_Amount
    SET @headcont = @resdetcont_headcont_UniId
    SET @heads = @resdetcont_HeadCount
    SET @check = ISNULL(@resdetcont_CheckCont, 1)
    -- Books @amount rooms of an accommodation contingent day and @heads places of a head-count
    -- contingent. With @check = 1 a contingent with fewer free places is not booked and the status
    -- becomes 'Nincs elég konti' (not enough contingent). Transport contingents hold no capacity.
    SET @status = 'OK'
    IF ISNULL(@accomcont, 0) > 0 AND ISNULL(@amount, 0) > 0
    BEGIN
        SET @free = 0
        SELECT @free = ISNULL(accomcont_Amount, 0) - ISNULL(accomcont_Booked, 0)
        FROM istAccomodationCont WHERE accomcont_UniId = @accomcont AND accomcont_SysActive = 1
        IF @check = 1 AND @free < @amount
        BEGIN
            SET @status = N'Nincs elég konti'
        END
        ELSE
        BEGIN
            UPDATE istAccomodationCont SET accomcont_Booked = ISNULL(accomcont_Booked, 0) + @amount
            WHERE accomcont_UniId = @accomcont
        END
    END
    IF ISNULL(@headcont, 0) > 0 AND ISNULL(@heads, 0) > 0 AND @status = 'OK'
    BEGIN
        SET @headcount = 0
        SELECT @headcount = headcont_headcount_UniId FROM istHeadCountCont WHERE headcont_UniId = @headcont
        SET @free = 0
        SELECT @free = ISNULL(headcount_Free, 0) FROM istHeadCount WHERE headcount_UniId = @headcount
        IF @check = 1 AND @free < @heads
        BEGIN
            SET @status = N'Nincs elég konti'
        END
        ELSE
        BEGIN
            UPDATE istHeadCount SET headcount_Free = ISNULL(headcount_Free, 0) - @heads WHERE headcount_UniId = @headcount
        END
    END
    INSERT INTO istReservationDetailCont (resdetcont_SysActive, resdetcont_resdet_UniId, resdetcont_transcont_UniId,
        resdetcont_transstage_UniId, resdetcont_HeadCount, resdetcont_accomcont_UniId, resdetcont_Amount,
        resdetcont_headcont_UniId, resdetcont_Requested, resdetcont_Request, resdetcont_Status, resdetcont_Deleted)
    VALUES (@resdetcont_SysActive, @resdetcont_resdet_UniId, @resdetcont_transcont_UniId, @resdetcont_transstage_UniId,
        @resdetcont_HeadCount, @resdetcont_accomcont_UniId, @resdetcont_Amount, @resdetcont_headcont_UniId,
        @resdetcont_Requested, @resdetcont_Request, @status, 0)
    SET @id = SCOPE_IDENTITY()
    SELECT resdetcont_UniId, resdetcont_SysActive, resdetcont_resdet_UniId, resdetcont_transcont_UniId,
        resdetcont_transstage_UniId, resdetcont_HeadCount, resdetcont_accomcont_UniId, resdetcont_Amount,
        resdetcont_headcont_UniId, resdetcont_Request, resdetcont_Requested, resdetcont_Status, resdetcont_Deleted
    FROM istReservationDetailCont WHERE resdetcont_UniId = @id
END
GO

-- Gives back what the row booked, books the new amounts (same check as the insert) and stores the row.
CREATE PROCEDURE istReservationDetailContSP_Update
    @resdetcont_SysActive bit, @resdetcont_resdet_UniId int, @resdetcont_transcont_UniId int,
    @resdetcont_transstage_UniId int, @resdetcont_HeadCount int, @resdetcont_accomcont_UniId int,
    @resdetcont_Amount int, @Original_resdetcont_UniId int, @resdetcont_UniId int,
    @resdetcont_headcont_UniId int, @resdetcont_Requested int, @resdetcont_Request int, @resdetcont_Deleted int,
    @resdetcont_CheckCont bit
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @status nvarchar(50)
    DECLARE @free int
    DECLARE @headcount int
    DECLARE @accomcont int
    DECLARE @amount int
    DECLARE @headcont int
    DECLARE @heads int
    DECLARE @check int
    DECLARE @id int
    -- Gives back what the row booked.
    SELECT @accomcont = resdetcont_accomcont_UniId, @amount = resdetcont_Amount, @headcont = resdetcont_headcont_UniId,
        @heads = resdetcont_HeadCount, @status = resdetcont_Status
    FROM istReservationDetailCont WHERE resdetcont_UniId = @Original_resdetcont_UniId AND resdetcont_SysActive = 1
    IF @status = 'OK'
    BEGIN
        IF ISNULL(@accomcont, 0) > 0
        BEGIN
            UPDATE istAccomodationCont SET accomcont_Booked = ISNULL(accomcont_Booked, 0) - ISNULL(@amount, 0)
            WHERE accomcont_UniId = @accomcont
        END
        IF ISNULL(@headcont, 0) > 0
        BEGIN
            SET @headcount = 0
            SELECT @headcount = headcont_headcount_UniId FROM istHeadCountCont WHERE headcont_UniId = @headcont
            UPDATE istHeadCount SET headcount_Free = ISNULL(headcount_Free, 0) + ISNULL(@heads, 0)
            WHERE headcount_UniId = @headcount
        END
    END
    SET @accomcont = @resdetcont_accomcont_UniId
    SET @amount = @resdetcont_Amount
    SET @headcont = @resdetcont_headcont_UniId
    SET @heads = @resdetcont_HeadCount
    SET @check = ISNULL(@resdetcont_CheckCont, 1)
    -- Books @amount rooms of an accommodation contingent day and @heads places of a head-count
    -- contingent. With @check = 1 a contingent with fewer free places is not booked and the status
    -- becomes 'Nincs elég konti' (not enough contingent). Transport contingents hold no capacity.
    SET @status = 'OK'
    IF ISNULL(@accomcont, 0) > 0 AND ISNULL(@amount, 0) > 0
    BEGIN
        SET @free = 0
        SELECT @free = ISNULL(accomcont_Amount, 0) - ISNULL(accomcont_Booked, 0)
        FROM istAccomodationCont WHERE accomcont_UniId = @accomcont AND accomcont_SysActive = 1
        IF @check = 1 AND @free < @amount
        BEGIN
            SET @status = N'Nincs elég konti'
        END
        ELSE
        BEGIN
            UPDATE istAccomodationCont SET accomcont_Booked = ISNULL(accomcont_Booked, 0) + @amount
            WHERE accomcont_UniId = @accomcont
        END
    END
    IF ISNULL(@headcont, 0) > 0 AND ISNULL(@heads, 0) > 0 AND @status = 'OK'
    BEGIN
        SET @headcount = 0
        SELECT @headcount = headcont_headcount_UniId FROM istHeadCountCont WHERE headcont_UniId = @headcont
        SET @free = 0
        SELECT @free = ISNULL(headcount_Free, 0) FROM istHeadCount WHERE headcount_UniId = @headcount
        IF @check = 1 AND @free < @heads
        BEGIN
            SET @status = N'Nincs elég konti'
        END
        ELSE
        BEGIN
            UPDATE istHeadCount SET headcount_Free = ISNULL(headcount_Free, 0) - @heads WHERE headcount_UniId = @headcount
        END
    END
    UPDATE istReservationDetailCont SET resdetcont_SysActive = @resdetcont_SysActive,
        resdetcont_resdet_UniId = @resdetcont_resdet_UniId, resdetcont_transcont_UniId = @resdetcont_transcont_UniId,
        resdetcont_transstage_UniId = @resdetcont_transstage_UniId, resdetcont_HeadCount = @resdetcont_HeadCount,
        resdetcont_accomcont_UniId = @resdetcont_accomcont_UniId, resdetcont_Amount = @resdetcont_Amount,
        resdetcont_headcont_UniId = @resdetcont_headcont_UniId, resdetcont_Requested = @resdetcont_Requested,
        resdetcont_Request = @resdetcont_Request, resdetcont_Deleted = @resdetcont_Deleted, resdetcont_Status = @status
    WHERE resdetcont_UniId = @Original_resdetcont_UniId
    SELECT resdetcont_UniId, resdetcont_SysActive, resdetcont_resdet_UniId, resdetcont_transcont_UniId,
        resdetcont_transstage_UniId, resdetcont_HeadCount, resdetcont_accomcont_UniId, resdetcont_Amount,
        resdetcont_headcont_UniId, resdetcont_Request, resdetcont_Requested, resdetcont_Status, resdetcont_Deleted
    FROM istReservationDetailCont WHERE resdetcont_UniId = @Original_resdetcont_UniId
END
GO

-- Gives back what the row booked and marks it deleted.
CREATE PROCEDURE istReservationDetailContSP_Delete
    @Original_resdetcont_UniId int, @resdetcont_CheckCont bit
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @status nvarchar(50)
    DECLARE @free int
    DECLARE @headcount int
    DECLARE @accomcont int
    DECLARE @amount int
    DECLARE @headcont int
    DECLARE @heads int
    DECLARE @check int
    DECLARE @id int
    -- Gives back what the row booked.
    SELECT @accomcont = resdetcont_accomcont_UniId, @amount = resdetcont_Amount, @headcont = resdetcont_headcont_UniId,
        @heads = resdetcont_HeadCount, @status = resdetcont_Status
    FROM istReservationDetailCont WHERE resdetcont_UniId = @Original_resdetcont_UniId AND resdetcont_SysActive = 1
    IF @status = 'OK'
    BEGIN
        IF ISNULL(@accomcont, 0) > 0
        BEGIN
            UPDATE istAccomodationCont SET accomcont_Booked = ISNULL(accomcont_Booked, 0) - ISNULL(@amount, 0)
            WHERE accomcont_UniId = @accomcont
        END
        IF ISNULL(@headcont, 0) > 0
        BEGIN
            SET @headcount = 0
            SELECT @headcount = headcont_headcount_UniId FROM istHeadCountCont WHERE headcont_UniId = @headcont
            UPDATE istHeadCount SET headcount_Free = ISNULL(headcount_Free, 0) + ISNULL(@heads, 0)
            WHERE headcount_UniId = @headcount
        END
    END
    UPDATE istReservationDetailCont SET resdetcont_SysActive = 0, resdetcont_Deleted = 1
    WHERE resdetcont_UniId = @Original_resdetcont_UniId
END
GO

-- One page of active reservations (DataForm paging convention: @MaxRowsInPage rows of page @CurrentPage, 0 = all);
-- @Filter is a WHERE fragment.
CREATE PROCEDURE istReservationSP_Select
    @MaxRowsInPage int = 0, @CurrentPage int = 1, @Filter nvarchar(50) = '', @res_restype_UniId int = 0
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @where nvarchar(300)
    DECLARE @sql nvarchar(1000)
    SET @where = ' WHERE res_SysActive = 1'
    IF ISNULL(@res_restype_UniId, 0) > 0
    BEGIN
        SET @where = @where + ' AND res_restype_UniId = ' + CAST(@res_restype_UniId AS nvarchar(10))
    END
    IF LEN(ISNULL(@Filter, '')) > 0
    BEGIN
        SET @where = @where + ' AND ' + @Filter
    END
    SET @sql = 'SELECT * FROM istReservation' + @where
    IF ISNULL(@MaxRowsInPage, 0) > 0
    BEGIN
        SET @sql = 'SELECT TOP ' + CAST(@MaxRowsInPage AS nvarchar(10)) + ' * FROM istReservation' + @where
        IF ISNULL(@CurrentPage, 1) > 1
        BEGIN
            SET @sql = @sql + ' AND res_UniId NOT IN (SELECT TOP ' + CAST((@CurrentPage - 1) * @MaxRowsInPage AS nvarchar(10))
                + ' res_UniId FROM istReservation' + @where + ' ORDER BY res_UniId)'
        END
    END
    SET @sql = @sql + ' ORDER BY res_UniId'
    EXEC (@sql)
END
GO

-- Inserts a reservation, gives it res_TechId (= its res_UniId when 0 is passed) and res_Number (yy/nnnnn when empty)
-- and returns the row with res_TechId first (ExecuteScalar b2xReservationImport.vb:100; ResControl.cs:225, ResModel.cs:492).
CREATE PROCEDURE istReservationSP_Insert
    @res_TechId int, @res_SysActive bit, @res_client_TechId_TourOperator int, @res_client_TechId_Sales int,
    @res_user_TechId int, @res_office_TechId int, @res_curr_UniId int, @res_client_TechId int,
    @res_resstat_UniId int, @res_restype_UniId int, @res_program_UniId int, @res_catalog_UniId int,
    @res_transtype_UniId int, @res_Number nvarchar(10), @res_NumberSales nvarchar(10),
    @res_PositionNumber nvarchar(30), @res_DateFrom datetime, @res_DateTo datetime, @res_BookingDate datetime,
    @res_ConditionalDate datetime, @res_DeadlineDate datetime, @res_Adult tinyint, @res_Child tinyint,
    @res_Infant tinyint, @res_Comment nvarchar(2000), @res_Price decimal(12,2), @res_Margin decimal(12,2),
    @res_Brokerage decimal(12,2), @res_Discount decimal(12,2), @res_ContractPrinted bit,
    @res_VoucherPrinted bit, @res_OrderFormPrinted bit, @res_TravCondPrinted bit, @res_TravelTicketPrinted bit,
    @res_ClientName nvarchar(50), @res_ClientPostCode nvarchar(8), @res_ClientCity nvarchar(50),
    @res_ClientAddress nvarchar(100), @res_ClientCountry_UniId int, @res_ClientPhone nvarchar(20),
    @res_ClientMobile nvarchar(20), @res_ClientFax nvarchar(20), @res_ClientMail nvarchar(100),
    @res_Program nvarchar(100), @res_ConfirmationPrinted bit, @res_SubNumber nvarchar(50),
    @res_admin_TechId int, @res_orgstatus_UniId int, @res_Several bit, @res_Accomodation nvarchar(50),
    @res_ResellerAgent bit, @res_ResellerConsignee bit, @res_media_UniId int, @res_StornoInsurance bit,
    @res_OnlyTransport bit, @res_ta_UniId int, @res_ClientEInvoiceMail nvarchar(200)
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @id int
    DECLARE @techid int
    DECLARE @number nvarchar(10)
    DECLARE @prefix nvarchar(3)
    DECLARE @last nvarchar(5)
    INSERT INTO istReservation (
        res_TechId, res_SysActive, res_client_TechId_TourOperator, res_client_TechId_Sales, res_user_TechId,
        res_office_TechId, res_curr_UniId, res_client_TechId, res_resstat_UniId, res_restype_UniId,
        res_program_UniId, res_catalog_UniId, res_transtype_UniId, res_Number, res_NumberSales, res_PositionNumber,
        res_DateFrom, res_DateTo, res_BookingDate, res_ConditionalDate, res_DeadlineDate, res_Adult, res_Child,
        res_Infant, res_Comment, res_Price, res_Margin, res_Brokerage, res_Discount, res_ContractPrinted,
        res_VoucherPrinted, res_OrderFormPrinted, res_TravCondPrinted, res_TravelTicketPrinted, res_ClientName,
        res_ClientPostCode, res_ClientCity, res_ClientAddress, res_ClientCountry_UniId, res_ClientPhone,
        res_ClientMobile, res_ClientFax, res_ClientMail, res_Program, res_ConfirmationPrinted, res_SubNumber,
        res_admin_TechId, res_orgstatus_UniId, res_Several, res_Accomodation, res_ResellerAgent,
        res_ResellerConsignee, res_media_UniId, res_StornoInsurance, res_OnlyTransport, res_ta_UniId,
        res_ClientEInvoiceMail)
    VALUES (
        @res_TechId, @res_SysActive, @res_client_TechId_TourOperator, @res_client_TechId_Sales, @res_user_TechId,
        @res_office_TechId, @res_curr_UniId, @res_client_TechId, @res_resstat_UniId, @res_restype_UniId,
        @res_program_UniId, @res_catalog_UniId, @res_transtype_UniId, @res_Number, @res_NumberSales,
        @res_PositionNumber, @res_DateFrom, @res_DateTo, @res_BookingDate, @res_ConditionalDate, @res_DeadlineDate,
        @res_Adult, @res_Child, @res_Infant, @res_Comment, @res_Price, @res_Margin, @res_Brokerage, @res_Discount,
        @res_ContractPrinted, @res_VoucherPrinted, @res_OrderFormPrinted, @res_TravCondPrinted,
        @res_TravelTicketPrinted, @res_ClientName, @res_ClientPostCode, @res_ClientCity, @res_ClientAddress,
        @res_ClientCountry_UniId, @res_ClientPhone, @res_ClientMobile, @res_ClientFax, @res_ClientMail,
        @res_Program, @res_ConfirmationPrinted, @res_SubNumber, @res_admin_TechId, @res_orgstatus_UniId,
        @res_Several, @res_Accomodation, @res_ResellerAgent, @res_ResellerConsignee, @res_media_UniId,
        @res_StornoInsurance, @res_OnlyTransport, @res_ta_UniId, @res_ClientEInvoiceMail)
    SET @id = SCOPE_IDENTITY()
    SET @techid = ISNULL(@res_TechId, 0)
    IF NOT EXISTS (SELECT res_UniId FROM istReservation WHERE res_TechId = @techid AND res_UniId <> @id)
    BEGIN
        SET @techid = 0
    END
    IF @techid <= 0
    BEGIN
        SET @techid = @id
    END
    ELSE
    BEGIN
        -- A new version of an existing reservation: it keeps the number, the older versions go inactive.
        IF LEN(ISNULL(@res_Number, '')) = 0
        BEGIN
            SELECT @number = MAX(res_Number) FROM istReservation WHERE res_TechId = @techid AND res_UniId <> @id
        END
        IF ISNULL(@res_SysActive, 1) = 1
        BEGIN
            UPDATE istReservation SET res_SysActive = 0 WHERE res_TechId = @techid AND res_UniId <> @id
        END
    END
    IF LEN(ISNULL(@number, '')) = 0
    BEGIN
        SET @number = ISNULL(@res_Number, '')
    END
    IF LEN(@number) = 0
    BEGIN
        -- Next number of the year: yy/nnnnn.
        SET @prefix = RIGHT(CAST(YEAR(GETDATE()) AS nvarchar(4)), 2) + '/'
        SELECT @last = MAX(RIGHT(res_Number, 5)) FROM istReservation
        WHERE LEFT(res_Number, 3) = @prefix AND LEN(res_Number) = 8
        SET @number = @prefix + RIGHT('0000' + CAST(CAST(ISNULL(@last, '0') AS int) + 1 AS nvarchar(10)), 5)
    END
    UPDATE istReservation SET res_TechId = @techid, res_Number = @number WHERE res_UniId = @id
    SELECT
        res_TechId, res_UniId, res_Number, res_SysActive, res_Accomodation, res_admin_TechId, res_Adult,
        res_BookingDate, res_Brokerage, res_catalog_UniId, res_Child, res_client_TechId, res_client_TechId_Sales,
        res_client_TechId_TourOperator, res_ClientAddress, res_ClientCity, res_ClientCountry_UniId,
        res_ClientEInvoiceMail, res_ClientFax, res_ClientMail, res_ClientMobile, res_ClientName, res_ClientPhone,
        res_ClientPostCode, res_Comment, res_ConditionalDate, res_ConfirmationPrinted, res_ContractPrinted,
        res_curr_UniId, res_DateFrom, res_DateTo, res_DeadlineDate, res_Discount, res_Infant, res_Margin,
        res_media_UniId, res_NumberSales, res_office_TechId, res_OnlyTransport, res_OrderFormPrinted,
        res_orgstatus_UniId, res_PositionNumber, res_Price, res_Program, res_program_UniId, res_ResellerAgent,
        res_ResellerConsignee, res_resstat_UniId, res_restype_UniId, res_Several, res_StornoInsurance,
        res_SubNumber, res_ta_UniId, res_transtype_UniId, res_TravCondPrinted, res_TravelTicketPrinted,
        res_user_TechId, res_VoucherPrinted
    FROM istReservation
    WHERE res_UniId = @id
END
GO

-- Updates a reservation row and returns it.
CREATE PROCEDURE istReservationSP_Update
    @res_TechId int, @res_SysActive bit, @res_client_TechId_TourOperator int, @res_client_TechId_Sales int,
    @res_user_TechId int, @res_office_TechId int, @res_curr_UniId int, @res_client_TechId int,
    @res_resstat_UniId int, @res_restype_UniId int, @res_program_UniId int, @res_catalog_UniId int,
    @res_transtype_UniId int, @res_Number nvarchar(10), @res_NumberSales nvarchar(10),
    @res_PositionNumber nvarchar(30), @res_DateFrom datetime, @res_DateTo datetime, @res_BookingDate datetime,
    @res_ConditionalDate datetime, @res_DeadlineDate datetime, @res_Adult tinyint, @res_Child tinyint,
    @res_Infant tinyint, @res_Comment nvarchar(2000), @res_Price decimal(12,2), @res_Margin decimal(12,2),
    @res_Brokerage decimal(12,2), @res_Discount decimal(12,2), @res_ContractPrinted bit,
    @res_VoucherPrinted bit, @res_OrderFormPrinted bit, @res_TravCondPrinted bit, @res_TravelTicketPrinted bit,
    @res_ClientName nvarchar(50), @res_ClientPostCode nvarchar(8), @res_ClientCity nvarchar(50),
    @res_ClientAddress nvarchar(100), @res_ClientCountry_UniId int, @res_ClientPhone nvarchar(20),
    @res_ClientMobile nvarchar(20), @res_ClientFax nvarchar(20), @res_ClientMail nvarchar(100),
    @res_Program nvarchar(100), @Original_res_UniId int, @res_UniId int, @res_ConfirmationPrinted bit,
    @res_SubNumber nvarchar(50), @res_admin_TechId int, @res_orgstatus_UniId int, @res_Several bit,
    @res_Accomodation nvarchar(150), @res_ResellerAgent bit, @res_ResellerConsignee bit, @res_media_UniId int,
    @res_StornoInsurance bit, @res_OnlyTransport bit, @res_ta_UniId int, @res_ClientEInvoiceMail nvarchar(200)
AS
BEGIN
    SET NOCOUNT ON
    UPDATE istReservation SET
        res_TechId = @res_TechId, res_SysActive = @res_SysActive,
        res_client_TechId_TourOperator = @res_client_TechId_TourOperator,
        res_client_TechId_Sales = @res_client_TechId_Sales, res_user_TechId = @res_user_TechId,
        res_office_TechId = @res_office_TechId, res_curr_UniId = @res_curr_UniId,
        res_client_TechId = @res_client_TechId, res_resstat_UniId = @res_resstat_UniId,
        res_restype_UniId = @res_restype_UniId, res_program_UniId = @res_program_UniId,
        res_catalog_UniId = @res_catalog_UniId, res_transtype_UniId = @res_transtype_UniId,
        res_Number = @res_Number, res_NumberSales = @res_NumberSales, res_PositionNumber = @res_PositionNumber,
        res_DateFrom = @res_DateFrom, res_DateTo = @res_DateTo, res_BookingDate = @res_BookingDate,
        res_ConditionalDate = @res_ConditionalDate, res_DeadlineDate = @res_DeadlineDate, res_Adult = @res_Adult,
        res_Child = @res_Child, res_Infant = @res_Infant, res_Comment = @res_Comment, res_Price = @res_Price,
        res_Margin = @res_Margin, res_Brokerage = @res_Brokerage, res_Discount = @res_Discount,
        res_ContractPrinted = @res_ContractPrinted, res_VoucherPrinted = @res_VoucherPrinted,
        res_OrderFormPrinted = @res_OrderFormPrinted, res_TravCondPrinted = @res_TravCondPrinted,
        res_TravelTicketPrinted = @res_TravelTicketPrinted, res_ClientName = @res_ClientName,
        res_ClientPostCode = @res_ClientPostCode, res_ClientCity = @res_ClientCity,
        res_ClientAddress = @res_ClientAddress, res_ClientCountry_UniId = @res_ClientCountry_UniId,
        res_ClientPhone = @res_ClientPhone, res_ClientMobile = @res_ClientMobile, res_ClientFax = @res_ClientFax,
        res_ClientMail = @res_ClientMail, res_Program = @res_Program,
        res_ConfirmationPrinted = @res_ConfirmationPrinted, res_SubNumber = @res_SubNumber,
        res_admin_TechId = @res_admin_TechId, res_orgstatus_UniId = @res_orgstatus_UniId,
        res_Several = @res_Several, res_Accomodation = @res_Accomodation, res_ResellerAgent = @res_ResellerAgent,
        res_ResellerConsignee = @res_ResellerConsignee, res_media_UniId = @res_media_UniId,
        res_StornoInsurance = @res_StornoInsurance, res_OnlyTransport = @res_OnlyTransport,
        res_ta_UniId = @res_ta_UniId, res_ClientEInvoiceMail = @res_ClientEInvoiceMail
    WHERE res_UniId = @Original_res_UniId
    SELECT
        res_TechId, res_UniId, res_Number, res_SysActive, res_Accomodation, res_admin_TechId, res_Adult,
        res_BookingDate, res_Brokerage, res_catalog_UniId, res_Child, res_client_TechId, res_client_TechId_Sales,
        res_client_TechId_TourOperator, res_ClientAddress, res_ClientCity, res_ClientCountry_UniId,
        res_ClientEInvoiceMail, res_ClientFax, res_ClientMail, res_ClientMobile, res_ClientName, res_ClientPhone,
        res_ClientPostCode, res_Comment, res_ConditionalDate, res_ConfirmationPrinted, res_ContractPrinted,
        res_curr_UniId, res_DateFrom, res_DateTo, res_DeadlineDate, res_Discount, res_Infant, res_Margin,
        res_media_UniId, res_NumberSales, res_office_TechId, res_OnlyTransport, res_OrderFormPrinted,
        res_orgstatus_UniId, res_PositionNumber, res_Price, res_Program, res_program_UniId, res_ResellerAgent,
        res_ResellerConsignee, res_resstat_UniId, res_restype_UniId, res_Several, res_StornoInsurance,
        res_SubNumber, res_ta_UniId, res_transtype_UniId, res_TravCondPrinted, res_TravelTicketPrinted,
        res_user_TechId, res_VoucherPrinted
    FROM istReservation
    WHERE res_UniId = @Original_res_UniId
END
GO

-- Logical delete of a reservation (all versions with the status the row was read with) with its details and passengers.
CREATE PROCEDURE istReservationSP_Delete
    @Original_res_TechId int, @Original_res_resstat_UniId int
AS
BEGIN
    SET NOCOUNT ON
    UPDATE istReservation SET res_SysActive = 0
    WHERE res_TechId = @Original_res_TechId AND res_resstat_UniId = @Original_res_resstat_UniId
    UPDATE istReservationDetail SET resdet_SysActive = 0 WHERE resdet_res_TechId = @Original_res_TechId
    UPDATE istReservationPassenger SET respass_SysActive = 0 WHERE respass_res_TechId = @Original_res_TechId
END
GO

-- Active service rows of a reservation.
CREATE PROCEDURE istReservationDetailSP_Select
    @resdet_res_TechId int
AS
BEGIN
    SET NOCOUNT ON
    SELECT * FROM istReservationDetail WHERE resdet_res_TechId = @resdet_res_TechId AND resdet_SysActive = 1
END
GO

-- Inserts a reservation service and returns the row, resdet_UniId first (read back by the adapter and by ExecuteScalar
-- in b2xReservationImport.vb).
CREATE PROCEDURE istReservationDetailSP_Insert
    @resdet_res_TechId int, @resdet_progserv_UniId int, @resdet_Name nvarchar(100), @resdet_PriceGross money,
    @resdet_Margin money, @resdet_Brokerage money, @resdet_Person int, @resdet_Amount int,
    @resdet_PriceSum money, @resdet_Discount money, @resdet_SysActive bit, @resdet_PriceVAT money,
    @resdet_unittype_UniId int, @resdet_DateFrom datetime, @resdet_DateTo datetime, @resdet_accom_UniId int,
    @resdet_transgroup_UniId int, @resdet_supply_UniId int, @resdet_realizeservice_TechId int,
    @resdet_client_TechId int, @resdet_DiscountPercent money, @resdet_DiscountPercentBit bit,
    @resdet_BrokeragePercent money, @resdet_BrokeragePercentBit bit, @resdet_SupplyPrice money,
    @resdet_servprice_UniId int, @resdet_Invoiceable bit, @resdet_Insured bit, @resdet_Generated bit,
    @resdet_resturn_UniId int, @resdet_accomroomtype_UniId int, @resdet_supplycurr_UniId int,
    @resdet_ForeignName nvarchar(100), @resdet_MarginPercent money, @resdet_MarginPercentBit bit
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @id int
    INSERT INTO istReservationDetail (
        resdet_res_TechId, resdet_progserv_UniId, resdet_Name, resdet_PriceGross, resdet_Margin, resdet_Brokerage,
        resdet_Person, resdet_Amount, resdet_PriceSum, resdet_Discount, resdet_SysActive, resdet_PriceVAT,
        resdet_unittype_UniId, resdet_DateFrom, resdet_DateTo, resdet_accom_UniId, resdet_transgroup_UniId,
        resdet_supply_UniId, resdet_realizeservice_TechId, resdet_client_TechId, resdet_DiscountPercent,
        resdet_DiscountPercentBit, resdet_BrokeragePercent, resdet_BrokeragePercentBit, resdet_SupplyPrice,
        resdet_servprice_UniId, resdet_Invoiceable, resdet_Insured, resdet_Generated, resdet_resturn_UniId,
        resdet_accomroomtype_UniId, resdet_supplycurr_UniId, resdet_ForeignName, resdet_MarginPercent,
        resdet_MarginPercentBit)
    VALUES (
        @resdet_res_TechId, @resdet_progserv_UniId, @resdet_Name, @resdet_PriceGross, @resdet_Margin,
        @resdet_Brokerage, @resdet_Person, @resdet_Amount, @resdet_PriceSum, @resdet_Discount, @resdet_SysActive,
        @resdet_PriceVAT, @resdet_unittype_UniId, @resdet_DateFrom, @resdet_DateTo, @resdet_accom_UniId,
        @resdet_transgroup_UniId, @resdet_supply_UniId, @resdet_realizeservice_TechId, @resdet_client_TechId,
        @resdet_DiscountPercent, @resdet_DiscountPercentBit, @resdet_BrokeragePercent, @resdet_BrokeragePercentBit,
        @resdet_SupplyPrice, @resdet_servprice_UniId, @resdet_Invoiceable, @resdet_Insured, @resdet_Generated,
        @resdet_resturn_UniId, @resdet_accomroomtype_UniId, @resdet_supplycurr_UniId, @resdet_ForeignName,
        @resdet_MarginPercent, @resdet_MarginPercentBit)
    SET @id = SCOPE_IDENTITY()
    SELECT * FROM istReservationDetail WHERE resdet_UniId = @id
END
GO

-- Updates a reservation service and returns it.
CREATE PROCEDURE istReservationDetailSP_Update
    @resdet_res_TechId int, @resdet_progserv_UniId int, @resdet_Name nvarchar(100), @resdet_PriceGross money,
    @resdet_Margin money, @resdet_Brokerage money, @resdet_Person int, @resdet_Amount int,
    @resdet_PriceSum money, @Original_resdet_UniId int, @resdet_UniId int, @resdet_Discount money,
    @resdet_SysActive int, @resdet_PriceVAT money, @resdet_unittype_UniId int, @resdet_DateFrom datetime,
    @resdet_DateTo datetime, @resdet_accom_UniId int, @resdet_transgroup_UniId int, @resdet_supply_UniId int,
    @resdet_realizeservice_TechId int, @resdet_client_TechId int, @resdet_DiscountPercent money,
    @resdet_DiscountPercentBit bit, @resdet_BrokeragePercent money, @resdet_BrokeragePercentBit bit,
    @resdet_SupplyPrice money, @resdet_servprice_UniId int, @resdet_Invoiceable bit, @resdet_Insured bit,
    @resdet_Generated bit, @resdet_resturn_UniId int, @resdet_accomroomtype_UniId int,
    @resdet_supplycurr_UniId int, @resdet_ForeignName nvarchar(100), @resdet_MarginPercent money,
    @resdet_MarginPercentBit bit
AS
BEGIN
    SET NOCOUNT ON
    UPDATE istReservationDetail SET
        resdet_res_TechId = @resdet_res_TechId, resdet_progserv_UniId = @resdet_progserv_UniId,
        resdet_Name = @resdet_Name, resdet_PriceGross = @resdet_PriceGross, resdet_Margin = @resdet_Margin,
        resdet_Brokerage = @resdet_Brokerage, resdet_Person = @resdet_Person, resdet_Amount = @resdet_Amount,
        resdet_PriceSum = @resdet_PriceSum, resdet_Discount = @resdet_Discount,
        resdet_SysActive = @resdet_SysActive, resdet_PriceVAT = @resdet_PriceVAT,
        resdet_unittype_UniId = @resdet_unittype_UniId, resdet_DateFrom = @resdet_DateFrom,
        resdet_DateTo = @resdet_DateTo, resdet_accom_UniId = @resdet_accom_UniId,
        resdet_transgroup_UniId = @resdet_transgroup_UniId, resdet_supply_UniId = @resdet_supply_UniId,
        resdet_realizeservice_TechId = @resdet_realizeservice_TechId, resdet_client_TechId = @resdet_client_TechId,
        resdet_DiscountPercent = @resdet_DiscountPercent, resdet_DiscountPercentBit = @resdet_DiscountPercentBit,
        resdet_BrokeragePercent = @resdet_BrokeragePercent,
        resdet_BrokeragePercentBit = @resdet_BrokeragePercentBit, resdet_SupplyPrice = @resdet_SupplyPrice,
        resdet_servprice_UniId = @resdet_servprice_UniId, resdet_Invoiceable = @resdet_Invoiceable,
        resdet_Insured = @resdet_Insured, resdet_Generated = @resdet_Generated,
        resdet_resturn_UniId = @resdet_resturn_UniId, resdet_accomroomtype_UniId = @resdet_accomroomtype_UniId,
        resdet_supplycurr_UniId = @resdet_supplycurr_UniId, resdet_ForeignName = @resdet_ForeignName,
        resdet_MarginPercent = @resdet_MarginPercent, resdet_MarginPercentBit = @resdet_MarginPercentBit
    WHERE resdet_UniId = @Original_resdet_UniId
    SELECT * FROM istReservationDetail WHERE resdet_UniId = @Original_resdet_UniId
END
GO

-- Logical delete of a reservation service.
CREATE PROCEDURE istReservationDetailSP_Delete
    @Original_resdet_UniId int
AS
BEGIN
    SET NOCOUNT ON
    UPDATE istReservationDetail SET resdet_SysActive = 0 WHERE resdet_UniId = @Original_resdet_UniId
END
GO

-- Active passenger rows of a reservation.
CREATE PROCEDURE istReservationPassengerSP_Select
    @respass_res_TechId int
AS
BEGIN
    SET NOCOUNT ON
    SELECT * FROM istReservationPassenger WHERE respass_res_TechId = @respass_res_TechId AND respass_SysActive = 1
END
GO

-- Inserts a reservation passenger and returns the row, respass_UniId first (read back by the adapter and by ExecuteScalar
-- in b2xReservationImport.vb).
CREATE PROCEDURE istReservationPassengerSP_Insert
    @respass_pass_TechId int, @respass_res_TechId int, @respass_Name nvarchar(100),
    @respass_DateOfBirth datetime, @respass_Child bit, @respass_Main bit, @respass_SysActive bit,
    @respass_mister_UniId int, @respass_accom_UniId int, @respass_insdet_UniId int
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @id int
    INSERT INTO istReservationPassenger (
        respass_pass_TechId, respass_res_TechId, respass_Name, respass_DateOfBirth, respass_Child, respass_Main,
        respass_SysActive, respass_mister_UniId, respass_accom_UniId, respass_insdet_UniId)
    VALUES (
        @respass_pass_TechId, @respass_res_TechId, @respass_Name, @respass_DateOfBirth, @respass_Child,
        @respass_Main, @respass_SysActive, @respass_mister_UniId, @respass_accom_UniId, @respass_insdet_UniId)
    SET @id = SCOPE_IDENTITY()
    SELECT * FROM istReservationPassenger WHERE respass_UniId = @id
END
GO

-- Updates a reservation passenger and returns it.
CREATE PROCEDURE istReservationPassengerSP_Update
    @respass_pass_TechId int, @respass_res_TechId int, @respass_Name nvarchar(100),
    @respass_DateOfBirth datetime, @respass_Child bit, @respass_Main bit, @Original_respass_UniId int,
    @respass_UniId int, @respass_SysActive bit, @respass_mister_UniId int, @respass_accom_UniId int,
    @respass_insdet_UniId int
AS
BEGIN
    SET NOCOUNT ON
    UPDATE istReservationPassenger SET
        respass_pass_TechId = @respass_pass_TechId, respass_res_TechId = @respass_res_TechId,
        respass_Name = @respass_Name, respass_DateOfBirth = @respass_DateOfBirth, respass_Child = @respass_Child,
        respass_Main = @respass_Main, respass_SysActive = @respass_SysActive,
        respass_mister_UniId = @respass_mister_UniId, respass_accom_UniId = @respass_accom_UniId,
        respass_insdet_UniId = @respass_insdet_UniId
    WHERE respass_UniId = @Original_respass_UniId
    SELECT * FROM istReservationPassenger WHERE respass_UniId = @Original_respass_UniId
END
GO

-- Logical delete of a reservation passenger.
CREATE PROCEDURE istReservationPassengerSP_Delete
    @Original_respass_UniId int
AS
BEGIN
    SET NOCOUNT ON
    UPDATE istReservationPassenger SET respass_SysActive = 0 WHERE respass_UniId = @Original_respass_UniId
END
GO

-- Travel agencies matching the WHERE fragment it is given (" trag_UniId = 5", ResModel.cs:67-75).
CREATE PROCEDURE istTravelAgencySP_Select
    @FilterSQL nvarchar(300) = ''
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @sql nvarchar(1000)
    SET @sql = 'SELECT * FROM istTravelAgency'
    IF LEN(ISNULL(@FilterSQL, '')) > 0
    BEGIN
        SET @sql = @sql + ' WHERE ' + @FilterSQL
    END
    EXEC (@sql)
END
GO

-- The enabled parts of a position number in their order (PositionNumber.vb, ResModel.cs:146).
CREATE PROCEDURE istPositionNumberOptionSP_Select
AS
BEGIN
    SET NOCOUNT ON
    SELECT posnumop_UniId, posnumop_SysActive, posnumop_Name, posnumop_Value, posnumop_Number
    FROM istPositionNumberOption
    WHERE posnumop_Value = 1 AND posnumop_SysActive = 1
    ORDER BY posnumop_Number
END
GO

-- Inserts a reservation turn; the first column returned is the new resturn_UniId (b2xReservationImport.vb:148-159).
CREATE PROCEDURE istReservationTurnSP_Insert
    @resturn_res_TechId int, @resturn_Name nvarchar(255), @resturn_DateFrom datetime, @resturn_DateTo datetime,
    @resturn_SysActive bit = 1, @resturn_HeadCount int
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @id int
    INSERT INTO istReservationTurn (
        resturn_res_TechId, resturn_Name, resturn_DateFrom, resturn_DateTo, resturn_SysActive, resturn_HeadCount)
    VALUES (
        @resturn_res_TechId, @resturn_Name, @resturn_DateFrom, @resturn_DateTo, @resturn_SysActive,
        @resturn_HeadCount)
    SET @id = SCOPE_IDENTITY()
    SELECT * FROM istReservationTurn WHERE resturn_UniId = @id
END
GO

-- Inserts the turn of a reservation passenger (b2xReservationImport.vb:173-178).
CREATE PROCEDURE istReservationPassengerTurnSP_Insert
    @respassturn_SysActive bit = 1, @respassturn_res_TechId int, @respassturn_respass_UniId int,
    @respassturn_resturn_UniId int, @respassturn_accom_UniId int, @respassturn_roomtype_UniId int,
    @respassturn_supply_UniId int, @respassturn_transtype_UniId int
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @id int
    INSERT INTO istReservationPassengerTurn (
        respassturn_SysActive, respassturn_res_TechId, respassturn_respass_UniId, respassturn_resturn_UniId,
        respassturn_accom_UniId, respassturn_roomtype_UniId, respassturn_supply_UniId, respassturn_transtype_UniId)
    VALUES (
        @respassturn_SysActive, @respassturn_res_TechId, @respassturn_respass_UniId, @respassturn_resturn_UniId,
        @respassturn_accom_UniId, @respassturn_roomtype_UniId, @respassturn_supply_UniId,
        @respassturn_transtype_UniId)
    SET @id = SCOPE_IDENTITY()
    SELECT * FROM istReservationPassengerTurn WHERE respassturn_UniId = @id
END
GO

-- Inserts the head count of a reservation on a transport stage (b2xReservationImport.vb:260-263).
CREATE PROCEDURE istReservationTransportStageGroupSP_Insert
    @restransstagegroup_transcont_UniId int, @restransstagegroup_transstage_UniId int,
    @restransstagegroup_HeadCount int, @restransstagegroup_res_TechId int
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @id int
    INSERT INTO istReservationTransportStageGroup (
        restransstagegroup_transcont_UniId, restransstagegroup_transstage_UniId, restransstagegroup_HeadCount,
        restransstagegroup_res_TechId)
    VALUES (
        @restransstagegroup_transcont_UniId, @restransstagegroup_transstage_UniId, @restransstagegroup_HeadCount,
        @restransstagegroup_res_TechId)
    SET @id = SCOPE_IDENTITY()
    SELECT * FROM istReservationTransportStageGroup WHERE restransstagegroup_UniId = @id
END
GO

-- Copies an invoice, applies the SET list it is given to the copy and returns the new inv_UniId (InvoiceClass.vb:202-248).
CREATE PROCEDURE istInvoiceSP_Duplicate
    @inv_UniId int, @SetList nvarchar(4000)
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @id int
    DECLARE @sql nvarchar(4000)
    INSERT INTO istInvoice (
        inv_center_UniId, inv_CommentFooter, inv_CommentHeader, inv_curr_UniId, inv_Delivered, inv_DeliveredDate,
        inv_FulFilmentDate, inv_Generated, inv_inv_UniId_Advance, inv_inv_UniId_Correction, inv_inv_UniId_Storno,
        inv_invtype_UniId, inv_MakeOutDate, inv_Name, inv_Number, inv_office_UniId, inv_paymode_UniId,
        inv_PositionNumber, inv_Premium, inv_Price, inv_PriceHUF, inv_PrintCount, inv_Printed, inv_Report,
        inv_res_TechId, inv_StornoDate, inv_user_UniId)
    SELECT
        inv_center_UniId, inv_CommentFooter, inv_CommentHeader, inv_curr_UniId, inv_Delivered, inv_DeliveredDate,
        inv_FulFilmentDate, inv_Generated, inv_inv_UniId_Advance, inv_inv_UniId_Correction, inv_inv_UniId_Storno,
        inv_invtype_UniId, inv_MakeOutDate, inv_Name, inv_Number, inv_office_UniId, inv_paymode_UniId,
        inv_PositionNumber, inv_Premium, inv_Price, inv_PriceHUF, inv_PrintCount, inv_Printed, inv_Report,
        inv_res_TechId, inv_StornoDate, inv_user_UniId
    FROM istInvoice WHERE inv_UniId = @inv_UniId
    SET @id = SCOPE_IDENTITY()
    IF LEN(ISNULL(@SetList, '')) > 0
    BEGIN
        SET @sql = 'UPDATE istInvoice SET ' + @SetList + ' WHERE inv_UniId = ' + CAST(@id AS nvarchar(20))
        EXEC (@sql)
    END
    SELECT @id AS inv_UniId
END
GO

-- Copies the lines of one invoice that match the extra WHERE fragment (" AND invdet_UniId=5") to another
-- (InvoiceClass.vb:267).
CREATE PROCEDURE istInvoiceDetailSP_Duplicate
    @inv_UniId_From int, @inv_UniId_To int, @Filter nvarchar(4000) = ''
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @cols nvarchar(1000)
    DECLARE @sql nvarchar(4000)
    SET @cols = 'invdet_Amount, invdet_ft_UniId, invdet_GrossPrice, invdet_GrossPriceHUF, invdet_Name, invdet_NetPrice, '
        + 'invdet_NetPriceHUF, invdet_realserv_UniId, invdet_stock_UniId, invdet_vat_UniId'
    SET @sql = 'INSERT INTO istInvoiceDetail (invdet_inv_UniId, ' + @cols + ') SELECT ' + CAST(@inv_UniId_To AS nvarchar(20))
        + ', ' + @cols + ' FROM istInvoiceDetail WHERE invdet_inv_UniId = ' + CAST(@inv_UniId_From AS nvarchar(20)) + ISNULL(@Filter, '')
    EXEC (@sql)
END
GO

-- Inserts an invoice line and returns it (InvoiceClass.vb:296-321).
CREATE PROCEDURE istInvoiceDetailSP_Insert
    @invdet_inv_UniId int, @invdet_stock_UniId int, @invdet_realserv_UniId int, @invdet_vat_UniId int,
    @invdet_Amount decimal(12,2), @invdet_NetPrice decimal(12,2), @invdet_NetPriceHUF decimal(12,2),
    @invdet_GrossPrice decimal(12,2), @invdet_GrossPriceHUF decimal(12,2), @invdet_Name nvarchar(1000),
    @invdet_ft_UniId int = 0
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @id int
    INSERT INTO istInvoiceDetail (
        invdet_inv_UniId, invdet_stock_UniId, invdet_realserv_UniId, invdet_vat_UniId, invdet_Amount,
        invdet_NetPrice, invdet_NetPriceHUF, invdet_GrossPrice, invdet_GrossPriceHUF, invdet_Name, invdet_ft_UniId)
    VALUES (
        @invdet_inv_UniId, @invdet_stock_UniId, @invdet_realserv_UniId, @invdet_vat_UniId, @invdet_Amount,
        @invdet_NetPrice, @invdet_NetPriceHUF, @invdet_GrossPrice, @invdet_GrossPriceHUF, @invdet_Name,
        @invdet_ft_UniId)
    SET @id = SCOPE_IDENTITY()
    SELECT * FROM istInvoiceDetail WHERE invdet_UniId = @id
END
GO

-- Adds a net and VAT amount to the VAT summary of an invoice, one row per VAT key (InvoiceClass.vb:324-332).
CREATE PROCEDURE istInvoiceVATCheckFromSP_Insert
    @invvat_inv_UniId int, @invvat_vat_UniId int, @invvat_NetPrice decimal(12,2), @invvat_VATPrice decimal(12,2)
AS
BEGIN
    SET NOCOUNT ON
    IF EXISTS (SELECT invvat_UniId FROM istInvoiceVAT WHERE invvat_inv_UniId = @invvat_inv_UniId AND invvat_vat_UniId = @invvat_vat_UniId)
    BEGIN
        UPDATE istInvoiceVAT SET invvat_NetPrice = ISNULL(invvat_NetPrice, 0) + ISNULL(@invvat_NetPrice, 0),
            invvat_VATPrice = ISNULL(invvat_VATPrice, 0) + ISNULL(@invvat_VATPrice, 0)
        WHERE invvat_inv_UniId = @invvat_inv_UniId AND invvat_vat_UniId = @invvat_vat_UniId
    END
    ELSE
    BEGIN
        INSERT INTO istInvoiceVAT (invvat_inv_UniId, invvat_vat_UniId, invvat_NetPrice, invvat_VATPrice)
        VALUES (@invvat_inv_UniId, @invvat_vat_UniId, ISNULL(@invvat_NetPrice, 0), ISNULL(@invvat_VATPrice, 0))
    END
END
GO

-- Cancels an invoice (storno invoice or delete) and returns the storno invoice id (0 when deleted).
CREATE PROCEDURE istInvoiceSP_Delete
    @inv_UniId int, @inv_user_UniId int = 0, @inv_office_UniId int = 0, @ReleaseTickets bit = 0, @Storno bit = 1
AS
BEGIN
    SET NOCOUNT ON
    -- Cancels an invoice. @Storno = 1 (FlightTicketController.vb:326 passes <id>, 0, 0, 0, 1) issues a storno invoice:
    -- a copy with negated amounts and lines, both invoices pointing at each other through inv_inv_UniId_Storno.
    -- @Storno = 0 deletes the invoice with its lines. User and office 0 keep those of the invoice; with
    -- @ReleaseTickets = 1 (always with @Storno = 0) its flight tickets become invoiceable again.
    DECLARE @id int
    DECLARE @today datetime
    SET @today = dbo.GetDateOnly(GETDATE())
    IF NOT EXISTS (SELECT inv_UniId FROM istInvoice WHERE inv_UniId = @inv_UniId)
    BEGIN
        RAISERROR('Invoice not found.', 16, 1)
        RETURN 1
    END
    IF @Storno = 1
    BEGIN
        IF EXISTS (SELECT inv_UniId FROM istInvoice WHERE inv_UniId = @inv_UniId AND ISNULL(inv_inv_UniId_Storno, 0) <> 0)
        BEGIN
            RAISERROR('The invoice is already cancelled.', 16, 1)
            RETURN 1
        END
        INSERT INTO istInvoice (
            inv_center_UniId, inv_CommentFooter, inv_CommentHeader, inv_curr_UniId, inv_Delivered, inv_DeliveredDate,
            inv_FulFilmentDate, inv_Generated, inv_inv_UniId_Advance, inv_inv_UniId_Correction, inv_inv_UniId_Storno,
            inv_invtype_UniId, inv_MakeOutDate, inv_Name, inv_Number, inv_office_UniId, inv_paymode_UniId,
            inv_PositionNumber, inv_Premium, inv_Price, inv_PriceHUF, inv_PrintCount, inv_Printed, inv_Report,
            inv_res_TechId, inv_StornoDate, inv_user_UniId)
        SELECT
            inv_center_UniId, inv_CommentFooter, inv_CommentHeader, inv_curr_UniId, 0, NULL, @today, 1,
            inv_inv_UniId_Advance, 0, @inv_UniId, inv_invtype_UniId, @today, inv_Name,
            dbo.GenerateInvoiceNumber(inv_invtype_UniId, GETDATE(), inv_curr_UniId),
            CASE WHEN ISNULL(@inv_office_UniId, 0) > 0 THEN @inv_office_UniId ELSE inv_office_UniId END,
            inv_paymode_UniId, inv_PositionNumber, inv_Premium, -inv_Price, -inv_PriceHUF, 0, 0, NULL, inv_res_TechId,
            @today, CASE WHEN ISNULL(@inv_user_UniId, 0) > 0 THEN @inv_user_UniId ELSE inv_user_UniId END
        FROM istInvoice WHERE inv_UniId = @inv_UniId
        SET @id = SCOPE_IDENTITY()
        INSERT INTO istInvoiceDetail (
            invdet_inv_UniId, invdet_Amount, invdet_ft_UniId, invdet_GrossPrice, invdet_GrossPriceHUF, invdet_Name,
            invdet_NetPrice, invdet_NetPriceHUF, invdet_realserv_UniId, invdet_stock_UniId, invdet_vat_UniId)
        SELECT
            @id, invdet_Amount, invdet_ft_UniId, -invdet_GrossPrice, -invdet_GrossPriceHUF, invdet_Name,
            -invdet_NetPrice, -invdet_NetPriceHUF, invdet_realserv_UniId, invdet_stock_UniId, invdet_vat_UniId
        FROM istInvoiceDetail WHERE invdet_inv_UniId = @inv_UniId
        INSERT INTO istInvoiceVAT (invvat_inv_UniId, invvat_vat_UniId, invvat_NetPrice, invvat_VATPrice)
        SELECT @id, invvat_vat_UniId, -invvat_NetPrice, -invvat_VATPrice FROM istInvoiceVAT WHERE invvat_inv_UniId = @inv_UniId
        UPDATE istInvoice SET inv_inv_UniId_Storno = @id, inv_StornoDate = @today WHERE inv_UniId = @inv_UniId
    END
    ELSE
    BEGIN
        SET @id = 0
        DELETE FROM istInvoiceVAT WHERE invvat_inv_UniId = @inv_UniId
        DELETE FROM istInvoiceDetail WHERE invdet_inv_UniId = @inv_UniId
        DELETE FROM istInvoice WHERE inv_UniId = @inv_UniId
    END
    IF @ReleaseTickets = 1 OR @Storno = 0
    BEGIN
        UPDATE istFlightTicket SET ft_inv_UniId = 0 WHERE ft_inv_UniId = @inv_UniId
    END
    SELECT @id AS inv_UniId
END
GO

-- Issues the correction invoice of a changed, refunded or voided flight ticket and returns its id.
CREATE PROCEDURE istInvoiceFlightTicketSP_Delete
    @inv_UniId int, @ft_UniId_Original int, @ft_UniId_New int, @ft_Price decimal(12,2), @ft_Tax decimal(12,2)
AS
BEGIN
    SET NOCOUNT ON
    -- Correction invoice for a flight ticket on an invoice (FlightTicketController.vb:228-262): the lines of the
    -- original ticket are taken back (negated) and, when a price or tax is given, the new ticket is invoiced
    -- with one price and one tax line. For a void the two tickets are the same and both amounts 0.
    -- Returns the id of the correction invoice.
    DECLARE @id int
    DECLARE @today datetime
    DECLARE @first int
    DECLARE @stock int
    DECLARE @realserv int
    DECLARE @vat int
    DECLARE @rate decimal(18,4)
    DECLARE @curr int
    DECLARE @number nvarchar(50)
    DECLARE @sum decimal(12,2)
    SET @today = dbo.GetDateOnly(GETDATE())
    IF NOT EXISTS (SELECT inv_UniId FROM istInvoice WHERE inv_UniId = @inv_UniId)
    BEGIN
        RAISERROR('CorrectionNullStringError: the invoice to correct does not exist.', 16, 1)
        RETURN 1
    END
    INSERT INTO istInvoice (
        inv_center_UniId, inv_CommentFooter, inv_CommentHeader, inv_curr_UniId, inv_Delivered, inv_DeliveredDate,
        inv_FulFilmentDate, inv_Generated, inv_inv_UniId_Advance, inv_inv_UniId_Correction, inv_inv_UniId_Storno,
        inv_invtype_UniId, inv_MakeOutDate, inv_Name, inv_Number, inv_office_UniId, inv_paymode_UniId,
        inv_PositionNumber, inv_Premium, inv_Price, inv_PriceHUF, inv_PrintCount, inv_Printed, inv_Report,
        inv_res_TechId, inv_StornoDate, inv_user_UniId)
    SELECT
        inv_center_UniId, N'Helyesbített számla sorszáma: ' + ISNULL(inv_Number, ''), inv_CommentHeader,
        inv_curr_UniId, 0, NULL, @today, 1, inv_inv_UniId_Advance, @inv_UniId, 0, inv_invtype_UniId, @today,
        inv_Name, dbo.GenerateInvoiceNumber(inv_invtype_UniId, GETDATE(), inv_curr_UniId), inv_office_UniId,
        inv_paymode_UniId, inv_PositionNumber, inv_Premium, 0, 0, 0, 0, NULL, inv_res_TechId, NULL, inv_user_UniId
    FROM istInvoice WHERE inv_UniId = @inv_UniId
    SET @id = SCOPE_IDENTITY()
    UPDATE istInvoice SET inv_inv_UniId_Correction = @id WHERE inv_UniId = @inv_UniId
    INSERT INTO istInvoiceDetail (
        invdet_inv_UniId, invdet_Amount, invdet_ft_UniId, invdet_GrossPrice, invdet_GrossPriceHUF, invdet_Name,
        invdet_NetPrice, invdet_NetPriceHUF, invdet_realserv_UniId, invdet_stock_UniId, invdet_vat_UniId)
    SELECT
        @id, invdet_Amount, invdet_ft_UniId, -invdet_GrossPrice, -invdet_GrossPriceHUF, invdet_Name,
        -invdet_NetPrice, -invdet_NetPriceHUF, invdet_realserv_UniId, invdet_stock_UniId, invdet_vat_UniId
    FROM istInvoiceDetail WHERE invdet_inv_UniId = @inv_UniId AND invdet_ft_UniId = @ft_UniId_Original
    IF ISNULL(@ft_Price, 0) <> 0 OR ISNULL(@ft_Tax, 0) <> 0
    BEGIN
        SELECT @first = MIN(invdet_UniId) FROM istInvoiceDetail WHERE invdet_inv_UniId = @inv_UniId
        SELECT @stock = invdet_stock_UniId, @realserv = invdet_realserv_UniId, @vat = invdet_vat_UniId
        FROM istInvoiceDetail WHERE invdet_UniId = @first
        SELECT @curr = inv_curr_UniId FROM istInvoice WHERE inv_UniId = @inv_UniId
        SET @rate = 1
        IF ISNULL(@curr, 1) <> 1
        BEGIN
            SELECT @rate = currrate_Rate / currrate_Amount FROM istCurrencyRate
            WHERE currrate_SysActive = 1 AND currrate_curr_UniId = @curr AND currrate_Amount <> 0
        END
        SELECT @number = ft_Number FROM istFlightTicket WHERE ft_UniId = @ft_UniId_New
        INSERT INTO istInvoiceDetail (invdet_inv_UniId, invdet_stock_UniId, invdet_realserv_UniId, invdet_vat_UniId, invdet_Amount,
            invdet_NetPrice, invdet_NetPriceHUF, invdet_GrossPrice, invdet_GrossPriceHUF, invdet_Name, invdet_ft_UniId)
        VALUES (@id, @stock, @realserv, @vat, 1, ISNULL(@ft_Price, 0), ROUND(ISNULL(@ft_Price, 0) * @rate, 2), ISNULL(@ft_Price, 0),
            ROUND(ISNULL(@ft_Price, 0) * @rate, 2), ISNULL(@number, '') + N' jegyár', @ft_UniId_New)
        INSERT INTO istInvoiceDetail (invdet_inv_UniId, invdet_stock_UniId, invdet_realserv_UniId, invdet_vat_UniId, invdet_Amount,
            invdet_NetPrice, invdet_NetPriceHUF, invdet_GrossPrice, invdet_GrossPriceHUF, invdet_Name, invdet_ft_UniId)
        VALUES (@id, @stock, @realserv, @vat, 1, ISNULL(@ft_Tax, 0), ROUND(ISNULL(@ft_Tax, 0) * @rate, 2), ISNULL(@ft_Tax, 0),
            ROUND(ISNULL(@ft_Tax, 0) * @rate, 2), ISNULL(@number, '') + N' illeték', @ft_UniId_New)
    END
    IF @ft_UniId_New <> @ft_UniId_Original
    BEGIN
        UPDATE istFlightTicket SET ft_inv_UniId = @id WHERE ft_UniId = @ft_UniId_New
    END
    SELECT @sum = ISNULL(SUM(invdet_GrossPrice), 0) FROM istInvoiceDetail WHERE invdet_inv_UniId = @id
    UPDATE istInvoice SET inv_Price = @sum WHERE inv_UniId = @id
    SELECT @sum = ISNULL(SUM(invdet_GrossPriceHUF), 0) FROM istInvoiceDetail WHERE invdet_inv_UniId = @id
    UPDATE istInvoice SET inv_PriceHUF = @sum WHERE inv_UniId = @id
    SELECT @id AS inv_UniId
END
GO

-- Inserts a flight ticket (57 named values, FlightTicketController.vb:466-601); the first column returned is the new ft_UniId.
CREATE PROCEDURE istFlightTicketSP_Insert
    @ft_SysActive bit, @ft_airlines_UniId int, @ft_bookingoffice_TechId int, @ft_bookinguser_TechId int,
    @ft_CarrierFee decimal(12,2), @ft_cashrecdet_TechId int, @ft_class_UniId int, @ft_client_TechId int,
    @ft_Comment nvarchar(1000), @ft_ConnectingNumber nvarchar(255), @ft_crs_UniId int, @ft_curr_UniId int,
    @ft_DepartureDate datetime, @ft_destcountry_UniId int, @ft_Discount decimal(12,2),
    @ft_Discount2 decimal(12,2), @ft_DiscountPercent decimal(12,2), @ft_Distance int,
    @ft_EInvoiceMail nvarchar(255), @ft_ElectronicTicket bit, @ft_ExchangeNumber nvarchar(255),
    @ft_ExchangeType nvarchar(1), @ft_FreeText nvarchar(1000), @ft_GlobalFares bit, @ft_GroupName nvarchar(255),
    @ft_HandlingFee decimal(12,2), @ft_ImportDate datetime, @ft_ImportFile nvarchar(255), @ft_inv_UniId int,
    @ft_InvoiceAddress nvarchar(255), @ft_InvoiceCity nvarchar(255), @ft_InvoiceName nvarchar(255),
    @ft_InvoiceZip nvarchar(255), @ft_MakeOutDate datetime, @ft_ManualPricing bit, @ft_MISRC nvarchar(255),
    @ft_NotInvoice bit, @ft_Number nvarchar(50), @ft_office_TechId int, @ft_PassangerName nvarchar(255),
    @ft_PassangerType nvarchar(1), @ft_paymode_UniId int, @ft_PositionNumber nvarchar(255),
    @ft_Price decimal(12,2), @ft_PriceExtra decimal(12,2), @ft_PriceHUF decimal(12,2),
    @ft_RecordLocator nvarchar(255), @ft_RegistrationFee decimal(12,2), @ft_Route nvarchar(200),
    @ft_Segments int, @ft_STP bit, @ft_TAX decimal(12,2), @ft_TAXExtra decimal(12,2),
    @ft_TourCode nvarchar(255), @ft_TransactionNumber nvarchar(255), @ft_Type nvarchar(1), @ft_user_TechId int
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @id int
    INSERT INTO istFlightTicket (
        ft_SysActive, ft_airlines_UniId, ft_bookingoffice_TechId, ft_bookinguser_TechId, ft_CarrierFee,
        ft_cashrecdet_TechId, ft_class_UniId, ft_client_TechId, ft_Comment, ft_ConnectingNumber, ft_crs_UniId,
        ft_curr_UniId, ft_DepartureDate, ft_destcountry_UniId, ft_Discount, ft_Discount2, ft_DiscountPercent,
        ft_Distance, ft_EInvoiceMail, ft_ElectronicTicket, ft_ExchangeNumber, ft_ExchangeType, ft_FreeText,
        ft_GlobalFares, ft_GroupName, ft_HandlingFee, ft_ImportDate, ft_ImportFile, ft_inv_UniId, ft_InvoiceAddress,
        ft_InvoiceCity, ft_InvoiceName, ft_InvoiceZip, ft_MakeOutDate, ft_ManualPricing, ft_MISRC, ft_NotInvoice,
        ft_Number, ft_office_TechId, ft_PassangerName, ft_PassangerType, ft_paymode_UniId, ft_PositionNumber,
        ft_Price, ft_PriceExtra, ft_PriceHUF, ft_RecordLocator, ft_RegistrationFee, ft_Route, ft_Segments, ft_STP,
        ft_Tax, ft_TAXExtra, ft_TourCode, ft_TransactionNumber, ft_Type, ft_user_TechId)
    VALUES (
        @ft_SysActive, @ft_airlines_UniId, @ft_bookingoffice_TechId, @ft_bookinguser_TechId, @ft_CarrierFee,
        @ft_cashrecdet_TechId, @ft_class_UniId, @ft_client_TechId, @ft_Comment, @ft_ConnectingNumber, @ft_crs_UniId,
        @ft_curr_UniId, @ft_DepartureDate, @ft_destcountry_UniId, @ft_Discount, @ft_Discount2, @ft_DiscountPercent,
        @ft_Distance, @ft_EInvoiceMail, @ft_ElectronicTicket, @ft_ExchangeNumber, @ft_ExchangeType, @ft_FreeText,
        @ft_GlobalFares, @ft_GroupName, @ft_HandlingFee, @ft_ImportDate, @ft_ImportFile, @ft_inv_UniId,
        @ft_InvoiceAddress, @ft_InvoiceCity, @ft_InvoiceName, @ft_InvoiceZip, @ft_MakeOutDate, @ft_ManualPricing,
        @ft_MISRC, @ft_NotInvoice, @ft_Number, @ft_office_TechId, @ft_PassangerName, @ft_PassangerType,
        @ft_paymode_UniId, @ft_PositionNumber, @ft_Price, @ft_PriceExtra, @ft_PriceHUF, @ft_RecordLocator,
        @ft_RegistrationFee, @ft_Route, @ft_Segments, @ft_STP, @ft_TAX, @ft_TAXExtra, @ft_TourCode,
        @ft_TransactionNumber, @ft_Type, @ft_user_TechId)
    SET @id = SCOPE_IDENTITY()
    SELECT * FROM istFlightTicket WHERE ft_UniId = @id
END
GO

-- Copy of a flight ticket with the SET list applied (refund, un-void).
CREATE PROCEDURE istFlightTicketSP_Duplicate
    @ft_UniId int, @Activate bit, @CopyDetails bit, @SetList nvarchar(4000) = ''
AS
BEGIN
    SET NOCOUNT ON
    -- Copies a flight ticket and returns the new ft_UniId. @Activate = 1 makes the copy an active 'N' ticket
    -- (un-void, FlightTicketController.vb:1134); @CopyDetails = 1 copies its taxes, segments and payments too
    -- (the Amadeus refund then lowers the copied taxes, FlightTicketController.vb:987); the SET list is applied
    -- to the copy ("ft_ImportDate=GETDATE(), ft_Price=..., ft_MakeOutDate='...'").
    DECLARE @id int
    DECLARE @sql nvarchar(4000)
    INSERT INTO istFlightTicket (
        ft_SysActive, ft_airlines_UniId, ft_bookingoffice_TechId, ft_bookinguser_TechId, ft_CarrierFee,
        ft_cashrecdet_TechId, ft_class_UniId, ft_client_TechId, ft_Comment, ft_ConnectingNumber, ft_crs_UniId,
        ft_curr_UniId, ft_DepartureDate, ft_destcountry_UniId, ft_Discount, ft_Discount2, ft_DiscountPercent,
        ft_Distance, ft_EInvoiceMail, ft_ElectronicTicket, ft_ExchangeNumber, ft_ExchangeType, ft_FreeText,
        ft_GlobalFares, ft_GroupName, ft_HandlingFee, ft_ImportDate, ft_ImportFile, ft_inv_UniId, ft_InvoiceAddress,
        ft_InvoiceCity, ft_InvoiceName, ft_InvoiceZip, ft_MakeOutDate, ft_ManualPricing, ft_MISRC, ft_NotInvoice,
        ft_Number, ft_office_TechId, ft_PassangerName, ft_PassangerType, ft_paymode_UniId, ft_PositionNumber,
        ft_Price, ft_PriceExtra, ft_PriceHUF, ft_RecordLocator, ft_RegistrationFee, ft_Route, ft_Segments, ft_STP,
        ft_Tax, ft_TAXExtra, ft_TourCode, ft_TransactionNumber, ft_Type, ft_user_TechId)
    SELECT
        CASE WHEN @Activate = 1 THEN 1 ELSE ft_SysActive END, ft_airlines_UniId, ft_bookingoffice_TechId,
        ft_bookinguser_TechId, ft_CarrierFee, ft_cashrecdet_TechId, ft_class_UniId, ft_client_TechId, ft_Comment,
        ft_ConnectingNumber, ft_crs_UniId, ft_curr_UniId, ft_DepartureDate, ft_destcountry_UniId, ft_Discount,
        ft_Discount2, ft_DiscountPercent, ft_Distance, ft_EInvoiceMail, ft_ElectronicTicket, ft_ExchangeNumber,
        ft_ExchangeType, ft_FreeText, ft_GlobalFares, ft_GroupName, ft_HandlingFee, ft_ImportDate, ft_ImportFile,
        ft_inv_UniId, ft_InvoiceAddress, ft_InvoiceCity, ft_InvoiceName, ft_InvoiceZip, ft_MakeOutDate,
        ft_ManualPricing, ft_MISRC, ft_NotInvoice, ft_Number, ft_office_TechId, ft_PassangerName, ft_PassangerType,
        ft_paymode_UniId, ft_PositionNumber, ft_Price, ft_PriceExtra, ft_PriceHUF, ft_RecordLocator,
        ft_RegistrationFee, ft_Route, ft_Segments, ft_STP, ft_Tax, ft_TAXExtra, ft_TourCode, ft_TransactionNumber,
        CASE WHEN @Activate = 1 THEN 'N' ELSE ft_Type END, ft_user_TechId
    FROM istFlightTicket WHERE ft_UniId = @ft_UniId
    SET @id = SCOPE_IDENTITY()
    IF @CopyDetails = 1
    BEGIN
        INSERT INTO istFlightTicketTax (
            fttax_Amount, fttax_ft_UniId, fttax_Type)
        SELECT
            fttax_Amount, @id, fttax_Type
        FROM istFlightTicketTax WHERE fttax_ft_UniId = @ft_UniId
        INSERT INTO istFlightTicketSegments (
            ftseg_ft_UniId, ftseg_Segment, ftseg_airport_UniId_From, ftseg_airport_UniId_To, ftseg_Class,
            ftseg_FlightMinutes, ftseg_Airline, ftseg_DepartureDate, ftseg_FareBasis, ftseg_Plane, ftseg_FlightNumber,
            ftseg_Baggage)
        SELECT
            @id, ftseg_Segment, ftseg_airport_UniId_From, ftseg_airport_UniId_To, ftseg_Class, ftseg_FlightMinutes,
            ftseg_Airline, ftseg_DepartureDate, ftseg_FareBasis, ftseg_Plane, ftseg_FlightNumber, ftseg_Baggage
        FROM istFlightTicketSegments WHERE ftseg_ft_UniId = @ft_UniId
        INSERT INTO istFlightTicketPayment (
            ftpay_ft_UniId, ftpay_paymode_UniId, ftpay_Amount, ftpay_CardType, ftpay_CardNumber, ftpay_CardExpiry,
            ftpay_ApprovalCode)
        SELECT
            @id, ftpay_paymode_UniId, ftpay_Amount, ftpay_CardType, ftpay_CardNumber, ftpay_CardExpiry,
            ftpay_ApprovalCode
        FROM istFlightTicketPayment WHERE ftpay_ft_UniId = @ft_UniId
    END
    IF LEN(ISNULL(@SetList, '')) > 0
    BEGIN
        SET @sql = 'UPDATE istFlightTicket SET ' + @SetList + ' WHERE ft_UniId = ' + CAST(@id AS nvarchar(20))
        EXEC (@sql)
    END
    SELECT @id AS ft_UniId
END
GO

-- Deletes a flight ticket with its taxes, segments and payments (cancelled refund, FlightTicketController.vb:1047).
CREATE PROCEDURE istFlightTicketSP_Delete
    @ft_UniId int
AS
BEGIN
    SET NOCOUNT ON
    DELETE FROM istFlightTicketTax WHERE fttax_ft_UniId = @ft_UniId
    DELETE FROM istFlightTicketSegments WHERE ftseg_ft_UniId = @ft_UniId
    DELETE FROM istFlightTicketPayment WHERE ftpay_ft_UniId = @ft_UniId
    DELETE FROM istFlightTicket WHERE ft_UniId = @ft_UniId
END
GO

-- Stores a flight segment of a ticket (12 positional values: ticket, segment number, from and to airport, class,
-- flight minutes, airline, departure, fare basis, plane, flight number, baggage; FlightTicketController.vb:608-659).
CREATE PROCEDURE istFlightTicketSegmentsSP_Insert
    @ftseg_ft_UniId int, @ftseg_Segment int, @ftseg_airport_UniId_From int, @ftseg_airport_UniId_To int,
    @ftseg_Class nvarchar(10), @ftseg_FlightMinutes int, @ftseg_Airline nvarchar(10),
    @ftseg_DepartureDate datetime, @ftseg_FareBasis nvarchar(20), @ftseg_Plane nvarchar(20),
    @ftseg_FlightNumber nvarchar(10), @ftseg_Baggage nvarchar(10)
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @id int
    INSERT INTO istFlightTicketSegments (
        ftseg_ft_UniId, ftseg_Segment, ftseg_airport_UniId_From, ftseg_airport_UniId_To, ftseg_Class,
        ftseg_FlightMinutes, ftseg_Airline, ftseg_DepartureDate, ftseg_FareBasis, ftseg_Plane, ftseg_FlightNumber,
        ftseg_Baggage)
    VALUES (
        @ftseg_ft_UniId, @ftseg_Segment, @ftseg_airport_UniId_From, @ftseg_airport_UniId_To, @ftseg_Class,
        @ftseg_FlightMinutes, @ftseg_Airline, @ftseg_DepartureDate, @ftseg_FareBasis, @ftseg_Plane,
        @ftseg_FlightNumber, @ftseg_Baggage)
    SET @id = SCOPE_IDENTITY()
    SELECT * FROM istFlightTicketSegments WHERE ftseg_UniId = @id
END
GO

-- Stores a tax of a flight ticket (ticket, tax type, amount; FlightTicketController.vb:668).
CREATE PROCEDURE istFlightTicketTaxSP_Insert
    @fttax_ft_UniId int, @fttax_Type nvarchar(10), @fttax_Amount decimal(12,2)
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @id int
    INSERT INTO istFlightTicketTax (
        fttax_ft_UniId, fttax_Type, fttax_Amount)
    VALUES (
        @fttax_ft_UniId, @fttax_Type, @fttax_Amount)
    SET @id = SCOPE_IDENTITY()
    SELECT * FROM istFlightTicketTax WHERE fttax_UniId = @id
END
GO

-- Stores a payment of a flight ticket (ticket, pay mode 1-10, amount, card type, card number, expiry, approval code;
-- FlightTicketController.vb:683-719).
CREATE PROCEDURE istFlightTicketPaymentSP_Insert
    @ftpay_ft_UniId int, @ftpay_paymode_UniId int, @ftpay_Amount decimal(12,2), @ftpay_CardType nvarchar(20),
    @ftpay_CardNumber nvarchar(30), @ftpay_CardExpiry datetime, @ftpay_ApprovalCode nvarchar(20)
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @id int
    INSERT INTO istFlightTicketPayment (
        ftpay_ft_UniId, ftpay_paymode_UniId, ftpay_Amount, ftpay_CardType, ftpay_CardNumber, ftpay_CardExpiry,
        ftpay_ApprovalCode)
    VALUES (
        @ftpay_ft_UniId, @ftpay_paymode_UniId, @ftpay_Amount, @ftpay_CardType, @ftpay_CardNumber, @ftpay_CardExpiry,
        @ftpay_ApprovalCode)
    SET @id = SCOPE_IDENTITY()
    SELECT * FROM istFlightTicketPayment WHERE ftpay_UniId = @id
END
GO

-- Pay-back copy of an insurance policy; returns the new ins_UniId.
CREATE PROCEDURE istInsurancePolicySP_Duplicate
    @ins_UniId int, @Multiplier int = -1
AS
BEGIN
    SET NOCOUNT ON
    -- Pay-back copy of a policy (InsurancePolicyPayBackerClass.vb:39 passes -1): the prices multiplied by
    -- @Multiplier, marked storno, with the insured persons and additions copied. Returns the new ins_UniId.
    DECLARE @id int
    INSERT INTO istInsurancePolicy (
        ins_SysActive, ins_Date, ins_DateFrom, ins_DateTo, ins_GeoDateFrom, ins_GeoDateTo, ins_insprod_UniId,
        ins_Number, ins_office_TechId, ins_PaybackNumber, ins_Price, ins_PriceBase, ins_Storno)
    SELECT
        ins_SysActive, GETDATE(), ins_DateFrom, ins_DateTo, ins_GeoDateFrom, ins_GeoDateTo, ins_insprod_UniId,
        ins_Number, ins_office_TechId, ins_Number, ins_Price * @Multiplier, ins_PriceBase * @Multiplier, 1
    FROM istInsurancePolicy WHERE ins_UniId = @ins_UniId
    SET @id = SCOPE_IDENTITY()
    INSERT INTO istInsuranceDetail (
        insdet_Address, insdet_City, insdet_DateOfBirth, insdet_ins_UniId, insdet_Name, insdet_pass_TechId,
        insdet_PassportNumber, insdet_PostCode)
    SELECT
        insdet_Address, insdet_City, insdet_DateOfBirth, @id, insdet_Name, insdet_pass_TechId,
        insdet_PassportNumber, insdet_PostCode
    FROM istInsuranceDetail WHERE insdet_ins_UniId = @ins_UniId
    INSERT INTO istInsuranceAdditionDetail (
        insadddet_ins_UniId, insadddet_insadd_UniId, insadddet_Price)
    SELECT
        @id, insadddet_insadd_UniId, insadddet_Price * @Multiplier
    FROM istInsuranceAdditionDetail WHERE insadddet_ins_UniId = @ins_UniId
    SELECT @id AS ins_UniId
END
GO

-- Records the last run of an agent job (AtlasSender.vb:123, InsuranceSender.vb:216), read back at AtlasSender.vb:17.
CREATE PROCEDURE istAgentJobSP_Update
    @job_Name nvarchar(100), @job_Code nvarchar(20), @job_LastRun datetime
AS
BEGIN
    SET NOCOUNT ON
    -- The description (first value) has no column; the job is kept by its code.
    IF EXISTS (SELECT job_UniId FROM istAgentJob WHERE job_Code = @job_Code)
    BEGIN
        UPDATE istAgentJob SET job_LastRun = @job_LastRun WHERE job_Code = @job_Code
    END
    ELSE
    BEGIN
        INSERT INTO istAgentJob (job_Code, job_LastRun) VALUES (@job_Code, @job_LastRun)
    END
END
GO

-- Stores a downloaded exchange rate (rate per @currrate_Amount units) when it changed (IserverService.vb:897).
CREATE PROCEDURE istCurrencyRateCheckSP_Insert
    @currrate_curr_UniId int, @currrate_Rate decimal(18,4), @currrate_Amount decimal(18,4) = 1
AS
BEGIN
    SET NOCOUNT ON
    -- A rate that differs from the active one becomes the only active rate of the currency.
    IF NOT EXISTS (SELECT currrate_UniId FROM istCurrencyRate WHERE currrate_curr_UniId = @currrate_curr_UniId AND currrate_SysActive = 1
        AND currrate_Rate = @currrate_Rate AND currrate_Amount = @currrate_Amount)
    BEGIN
        UPDATE istCurrencyRate SET currrate_SysActive = 0 WHERE currrate_curr_UniId = @currrate_curr_UniId AND currrate_SysActive = 1
        INSERT INTO istCurrencyRate (currrate_SysActive, currrate_curr_UniId, currrate_Date, currrate_Rate, currrate_Amount)
        VALUES (1, @currrate_curr_UniId, GETDATE(), @currrate_Rate, @currrate_Amount)
    END
END
GO

-- Start/end of a table upload to the central server; the start returns the last successful upload time.
CREATE PROCEDURE istMiteniaSynchronizeSP_Update
    @TableName nvarchar(100), @Start bit, @Success bit
AS
BEGIN
    SET NOCOUNT ON
    -- Upload log per table (MiteniaController.vb:765-852). (name, 1, 0) starts an upload and returns the time the last
    -- successful one started (1/1/1900 the first time); (name, 0, 1) records success, (name, 0, 0) failure.
    IF NOT EXISTS (SELECT misync_UniId FROM istMiteniaSynchronize WHERE misync_Table = @TableName)
    BEGIN
        INSERT INTO istMiteniaSynchronize (misync_Table, misync_LastStart, misync_LastSuccess, misync_LastResult)
        VALUES (@TableName, GETDATE(), '1/1/1900', 0)
    END
    IF @Start = 1
    BEGIN
        UPDATE istMiteniaSynchronize SET misync_LastStart = GETDATE() WHERE misync_Table = @TableName
        SELECT misync_LastSuccess FROM istMiteniaSynchronize WHERE misync_Table = @TableName
    END
    ELSE
    BEGIN
        IF @Success = 1
        BEGIN
            UPDATE istMiteniaSynchronize SET misync_LastSuccess = misync_LastStart, misync_LastResult = 1 WHERE misync_Table = @TableName
        END
        ELSE
        BEGIN
            UPDATE istMiteniaSynchronize SET misync_LastResult = 0 WHERE misync_Table = @TableName
        END
    END
END
GO

-- Keeps the local copy of a contact record (address, phone, internet) downloaded from the central server.
CREATE PROCEDURE objAvailSP_Sync
    @avail_SysActive bit, @avail_ForeignTable nvarchar(50), @avail_ForeignId int, @avail_Group int,
    @avail_Type int, @avail_Value nvarchar(255), @avail_Default bit = 0
AS
BEGIN
    SET NOCOUNT ON
    -- GetObjAvail (MiteniaController.vb:334-363) passes the values of every objAvail column of the web service
    -- except avail_UniId and avail_ts, in column order, avail_ForeignTable sent as 'ist...'. The same contact of the
    -- same record (table, id, group, type and value) is updated, any other is added.
    IF EXISTS (SELECT avail_UniId FROM objAvail WHERE avail_ForeignTable = @avail_ForeignTable AND avail_ForeignId = @avail_ForeignId
        AND avail_Group = @avail_Group AND avail_Type = @avail_Type AND avail_Value = @avail_Value)
    BEGIN
        UPDATE objAvail SET avail_SysActive = @avail_SysActive, avail_Default = @avail_Default, avail_ts = GETDATE()
        WHERE avail_ForeignTable = @avail_ForeignTable AND avail_ForeignId = @avail_ForeignId
            AND avail_Group = @avail_Group AND avail_Type = @avail_Type AND avail_Value = @avail_Value
    END
    ELSE
    BEGIN
        INSERT INTO objAvail (avail_SysActive, avail_ForeignTable, avail_ForeignId, avail_Group, avail_Type, avail_Value, avail_Default, avail_ts)
        VALUES (@avail_SysActive, @avail_ForeignTable, @avail_ForeignId, @avail_Group, @avail_Type, @avail_Value, @avail_Default, GETDATE())
    END
END
GO

-- Sets the processing status of an XML mailbox message (IserverService.vb:756).
CREATE PROCEDURE UpdateXMLMailStatus
    @xmlmail_UniId int, @Status int, @Message nvarchar(4000) = ''
AS
BEGIN
    SET NOCOUNT ON
    -- Rows with no status or a status below 2 are still to be processed (IserverService.vb:20). xmlmailstat_ts
    -- marks the change for the "XmlMailboxStatus" upload that follows every mailbox run (IserverService.vb:827).
    -- The message has no column to go to.
    IF EXISTS (SELECT xmlmailstat_UniId FROM istXmlMailboxStatus WHERE xmlmailstat_xmlmail_UniId = @xmlmail_UniId)
    BEGIN
        UPDATE istXmlMailboxStatus SET xmlmailstat_Status = @Status, xmlmailstat_ts = GETDATE()
        WHERE xmlmailstat_xmlmail_UniId = @xmlmail_UniId
    END
    ELSE
    BEGIN
        INSERT INTO istXmlMailboxStatus (xmlmailstat_SysActive, xmlmailstat_xmlmail_UniId, xmlmailstat_Status, xmlmailstat_ts)
        VALUES (1, @xmlmail_UniId, @Status, GETDATE())
    END
END
GO

-- Called after an update script (IserverService.vb:525).
CREATE PROCEDURE RefreshAllViews
AS
BEGIN
    SET NOCOUNT ON
    -- The views of db/ name their columns (or select from a view that does), so a changed table needs no view
    -- metadata refresh (what sp_refreshview would do); nothing is left to do.
    RETURN 0
END
GO

-- Event log of the central admin program (Globals.vb:271).
CREATE PROCEDURE nutAdminLogSP_Insert
    @eventlog_eventtype_UniId int, @Computer nvarchar(200), @eventlog_Form nvarchar(255),
    @eventlog_Param1 nvarchar(200), @eventlog_Param2 nvarchar(200), @eventlog_Param3 nvarchar(200),
    @eventlog_Param4 nvarchar(200)
AS
BEGIN
    SET NOCOUNT ON
    -- The admin program logs like every other form, with no office or user; Param4 already ends with the host
    -- and address the computer value repeats.
    INSERT INTO istEventLog (eventlog_eventtype_UniId, eventlog_office_TechId, eventlog_user_TechId, eventlog_Form,
        eventlog_Param1, eventlog_Param2, eventlog_Param3, eventlog_Param4)
    VALUES (@eventlog_eventtype_UniId, 0, 0, @eventlog_Form, @eventlog_Param1, @eventlog_Param2, @eventlog_Param3, @eventlog_Param4)
END
GO
