''' <summary>
''' Declares shared enumerations at top level and in the Enums, Enums.LoginForm and Enums.Insurance
''' namespaces. Members without explicit values count up from 0 in listed order, so inserting or
''' reordering them shifts every later integer. Pinned lists, such as EPosition's 0 to 3, often skip
''' numbers or run out of numeric order, so integer conversions must go by declared value. Some
''' enums are Byte- or Short-based, which caps their range.
''' </summary>
Public Enum EPosition
  _First = 0
  _Previous = 1
  _Next = 2
  _Last = 3
End Enum

''' <summary>
''' res_resstat_UniId values (istReservationStatus rows of db/).
''' </summary>
Public Enum TravelStatus
  ''' <summary>
  ''' Only one status is declared, so any other integer cast to TravelStatus is accepted by VB but
  ''' has no name.
  ''' </summary>
  Cancelled = 2
End Enum

Namespace Enums
  ''' <summary>
  ''' Implicit values run from Browse = 0 to EditChildTable = 8.
  ''' </summary>
  Public Enum FormStates
    Browse
    AddNew
    Modify
    Delete
    NoData
    Search
    ConnectionLost
    SaveFailed
    EditChildTable
  End Enum

  Public Enum FormTypes
    SimpleForm
    DataFrom
    ShowForm
    InsertForm
    PrintForm
    SubForm
  End Enum

  Public Enum SupplierType
    SupplierInterior
    SupplierExterior
    SettlementInterior
    SettlementExterior
  End Enum

  Public Enum ClientType
    Partner
    Customer
    Supplier
  End Enum

  ''' <summary>
  ''' Starts at 1, while Langs lists the same names from 0, so an integer cast between them shifts
  ''' every member: English (2) here becomes German in Langs.
  ''' </summary>
  Public Enum Languages
    Hungarian = 1
    English = 2
    German = 3
  End Enum

  ''' <summary>
  ''' Value 11 is unused, so casting 11 to PaymentMode gives an unnamed value, not an error.
  ''' </summary>
  Public Enum PaymentMode
    Cash = 1
    Banktransfer = 2
    MoneyOrder = 3
    CreditCard = 4
    CreditCardCRS = 5
    Check = 6
    Barter = 7
    NeedsFinanceArrangement = 8
    CreditCardDisc = 9
    ManualRegister = 10
    XAirplus = 12
    XAmex = 13
    Holidaycheck = 14
  End Enum

  Public Enum InvoiceType
    CustomerInterior
    CustomerExterior
    AdvanceInterior
    AdvanceExterior
    PaymentrequestInterior
    PaymentrequestExterior
    OppressInterior
    OppressExterior
  End Enum

  Public Enum StartPositions
    First
    Last
  End Enum

  Public Enum NavigatorButtons
    TopBTN
    UpBTN
    DownBTN
    BottomBTN
    AddNewBTN
    ModifyBTN
    DeleteBTN
    SearchBTN
    PrintToPrinterBTN
    PrintViewBTN
    PrintToFileBTN
    CloseBTN
    SaveBTN
    CancelSaveBTN
    InsertBTN
    EscapeBTN
    SeekBTN
    CancelSearchBTN
  End Enum

  Public Enum NavigatorEventTypes
    Move
    Edit
    Search
    Print
    Close
  End Enum

  Public Enum AlignmentType
    Left
    Right
  End Enum

  Public Enum OperationTypes
    Delete
    Update
  End Enum

  ''' <summary>
  ''' PageWith and WholePage are codes 1 and 2, while every other value equals its percentage;
  ''' Enum.GetValues returns them sorted by value, 1, 2, 25 up to 400.
  ''' </summary>
  Public Enum ZoomFactors
    PageWith = 1
    WholePage = 2
    Percent400 = 400
    Percent300 = 300
    Percent200 = 200
    Percent150 = 150
    Percent100 = 100
    Percent75 = 75
    Percent50 = 50
    Percent25 = 25
  End Enum

  Public Enum Langs
    Hungarian
    English
    German
  End Enum

  ''' <summary>
  ''' Values are explicit and contiguous from 1 to 93, with blank lines only grouping members, so a
  ''' new member would take 94.
  ''' </summary>
  Public Enum TemplateTextId
    Voucher = 1
    Contract = 2
    Ticket = 3
    Order = 4
    Confirmation = 5
    EnglisVoucher = 6
    GermanVoucher = 7
    EnglishContract = 8
    EnglishConfirmation = 9
    EnglishOrder = 10
    GermanOrder = 11
    UniqueOrder = 12
    UniqueOrderForm = 13
    UniqueRequest = 14
    UniqueConfirmation = 15
    UniqueVoucher = 16
    UniqueEnglishOrder = 17
    UniqueEnglishOrderForm = 18
    UniqueEnglishRequest = 19
    UniqueEnglishConfirmation = 20
    UniqueEnglishVoucher = 21
    UniqueGermanOrder = 22
    UniqueGermanOrderForm = 23
    UniqueGermanRequest = 24
    UniqueGermanConfirmation = 25
    UniqueGermanVoucher = 26
    HungarianCustomer = 27
    EnglishCustomer = 28
    GermanCustomer = 29
    FrenchCustomer = 30
    HungarianPaymentRequest = 31
    EnglishPaymentRequest = 32
    GermanPaymentRequest = 33
    FrenchPaymentRequest = 34
    HungarianAdvance = 35
    EnglishAdvance = 36
    GermanAdvance = 37
    FrenchAdvance = 38
    HungarianToken = 39

    UniqueConfirmationTitle = 40
    UniqueEnglishConfirmationTitle = 41
    UniqueGermanConfirmationTitle = 42

    ReservationTicket2HungarianTitle = 43
    ReservationTicket2Hungarian = 44
    ClientOrder = 45
    EnglishClientOrder = 46
    GermanClientOrder = 47

    ContractMailHunText = 48
    ContractMailEngText = 49
    ContractMailFraText = 50
    ConfirmationMailHunText = 51
    ConfirmationMailEngText = 52
    OrderMailHunText = 53
    OrderMailEngText = 54
    OrderMailGerText = 55
    VoucherMailHunText = 56
    VoucherMailEngText = 57
    VoucherMailGerText = 58

    TicketMailHunText = 59
    ConditionsMailHunText = 60
    ProgramInfoMailHunText = 61

    ClientOrderMailHunText = 62
    ClientOrderMailEngText = 63
    ClientOrderMailGerText = 64

    UniqueRequestHunMailText = 65
    UniqueRequestEngMailText = 66
    UniqueRequestGerMailText = 67
    UniqueOrderHunMailText = 68
    UniqueOrderEngMailText = 69
    UniqueOrderGerMailText = 70
    UniqueOrderFormHunMailText = 71
    UniqueOrderFormEngMailText = 72
    UniqueOrderFormGerMailText = 73
    UniqueConfirmationHunMailText = 74
    UniqueConfirmationEngMailText = 75
    UniqueConfirmationGerMailText = 76
    UniqueVoucherHunMailText = 77
    UniqueVoucherEngMailText = 78
    UniqueVoucherGerMailText = 79

    Voucher2HunMailText = 80
    Voucher2EngMailText = 81
    Voucher2GerMailText = 82
    Ticket2HunMailText = 83
    Ticket2EngMailText = 84
    Ticket2GerMailText = 85

    UniqueTicket = 86
    ReservationTicket2Hungarian2 = 87
    ReservationTicket2Hungarian3 = 88
    HungarianVoucher2 = 89
    EnglishVoucher2 = 90
    GermanVoucher2 = 91

    HungarianConfirmationTitle = 92
    EnglishConfirmationTitle = 93

  End Enum


  Public Enum Voucher2BlankType
    Voucher
    Ticket
  End Enum

  ''' <summary>
  ''' Numbering starts at 1, so a SupportedCRS variable's default value 0 has no name.
  ''' </summary>
  Public Enum SupportedCRS
    Galileo = 1
    Amadeus = 2
    WorldSpan = 3
    Manual = 4
  End Enum

  ''' <summary>
  ''' Declared out of order with gaps (1, 8, 3, 6, 7), so 0, 2, 4 and 5 have no name.
  ''' </summary>
  Public Enum PositionNumberOptions
    Organizer = 1
    Catalog = 8
    Program = 3
    ReservationDateFrom = 6
    ReservationDateTo = 7
  End Enum

  Public Enum AvailGridType
    Personal
    Company
  End Enum

  Public Enum DuplicationCheck
    Choose
    Save
    Cancel
    NullResult
  End Enum

  ''' <summary>
  ''' Only 1 and 3 are named, so neither the default 0 nor 2 maps to a member.
  ''' </summary>
  Public Enum TokenStatus
    OnStock = 1
    Usable = 3
  End Enum

  ''' <summary>
  ''' Byte-based, with values &amp;H80 to &amp;H84 (128 to 132); the Byte range ends at &amp;HFF.
  ''' </summary>
  Public Enum IserverCustomCommand As Byte
    AllTrunkSync = &H80
    MergeAvail = &H81
    AllTableUpload = &H82
    UpdateDownload = &H83
    InsuranceSending = &H84
  End Enum

  ''' <summary>
  ''' Byte-based and implicit, so Success is 0 and UnknownRemoteError is 5.
  ''' </summary>
  Public Enum UploadFileChunkResult As Byte
    Success
    CRCCheckFailed
    FileAlreadyExists
    RemoteIOError
    AccessDenied
    UnknownRemoteError
  End Enum

  ''' <summary>
  ''' Value 8 is skipped, so the values run 1 to 7, then 9 to 12.
  ''' </summary>
  Public Enum BookkeeperType
    Likvid = 1
    Nagy_Machinator = 2
    Profit_IUR = 3
    Magic_Amor_Win = 4
    Preciz = 5
    Kontir_2000 = 6
    Likvid_Malev = 7
    MAndM_Excel = 9
    RevolutionIroda = 10
    Apollo = 11
    WinLine = 12
  End Enum
  ''' <summary>
  ''' Short-based; value 6 is unused between 5 and 7.
  ''' </summary>
  Public Enum XmlMailboxStatus As Short
    Delivered = 1
    Success = 2
    IserverError = 3
    Ignored = 4
    UnkownTypeCode = 5
    ErrorInXml = 7
  End Enum

  Public Enum ReportSaveType
    Invoice
    InsuranceInvoice
  End Enum

  Public Enum MainFormExitReason As Byte
    ShutDown
    RestartMainForm
    ReLogin
  End Enum

  Public Enum InvoiceDetailTypes
    Normal
    Original
    Corrected
  End Enum

  ''' <summary>
  ''' Only the first member is explicit and each later one counts up by one, so LastAgentCycleUpdate
  ''' is 13 and a mid-list insert renumbers everything after it.
  ''' </summary>
  Public Enum MiteniaNotifyMessageType As Byte
    TrunkDataDownload = 1
    UpdateDownload
    MergeRecords
    UpdateTimer
    NewFlightTicketsAvailable
    MNBDownload
    UpdateCenterConfig
    SyncCenterConfig
    TableUpload
    InsuranceSending
    YouHaveXmlMail
    NewColombusAvailable
    LastAgentCycleUpdate
  End Enum

  Public Enum TimeTableType
    Assignment
    Attendance
  End Enum

  Public Enum UniqueReportType
    Order = 1
    OrderForm
    Voucher
    Confirmation
    Request
  End Enum

  Public Enum CytebexDateFilterType
    CytebexDateBooking
    AbottDateFulfill
  End Enum
End Namespace

Namespace Enums.LoginForm
  ''' <summary>
  ''' Byte-based and implicit, so a default-valued AuthResult reads as Success.
  ''' </summary>
  Public Enum AuthResult As Byte
    Success
    AuthFailure
    UserDisabled
    WorkTimeOnly
    Unknown
    InvalidSession
  End Enum
End Namespace


Namespace Enums.Insurance
  ''' <summary>
  ''' Explicit, non-contiguous values (7, 9, 10, 11, 38); 0 and the gaps have no name.
  ''' </summary>
  Public Enum Company
    EUB = 7
    Atlasz = 9
    Winterthur = 10
    Euromondial = 11
    Union = 38
  End Enum
End Namespace
