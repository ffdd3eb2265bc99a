''' <summary>
''' Bundles the values passed to a finance tool for one item: an id, name and position number, price
''' and payed amounts, currency and payment mode ids, the calling form's name and optional
''' reservation data. The constructors fill progressively longer runs of these values, and the
''' read-write properties let callers set the rest, such as invoice number and type, afterwards.
''' Only the ReservationClass constructor stores a reservation, which ReservationDateTo depends on.
''' </summary>
Public Class FinanceToolInitClass
    Private _Name As String = ""
    Private _PositionNumber As String = ""
    ''' <summary>
    ''' Nothing unless built with the ReservationClass constructor; ReservationDateTo reads it
    ''' without a check.
    ''' </summary>
    Private _Reservation As ReservationClass
    Private _ReservationNumber As String = ""
    Private _InvoiceNumber As String = ""
    Private _InvoiceType As String = ""
    Private _PriceSum As Double
    Private _Payed As Double
    Private _CurrencyUniId As Integer
    Private _CallFormName As String = ""
    Private _ID As Integer
    Private _PaymentModeUniId As Integer
    ''' <summary>
    ''' Stays 0 unless the nine- or ten-argument constructor or the setter supplies it.
    ''' </summary>
    Private _ReservationType As Int16 = 0
    ''' <summary>
    ''' Stays 0 unless the ten-argument constructor or the setter supplies it.
    ''' </summary>
    Private _InvoiceableSum As Double
    ''' <summary>
    ''' Starts True, and CurrencyLock starts False; no constructor changes either, only the setters.
    ''' </summary>
    Private _SumEnabled As Boolean = True
    Private _CurrencyLock As Boolean = False
    Private _CashreceiptItemPattern As String = ""

    ''' <summary>
    ''' Minimal form: only the id is set, and every other field keeps its initializer.
    ''' </summary>
    Public Sub New(ByVal id As Integer)
        _ID = id
    End Sub

    ''' <summary>
    ''' Takes the id from res.ResTechId, so passing Nothing throws NullReferenceException before
    ''' anything is stored.
    ''' </summary>
    Public Sub New(ByVal res As ReservationClass)
        Me.New(res.ResTechId)
        _Reservation = res
    End Sub

    ''' <summary>
    ''' Sets the eight common values; ReservationType and InvoiceableSum stay 0 and the reservation
    ''' stays Nothing.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal PositionNumber As String, ByVal PriceSum As Double, ByVal Payed As Double, ByVal CurrencyUniId As Integer, ByVal CallFormName As String, ByVal ID As Integer, ByVal PaymentModeUniId As Integer)
        _Name = Name
        _PositionNumber = PositionNumber
        _PriceSum = PriceSum
        _Payed = Payed
        _CurrencyUniId = CurrencyUniId
        _CallFormName = CallFormName
        _ID = ID
        _PaymentModeUniId = PaymentModeUniId
    End Sub

    ''' <summary>
    ''' Same as the eight-argument form plus ReservationType.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal PositionNumber As String, ByVal PriceSum As Double, ByVal Payed As Double, ByVal CurrencyUniId As Integer, ByVal CallFormName As String, ByVal ID As Integer, ByVal PaymentModeUniId As Integer, ByVal ReservationType As Int16)
        _Name = Name
        _PositionNumber = PositionNumber
        _PriceSum = PriceSum
        _Payed = Payed
        _CurrencyUniId = CurrencyUniId
        _CallFormName = CallFormName
        _ID = ID
        _PaymentModeUniId = PaymentModeUniId
        _ReservationType = ReservationType
    End Sub

    ''' <summary>
    ''' Same as the nine-argument form plus InvoiceableSum; it fills the most fields of any
    ''' constructor but still stores no reservation.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal PositionNumber As String, ByVal PriceSum As Double, ByVal Payed As Double, ByVal CurrencyUniId As Integer, ByVal CallFormName As String, ByVal ID As Integer, ByVal PaymentModeUniId As Integer, ByVal ReservationType As Int16, ByVal InvoiceableSum As Double)
        _Name = Name
        _PositionNumber = PositionNumber
        _PriceSum = PriceSum
        _Payed = Payed
        _CurrencyUniId = CurrencyUniId
        _CallFormName = CallFormName
        _ID = ID
        _PaymentModeUniId = PaymentModeUniId
        _ReservationType = ReservationType
        _InvoiceableSum = InvoiceableSum

    End Sub


    ''' <summary>
    ''' Starts empty, and no constructor sets it.
    ''' </summary>
    Public Property CashreceiptItemPattern() As String
        Get
            Return _CashreceiptItemPattern
        End Get
        Set(ByVal Value As String)
            _CashreceiptItemPattern = Value
        End Set
    End Property

    Public ReadOnly Property Reservation() As ReservationClass
        Get
            Return _Reservation
        End Get
    End Property

    Public Property ReservationType() As Int16
        Get
            Return _ReservationType
        End Get
        Set(ByVal Value As Int16)
            _ReservationType = Value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal Value As String)
            _Name = Value
        End Set
    End Property

    Public Property PositionNumber() As String
        Get
            Return _PositionNumber
        End Get
        Set(ByVal Value As String)
            _PositionNumber = Value
        End Set
    End Property

    ''' <summary>
    ''' Plain stored values: nothing here relates PriceSum, Payed and InvoiceableSum or checks their
    ''' signs, e.g. PriceSum 100 and Payed 40 are kept as given, with no remaining 60 computed.
    ''' </summary>
    Public Property PriceSum() As Double
        Get
            Return _PriceSum
        End Get
        Set(ByVal Value As Double)
            _PriceSum = Value
        End Set
    End Property

    Public Property Payed() As Double
        Get
            Return _Payed
        End Get
        Set(ByVal Value As Double)
            _Payed = Value
        End Set
    End Property

    ''' <summary>
    ''' Ids are stored as given; they stay 0 when the object is built by id or by reservation.
    ''' </summary>
    Public Property CurrencyUniId() As Integer
        Get
            Return _CurrencyUniId
        End Get
        Set(ByVal Value As Integer)
            _CurrencyUniId = Value
        End Set
    End Property

    Public Property CallFormName() As String
        Get
            Return _CallFormName
        End Get
        Set(ByVal Value As String)
            _CallFormName = Value
        End Set
    End Property

    Public Property ID() As Integer
        Get
            Return _ID
        End Get
        Set(ByVal Value As Integer)
            _ID = Value
        End Set
    End Property

    Public Property PaymentModeUniId() As Integer
        Get
            Return _PaymentModeUniId
        End Get
        Set(ByVal Value As Integer)
            _PaymentModeUniId = Value
        End Set
    End Property

    ''' <summary>
    ''' Left empty by every constructor; only the setter fills it, as with InvoiceNumber and
    ''' InvoiceType.
    ''' </summary>
    Public Property ReservationNumber() As String
        Get
            Return _ReservationNumber
        End Get
        Set(ByVal Value As String)
            _ReservationNumber = Value
        End Set
    End Property

    Public Property InvoiceNumber() As String
        Get
            Return _InvoiceNumber
        End Get
        Set(ByVal Value As String)
            _InvoiceNumber = Value
        End Set
    End Property

    Public Property InvoiceType() As String
        Get
            Return _InvoiceType
        End Get
        Set(ByVal Value As String)
            _InvoiceType = Value
        End Set
    End Property

    Public Property InvoiceableSum() As Double
        Get
            Return _InvoiceableSum
        End Get
        Set(ByVal Value As Double)
            _InvoiceableSum = Value
        End Set
    End Property

    Public Property SumEnabled() As Boolean
        Get
            Return _SumEnabled
        End Get
        Set(ByVal Value As Boolean)
            _SumEnabled = Value
        End Set
    End Property

    Public Property CurrencyLock() As Boolean
        Get
            Return _CurrencyLock
        End Get
        Set(ByVal Value As Boolean)
            _CurrencyLock = Value
        End Set
    End Property

    ''' <summary>
    ''' Throws NullReferenceException when no reservation was given, e.g. after New(5); only the
    ''' ReservationClass constructor makes it usable.
    ''' </summary>
    Public ReadOnly Property ReservationDateTo() As Date
        Get
            Return _Reservation.ResDateTo
        End Get
    End Property

End Class
