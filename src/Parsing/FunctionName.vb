' Function names the parser recognises: trigonometric, inverse trigonometric and logarithm.
Namespace Parsing
Friend Enum FunctionName
    sin
    cos
    tan
    asin
    acos
    atan
    log
End Enum
End Namespace
