' Byte-backed enumerations that classify ticket data: source system, air type, passenger, MIR
' record and exchange kinds, and payment form.
Namespace TicketEnums

    ''' <summary>
    ''' Galileo is 0, so an unset value of this type reads as Galileo.
    ''' </summary>
    Public Enum SupportedTickets As Byte
        Galileo
        Amadeus
    End Enum

    Public Enum TypeOfAir As Byte
        Unknown = 0
        TicketingOption
        PtaCreation
    End Enum

    Public Enum PassangerType As Byte
        Unknown = 0
        Adult
        Child
        Infant
    End Enum

    Public Enum MIRType As Byte
        Unknown = 0
        RegularMir
        Refund
        Void
        Spoiled
        NonAccountingMir
        Exchange
        DualMir
        Unvoid
        CancelledRefund
    End Enum

    Public Enum ExchangeType As Byte
        Unknown = 0
        AddCollect
        Refund
        EvenExchange
    End Enum

    Public Enum FormOfPayment As Byte
        ''' <summary>
        ''' Numbering starts at 1, which makes Unknown 11, so a default zero matches no member here.
        ''' </summary>
        Cash = 1
        BankTransfer
        MoneyOrder
        CreditCard
        CreditCardCRS
        Cheque
        Barter
        NoPaymentRequired
        CreditCardDisc
        Manual
        Unknown
    End Enum

End Namespace
