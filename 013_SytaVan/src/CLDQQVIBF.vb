''' <summary>
''' Data class of the viewer (BDQQVIBF), loaded by CLEQQVIBF.Init by name. The viewer reads the
''' archive through 004's CLEHHBUSF and the core library; of its own data class it uses only what the
''' host's base gives (Init, the company settings).
''' </summary>
Public Class CLDQQVIBF
    Inherits CLD__BASE

End Class
