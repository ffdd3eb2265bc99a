-- Views the code reads: the B2C service list (nu3b2cParser.vb:83) and the isv...View table the upload job sends.

-- One row a service price with its program service, rule, unit, room type and names, the columns of
-- B2CXML.isvReservationService_B2C (B2CXML.2.vb:24-179). Values the parser reads through typed rows are never NULL.
-- headcont_UniId and accomcont_Free depend on the booked dates, which the parser looks up itself
-- (nu3b2cParser.vb:388, 442); SumPrice, Amount and Selected are filled on the client.
CREATE VIEW isvReservationService_B2C AS
SELECT
    ISNULL(progserv_prog_UniId, 0) AS progserv_prog_UniId, progserv_UniId,
    ISNULL(progserv_Required, 0) AS progserv_Required, ISNULL(progserv_transgroup_UniId, 0) AS progserv_transgroup_UniId,
    ISNULL(progserv_client_TechId, 0) AS progserv_client_TechId,
    ISNULL(progserv_realizeservice_TechId, 0) AS progserv_realizeservice_TechId,
    ISNULL(progserv_Group, '') AS progserv_Group, ISNULL(progserv_SubGroup, '') AS progserv_SubGroup,
    ISNULL(progserv_NonGroup, '') AS progserv_NonGroup, ISNULL(progserv_Invoiceable, 0) AS progserv_Invoiceable,
    ISNULL(progserv_Insured, 0) AS progserv_Insured, ISNULL(progserv_servtype_UniId, 0) AS progserv_servtype_UniId,
    ISNULL(accom_UniId, 0) AS accom_UniId, ISNULL(progserv_supply_UniId, 0) AS progserv_supply_UniId,
    ISNULL(progserv_headcount_UniId, 0) AS progserv_headcount_UniId,
    servprice_DateFrom, servprice_DateTo,
    ISNULL(servprice_Margin, 0) AS servprice_Margin, ISNULL(servprice_PriceVAT, 0) AS servprice_PriceVAT,
    ISNULL(servprice_PricePercentBit, 0) AS servprice_PricePercentBit, ISNULL(servprice_PriceGross, 0) AS servprice_PriceGross,
    ISNULL(servprice_PricePercent, 0) AS servprice_PricePercent,
    ISNULL(servprice_brokzonename_UniId, 0) AS servprice_brokzonename_UniId,
    ISNULL(servprice_Brokerage, 0) AS servprice_Brokerage, ISNULL(servprice_brokeragepercent, 0) AS servprice_brokeragepercent,
    ISNULL(servprice_brokeragepercentbit, 0) AS servprice_brokeragepercentbit,
    ISNULL(servprice_SupplyPrice, 0) AS servprice_SupplyPrice, servprice_UniId,
    ISNULL(servprice_pricecurr_UniId, 0) AS servprice_pricecurr_UniId,
    ISNULL(servprice_supplycurr_UniId, 0) AS servprice_supplycurr_UniId,
    ISNULL(servprice_Monday, 0) AS servprice_Monday, ISNULL(servprice_Tuesday, 0) AS servprice_Tuesday,
    ISNULL(servprice_Wednesday, 0) AS servprice_Wednesday, ISNULL(servprice_Thursday, 0) AS servprice_Thursday,
    ISNULL(servprice_Friday, 0) AS servprice_Friday, ISNULL(servprice_Saturday, 0) AS servprice_Saturday,
    ISNULL(servprice_Sunday, 0) AS servprice_Sunday,
    ISNULL(servprice_ExtensionFrom, 0) AS servprice_ExtensionFrom, ISNULL(servprice_ExtensionTo, 0) AS servprice_ExtensionTo,
    ISNULL(servrule_UniId, 0) AS servrule_UniId, ISNULL(servrule_Name, '') AS servrule_Name,
    ISNULL(servrule_servruletype_UniId, 0) AS servrule_servruletype_UniId,
    ISNULL(servrule_MainBed, 0) AS servrule_MainBed, ISNULL(servrule_ExtraBed, 0) AS servrule_ExtraBed,
    ISNULL(servrule_Day, 0) AS servrule_Day, ISNULL(servrule_WeekDays, 0) AS servrule_WeekDays,
    ISNULL(servrule_Other, 0) AS servrule_Other, ISNULL(servrule_AdultNumber, 0) AS servrule_AdultNumber,
    ISNULL(servrule_ChildNumber, 0) AS servrule_ChildNumber, ISNULL(servrule_ChildCounter, 0) AS servrule_ChildCounter,
    ISNULL(servrule_EachBedWithParent, 0) AS servrule_EachBedWithParent,
    0 AS SumPrice, 0 AS Amount, 0 AS Selected,
    ISNULL(unittype_Unit, 0) AS unittype_Unit, ISNULL(unittype_UniId, 0) AS unittype_UniId,
    ISNULL(unittype_Night, 0) AS unittype_Night, ISNULL(unittype_Day, 0) AS unittype_Day,
    ISNULL(unittype_Trip, 0) AS unittype_Trip, ISNULL(unittype_Name, '') AS unittype_Name,
    ISNULL(unittype_Person, 0) AS unittype_Person,
    ISNULL(accomroomtype_UniId, 0) AS accomroomtype_UniId, ISNULL(accomroomtype_Bed, 0) AS accomroomtype_Bed,
    ISNULL(accomroomtype_ExtraBed, 0) AS accomroomtype_ExtraBed, ISNULL(accomroomtype_DateHandler, 0) AS accomroomtype_DateHandler,
    ISNULL(transgroup_Name, '') AS transgroup_Name, ISNULL(accom_Name, '') AS accom_Name, ISNULL(accom_Code, '') AS accom_Code,
    ISNULL(client_Name, '') AS client_Name, 0 AS headcont_UniId, ISNULL(supply_Name, '') AS supply_Name,
    ISNULL(progserv_Name, '') AS progserv_Name, '' AS accomcont_Free, ISNULL(headcount_Free, 0) AS headcount_Free,
    ISNULL(accomroomtype_Name, '') AS roomtype_Name
FROM istServicePrice
    INNER JOIN istProgramService ON progserv_UniId = servprice_progserv_UniId
    LEFT OUTER JOIN istServiceRule ON servrule_UniId = servprice_servrule_UniId
    LEFT OUTER JOIN istUnitType ON unittype_UniId = servprice_unittype_UniId
    LEFT OUTER JOIN istAccomodationRoomType ON accomroomtype_UniId = servprice_accomroomtype_UniId
    LEFT OUTER JOIN istAccomodation ON accom_UniId = progserv_accom_UniId
    LEFT OUTER JOIN istTransportGroup ON transgroup_UniId = progserv_transgroup_UniId
    LEFT OUTER JOIN istClient ON client_TechId = progserv_client_TechId AND client_SysActive = 1
    LEFT OUTER JOIN istSupply ON supply_UniId = progserv_supply_UniId
    LEFT OUTER JOIN istHeadCount ON headcount_UniId = progserv_headcount_UniId
GO

-- The B2C service prices in the shape MiteniaController.UploadTable sends (MiteniaController.vb:722-790): the
-- AllowedUploadTable row "ReservationServiceView", prefix "servprice" reads isvReservationServiceView. The prices
-- keep no change time, so servprice_ts is the time of the query and every upload sends every row.
CREATE VIEW isvReservationServiceView AS
SELECT
    servprice_UniId, CAST(1 AS bit) AS servprice_SysActive, GETDATE() AS servprice_ts,
    CAST(1 AS bit) AS servprice_B2B, CAST(1 AS bit) AS servprice_B2C,
    progserv_prog_UniId, progserv_UniId, progserv_Name, accom_UniId, accom_Name, unittype_Name, servrule_Name,
    roomtype_Name, servprice_DateFrom, servprice_DateTo, servprice_PriceGross, servprice_PriceVAT,
    servprice_pricecurr_UniId
FROM isvReservationService_B2C
GO
