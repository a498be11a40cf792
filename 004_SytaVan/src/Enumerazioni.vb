''' <summary>
''' Three integer enums with explicit zero-based values: account code kinds, message severity and
''' table names.
''' </summary>
Public Enum CodContoCABy As Integer
   MODELLO = 0
   RIPCADC = 1
   CONTROP = 2
End Enum

Public Enum FAEP_ErrorType As Integer
   ERROR_MSG = 0
   WARNING_MSG = 1
End Enum

Public Enum NomiTabelle As Integer
   Ordini = 0
   Contratti = 1
   Convenzioni = 2
   Ricezione = 3
   FattureCollegate = 4
End Enum
