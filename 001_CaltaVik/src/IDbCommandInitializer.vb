Option Explicit On 

Imports System

''' <summary>
''' Inherits ICloneable, so implementers must provide Clone, which returns Object and needs a cast
''' by the caller.
''' </summary>
Public Interface IDbCommandInitializer

    Inherits ICloneable
    Sub Init()

End Interface
