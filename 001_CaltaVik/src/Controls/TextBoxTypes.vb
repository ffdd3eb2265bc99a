' Declares the text box kinds, numbered implicitly from 0 in listed order.
Namespace Controls
  Public Enum TextBoxTypes
    Text
    Number
    SerialNumber
    Money
    Custom
  End Enum
End Namespace
