' Declares the category and subtype enumerations for address, phone and internet entries, each
' numbered implicitly from 0.
Namespace Avail

  Public Enum AvailGroup
    Address
    Phone
    Internet
  End Enum

  Public Enum PhoneType
    Mobile
    Home
    Work
    Fax
  End Enum

  Public Enum AddressType
    Home
    Post
    Invoice
    Work
  End Enum

  Public Enum InternetType
    Mail
    WebPage
  End Enum
End Namespace
