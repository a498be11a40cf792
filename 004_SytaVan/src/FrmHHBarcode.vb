' Dialog that edits up to four barcode strings and a keep-original-file flag carried in a shared
' CLE__CLDP parameter object. Init must run first: it stores the menu, application and company,
' builds the controls and keeps the parameter, which Load then copies into the fields, showing
' fields 2–4 only when bPar3 is set. Confirming, through the OK button or Enter, pads purely
' numeric entries into the NTSP# form and writes everything back with bPar1 True. Esci only sets
' bPar1 False, so the caller reads bPar1 to tell confirmation from cancellation.
Option Explicit On

Imports System.Runtime.InteropServices
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports NTSLog
Imports System.Data.SqlClient
Imports System.IO

Public Class FRMHHBARCODE
   Inherits FRM__CHIL
   ''' <summary>
   ''' Shared with the caller: read when the form loads and written back on confirm or cancel.
   ''' </summary>
   Public oPar As CLE__CLDP

   Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP _
       , Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

      Try
         oMenu = Menu
         oApp = oMenu.App

         If Ditta <> "" Then
            DittaCorrente = Ditta
         Else
            DittaCorrente = oApp.Ditta
         End If
         InitializeComponent()
         ' Runs after InitializeComponent so the designed size becomes the minimum, and the form
         ' cannot shrink below its layout.
         Me.MinimumSize = Me.Size

         oPar = Param

         Return True
      Catch Excp As Exception
         ' After logging the error the function falls through and returns the default False.
         GestError(Excp, Me, , oApp.InfoError, oApp.ErrorLogFile)
      End Try
   End Function

   Public Overridable Sub InitControls()
      Try
         edBarcode1.NTSSetParam(oMenu, "Barcode1", 0)
         edBarcode2.NTSSetParam(oMenu, "Barcode2", 0)
         edBarcode3.NTSSetParam(oMenu, "Barcode3", 0)
         edBarcode4.NTSSetParam(oMenu, "Barcode4", 0)
         ckMantieniFile.NTSSetParam(oMenu, "Mantieni il file originale", "S", "N")
         NTSScriptExec("InitControls", Me, Nothing)
      Catch Excp As Exception
         GestError(Excp, Me, , oApp.InfoError, oApp.ErrorLogFile)
      Finally
         Me.Cursor = Cursors.Default
      End Try
   End Sub

   Public Overridable Sub FRMHHBARCODE_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
      If (e.KeyCode = Keys.Enter) Then
         Conferma()
      End If
   End Sub

   Public Overridable Sub FRMHHBARCODE_Load(sender As Object, e As EventArgs) Handles MyBase.Load
      Try
         Call InitControls()

         edBarcode1.Text = oPar.strPar1
         edBarcode2.Text = oPar.strPar2
         edBarcode3.Text = oPar.strPar3
         edBarcode4.Text = oPar.strPar4
         ckMantieniFile.Checked = oPar.bPar2

         ' bPar3 switches labels and fields 2–4 together, while the first barcode field stays
         ' visible.
         NtsLabel2.Visible = oPar.bPar3
         NtsLabel3.Visible = oPar.bPar3
         NtsLabel4.Visible = oPar.bPar3
         edBarcode2.Visible = oPar.bPar3
         edBarcode3.Visible = oPar.bPar3
         edBarcode4.Visible = oPar.bPar3

         GctlTipoDoc = " "
         GctlSetRoules()
         GctlApplicaDefaultValue(False)
      Catch Excp As Exception
         GestError(Excp, Me, , oApp.InfoError, oApp.ErrorLogFile)
      Finally

      End Try
   End Sub

   Public Overridable Sub cmdEsci_Click(sender As Object, e As EventArgs) Handles cmdEsci.Click
      ' Only the cancel flag is set, and the other oPar values keep what Load read.
      oPar.bPar1 = False
      Me.Close()
   End Sub

   Public Overridable Sub cmdOk_Click(sender As Object, e As EventArgs) Handles cmdOk.Click
      Call Conferma()
   End Sub

   Public Overridable Sub Conferma()
      Try
         ' Numeric text is zero-padded to nine digits behind NTSP#. For example, 123 has length 3,
         ' so it gets 6 zeros and becomes NTSP#000000123. Text that is not numeric, such as an
         ' already prefixed value, is left as it is.
         If IsNumeric(edBarcode1.Text) Then
            If edBarcode1.Text.Length > 9 Then
               oApp.MsgBoxInfo("Il valore del Barcode generico 1 non può avere più di 9 cifre")
               ' Leaves the form open, and fields checked before this one keep their padded text.
               Exit Sub
            Else
               edBarcode1.Text = "NTSP#" & New String("0"c, 9 - CType(edBarcode1.Text, Integer).ToString().Length) & CType(edBarcode1.Text, Integer)
            End If
         End If

         If IsNumeric(edBarcode2.Text) Then
            If edBarcode2.Text.Length > 9 Then
               oApp.MsgBoxInfo("Il valore del Barcode generico 2 non può avere più di 9 cifre")
               Exit Sub
            Else
               edBarcode2.Text = "NTSP#" & New String("0"c, 9 - CType(edBarcode2.Text, Integer).ToString().Length) & CType(edBarcode2.Text, Integer)
            End If
         End If

         If IsNumeric(edBarcode3.Text) Then
            If edBarcode3.Text.Length > 9 Then
               oApp.MsgBoxInfo("Il valore del Barcode generico 3 non può avere più di 9 cifre")
               Exit Sub
            Else
               edBarcode3.Text = "NTSP#" & New String("0"c, 9 - CType(edBarcode3.Text, Integer).ToString().Length) & CType(edBarcode3.Text, Integer)
            End If
         End If

         If IsNumeric(edBarcode4.Text) Then
            If edBarcode4.Text.Length > 9 Then
               oApp.MsgBoxInfo("Il valore del Barcode generico 4 non può avere più di 9 cifre")
               Exit Sub
            Else
               edBarcode4.Text = "NTSP#" & New String("0"c, 9 - CType(edBarcode4.Text, Integer).ToString().Length) & CType(edBarcode4.Text, Integer)
            End If
         End If

         ' Reached only when all four checks pass, and bPar1 True tells the caller to use the
         ' returned values.
         oPar.bPar1 = True
         oPar.strPar1 = edBarcode1.Text
         oPar.strPar2 = edBarcode2.Text
         oPar.strPar3 = edBarcode3.Text
         oPar.strPar4 = edBarcode4.Text
         oPar.bPar2 = ckMantieniFile.Checked
         Me.Close()
      Catch Excp As Exception
         GestError(Excp, Me, , oApp.InfoError, oApp.ErrorLogFile)
      Finally

      End Try
   End Sub
End Class
