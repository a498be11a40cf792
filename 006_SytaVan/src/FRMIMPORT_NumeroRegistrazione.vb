' Declares a label and two numeric text boxes on the FRMIMPORT form, WithEvents so Handles clauses
' can catch their events.
Imports BNHHNTSP
Imports BN__STD

Partial Public Class FRMIMPORT
    Inherits FRM__CHIL


#Region " Windows Form Designer generated code "

    Public WithEvents lblNumeroRegistrazione As NTSLabel
    Public WithEvents edRegANumero As NTSTextBoxNum
    Public WithEvents edRegDaNumero As NTSTextBoxNum

#End Region

End Class
