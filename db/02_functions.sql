-- Scalar functions the code calls in SELECT texts (Globals.vb, InvoiceClass.vb, ReservationClass.vb, VatModel.vb).

-- The date part of a date and time (Globals.GetDate, Globals.vb:355).
CREATE FUNCTION dbo.GetDateOnly(@date datetime)
RETURNS datetime
AS
BEGIN
    RETURN CAST(CONVERT(nvarchar(10), @date, 102) AS datetime)
END
GO

-- Next invoice number of an invoice type in the year of @date: <type>/<year>/nnnnnn, with a D in front for
-- foreign-currency invoices (curr_UniId 1 is HUF), which run in their own series (InvoiceClass.vb:205).
CREATE FUNCTION dbo.GenerateInvoiceNumber(@invtype_UniId int, @date datetime, @curr_UniId int)
RETURNS nvarchar(30)
AS
BEGIN
    DECLARE @prefix nvarchar(20)
    DECLARE @last nvarchar(6)
    SET @prefix = CAST(@invtype_UniId AS nvarchar(10)) + '/' + CAST(YEAR(@date) AS nvarchar(4)) + '/'
    IF ISNULL(@curr_UniId, 1) <> 1
    BEGIN
        SET @prefix = 'D' + @prefix
    END
    SELECT @last = MAX(RIGHT(inv_Number, 6)) FROM istInvoice
    WHERE LEFT(inv_Number, LEN(@prefix)) = @prefix AND LEN(inv_Number) = LEN(@prefix) + 6
    RETURN @prefix + RIGHT('00000' + CAST(CAST(ISNULL(@last, '0') AS int) + 1 AS nvarchar(10)), 6)
END
GO

-- Type of the active reservation: 2 when it is sold on commission for another tour operator (res_ResellerAgent),
-- 1 for an own one, 0 when there is no such reservation (ReservationClass.vb:190, 240-245).
CREATE FUNCTION dbo.GetReservationType(@res_TechId int)
RETURNS smallint
AS
BEGIN
    DECLARE @type smallint
    SET @type = 0
    SELECT @type = CASE WHEN ISNULL(res_ResellerAgent, 0) = 1 THEN 2 ELSE 1 END
    FROM istReservation WHERE res_TechId = @res_TechId AND res_SysActive = 1
    RETURN @type
END
GO

-- 1 when the costs of the active reservation may be passed on with a re-charge (oppress) invoice: the centre
-- uses such invoices and the reservation is a commission one (ReservationClass.vb:191).
CREATE FUNCTION dbo.IsReservationOppressable(@res_TechId int)
RETURNS bit
AS
BEGIN
    DECLARE @result bit
    SET @result = 0
    IF EXISTS (SELECT res_UniId FROM istReservation WHERE res_TechId = @res_TechId AND res_SysActive = 1
        AND ISNULL(res_ResellerAgent, 0) = 1)
    BEGIN
        IF EXISTS (SELECT center_UniId FROM istCenter WHERE center_SysActive = 1 AND center_InvoiceOppress = 1)
        BEGIN
            SET @result = 1
        END
    END
    RETURN @result
END
GO

-- What the customer is invoiced for: the invoiceable active services of the reservation less its discount
-- (ReservationClass.vb:248).
CREATE FUNCTION dbo.GetInvoiceableSum(@res_TechId int)
RETURNS decimal(12,2)
AS
BEGIN
    DECLARE @sum decimal(12,2)
    DECLARE @discount decimal(12,2)
    SET @discount = 0
    SELECT @sum = ISNULL(SUM(resdet_PriceSum), 0) FROM istReservationDetail
    WHERE resdet_res_TechId = @res_TechId AND resdet_SysActive = 1 AND resdet_Invoiceable = 1
    SELECT @discount = ISNULL(res_Discount, 0) FROM istReservation WHERE res_TechId = @res_TechId AND res_SysActive = 1
    RETURN ISNULL(@sum, 0) - ISNULL(@discount, 0)
END
GO

-- The VAT row valid on the fulfilment date: after a VAT change (istVATChange) the newest row of the new VAT key,
-- else the row given (VatModel.vb:15; the same rule as Globals.GetVATUniId, Globals.vb:1279-1292).
CREATE FUNCTION dbo.GetVatUniId(@vat_UniId int, @FulFilmentDate datetime)
RETURNS int
AS
BEGIN
    DECLARE @result int
    DECLARE @changeDate datetime
    DECLARE @toTechId int
    SET @result = @vat_UniId
    SELECT @changeDate = vatchange_Date, @toTechId = vatchange_vat_TechId_To
    FROM istVATChange, istVAT WHERE vatchange_vat_TechId_From = vat_TechId AND vat_UniId = @vat_UniId
    IF @changeDate IS NOT NULL AND @FulFilmentDate >= @changeDate
    BEGIN
        SELECT @result = MAX(vat_UniId) FROM istVAT WHERE vat_TechId = @toTechId
    END
    RETURN ISNULL(@result, @vat_UniId)
END
GO

-- The VAT key valid on the fulfilment date: the new key after a VAT change, else the key given (VatModel.vb:23).
CREATE FUNCTION dbo.GetVatTechId(@vat_TechId int, @FulFilmentDate datetime)
RETURNS int
AS
BEGIN
    DECLARE @result int
    DECLARE @changeDate datetime
    DECLARE @toTechId int
    SET @result = @vat_TechId
    SELECT @changeDate = vatchange_Date, @toTechId = vatchange_vat_TechId_To
    FROM istVATChange WHERE vatchange_vat_TechId_From = @vat_TechId
    IF @changeDate IS NOT NULL AND @FulFilmentDate >= @changeDate
    BEGIN
        SET @result = @toTechId
    END
    RETURN @result
END
GO
