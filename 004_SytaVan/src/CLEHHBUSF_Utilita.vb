' Utility members of CLEHHBUSF: registry reads, toolbar button setup, the generic barcode dialog,
' DataTable remapping and de-duplication, XML serialization helpers and thin wrappers over data
' and update objects. Inizializzazione must run before the visibility properties are read, because
' it fills the bVisualizzaTasto* flags they return, and each of those properties also hides its
' button when IsSBC() is true. The registry lookup tries the process's own registry view first and
' falls back to a forced 32-bit view through the Win32 API. Most methods send exceptions to
' GestException and then return the type's default value, so a Boolean result of False can mean
' either a failure or a negative answer.
Imports System.Xml.Serialization
Imports System.IO
Imports System
Imports System.Data
Imports System.Text
Imports System.Xml
Imports Microsoft.Win32
Imports System.Runtime.InteropServices

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

#Region "Metodi relativi a versione prodotto"

    ''' <summary>
    ''' Combines the two lookups below with AndAlso, so the forced 32-bit read runs only when the
    ''' managed open fails. The result is False only when both fail, and cartellaRicerca and valore
    ''' then hold whatever the last attempt left in them.
    ''' </summary>
    Public Shared Function GetValoreStringaRegistroLocalMachine(ByVal subKey As String, ByVal nomeStringa As String, ByRef cartellaRicerca As String, ByRef valore As String) As Boolean
        'cartellaRicerca è un parametro di ritorno

        If GetValoreStringaRegistroLocalMachine_PathMacchina(subKey, nomeStringa, cartellaRicerca, valore) = False AndAlso
           GetValoreStringaRegistroLocalMachine_x86Forced(subKey, nomeStringa, cartellaRicerca, valore) = False Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Fails only when subKey cannot be opened. A missing value still returns True, with valore
    ''' converted from the empty default.
    ''' </summary>
    Public Shared Function GetValoreStringaRegistroLocalMachine_PathMacchina(ByVal subKey As String, ByVal nomeStringa As String, ByRef cartellaRicerca As String, ByRef valore As String) As Boolean
        'cartellaRicerca è un parametro di ritorno
        Dim regKey As RegistryKey = Nothing
        ' Default passed to GetValue, so a value name that is absent yields an empty string rather
        ' than Nothing.
        Dim strValue As Object = ""
        Dim strDefaultValue As Object = ""

        regKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(subKey, False)
        If regKey Is Nothing Then
            Return False
        End If

        'Ritorna il path esatto (se si lavora su macchina x64 allora conterrà Wow6432Node)
        If Marshal.SizeOf(GetType(IntPtr)) = 8 Then
            cartellaRicerca = regKey.Name
        Else
            cartellaRicerca = "HKEY_LOCAL_MACHINE\SOFTWARE\WOW6432Node\LANVEREN"
        End If

        strValue = regKey.GetValue(nomeStringa, strDefaultValue)
        ' The key is closed before the conversion, because only the value already read is needed
        ' after this point.
        regKey.Close()

        valore = CLN__STD.NTSCStr(strValue)
        Return True
    End Function

    ''' <summary>
    ''' Opens the key directly through RegOpenKeyEx with the 32-bit view flag, so it reads the WOW64
    ''' view even from a 64-bit process.
    ''' </summary>
    Public Shared Function GetValoreStringaRegistroLocalMachine_x86Forced(ByVal subKey As String, ByVal nomeStringa As String, ByRef cartellaRicerca As String, ByRef valore As String) As Boolean
        'cartellaRicerca è un parametro di ritorno
        Dim hkey As IntPtr
        Dim retval As Integer
        Dim type As Integer = 0
        Dim datalen As Integer
        Dim sb As System.Text.StringBuilder = Nothing

        Try

            'Dalla documentazione Microsoft:
            '"The Wow6432Node subkey is not present on 32-bit computers, nor is it present when a 32-bit application is executed on a 64-bit computer."
            cartellaRicerca = "HKEY_LOCAL_MACHINE\SOFTWARE\WOW6432Node\LANVEREN"

            'KEY_READ Or KEY_WOW64_32KEY
            retval = RegOpenKeyEx(HKEY_LOCAL_MACHINE, subKey, 0, &H20219, hkey)
            ' The Win32 registry functions return 0 on success, so any nonzero code is treated as
            ' True here and ends the lookup.
            If retval Then
                Return False
            End If

            ' A first query with no buffer only fills datalen with the size the value needs, so
            ' the buffer can be sized before the real read.
            retval = RegQueryValueEx(hkey, nomeStringa, 0, type, Nothing, datalen)
            If retval Then
                Return False
            End If

            ' The StringBuilder is created with datalen as its capacity and then receives the data
            ' on the second query.
            sb = New System.Text.StringBuilder(datalen)
            retval = RegQueryValueEx(hkey, nomeStringa, 0, type, sb, datalen)
            If retval Then
                Return False
            End If

            valore = sb.ToString

            Return True

        Catch ex As Exception
            Return False
        Finally
            Try
                RegCloseKey(hkey)
            Catch exc As Exception
            End Try
        End Try
    End Function

    ''' <summary>
    ''' Returns the registry folder name, cached in _NomeKeyLANVEREN after the first call, so later
    ''' changes to the text file are not seen while the process runs.
    ''' </summary>
    Public Shared Function GetNomeKeyRegistroLanveRen() As String

        ' An empty cache means the value has not been computed yet. The computed value is never
        ' empty, because it falls back to "LANVEREN".
        If _NomeKeyLANVEREN <> "" Then
            Return _NomeKeyLANVEREN
        End If

        Dim strOutput As String = "LANVEREN"
        Dim nomeFileInWb As String

        ' Path dove è installato BNApp (installato in server o C:\ ... oppure app in sbc!!!) - Es. C:\Programmi\BusinessFile\Esercizio.Full
        nomeFileInWb = My.Application.Info.DirectoryPath
        ' The file name is fixed and is looked for only in the application's own directory.
        nomeFileInWb = System.IO.Path.Combine(nomeFileInWb, "BF_Key_LanveRen.txt") 'NOME FILE FISSO!!

        If File.Exists(nomeFileInWb) = True Then
            Dim nomeCartella As String = ""
            Dim sr As New StreamReader(nomeFileInWb)

            ' All lines are joined with no separator and then trimmed. Example: lines "Pippo" and
            ' "\Paperino" give "Pippo\Paperino". A missing or blank file keeps "LANVEREN".
            While (sr.Peek <> -1)
                nomeCartella &= sr.ReadLine()
            End While

            If nomeCartella.Trim <> "" Then
                'Può contenere anche percorsi tipo "Pippo\Paperino", quindi ritorno tutto il percorso
                strOutput = nomeCartella.Trim
            End If
        End If

        _NomeKeyLANVEREN = strOutput

        Return _NomeKeyLANVEREN

    End Function


#End Region

#Region "Metodi relativi all'inizializzazione"

    ''' <summary>
    ''' Returns False when the SDK object cannot be created. On an exception it logs the error and
    ''' falls off the end, which returns False.
    ''' </summary>
    Public Overridable Function Inizializzazione() As Boolean
        Try

            If IstanziaOggettoSdk() = False Then
                Return False
            End If

            bVisualizzaTastoArchiviazione = IsModuloArchiviazioneAssegnato
            ' Uses And, not AndAlso, so objSdk.GestisciBarcodeSpecifici is evaluated even when the
            ' archiving module is not assigned.
            bVisualizzaTastoBarcodeSpecifici = IsModuloArchiviazioneAssegnato And objSdk.GestisciBarcodeSpecifici
            bVisualizzaTastoBarcodeGenerici = IsModuloArchiviazioneAssegnato And objSdk.GestisciBarcodeGenerici
            ' Unlike the other flags, this one does not depend on the archiving module.
            bVisualizzaTastoZoomFattElettrPass = True

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    Public Overridable ReadOnly Property VisualizzazioneTastoBarcodeSpecifico() As Boolean
        Get
            ' True only when the specific-barcode flag set by Inizializzazione is on and the
            ' session is not SBC. Before Inizializzazione has run, the flag has its default False.
            Return bVisualizzaTastoBarcodeSpecifici AndAlso Not IsSBC()
        End Get
    End Property

    Public Overridable ReadOnly Property VisualizzazioneTastoBarcodeGenerico() As Boolean
        Get
            Return bVisualizzaTastoBarcodeGenerici AndAlso Not IsSBC()
        End Get
    End Property

    Public Overridable ReadOnly Property VisualizzazioneTastoZoomFattElettrPass() As Boolean
        Get
            Return bVisualizzaTastoZoomFattElettrPass
        End Get
    End Property

    Public Overridable ReadOnly Property IsModuloArchiviazioneAbilitato() As Boolean
        Get
            ' If IsSBC throws, the error is logged and the property returns False.
            Try
                Return bVisualizzaTastoArchiviazione AndAlso Not IsSBC()
            Catch ex As Exception
                GestException(ex)
            End Try
        End Get
    End Property

    Public Overridable Property EnableShowLicenseFailureMessageDaToolbar() As Boolean
        Get
            Return _EnableShowLicenseFailureMessageDaToolbar
        End Get
        Set(ByVal value As Boolean)
            _EnableShowLicenseFailureMessageDaToolbar = value
        End Set
    End Property

    Public Overridable Property EnableShowLicenseFailureMessageCreateToolbar() As Boolean
        Get
            Return _EnableShowLicenseFailureMessageCreateToolbar
        End Get
        Set(ByVal value As Boolean)
            _EnableShowLicenseFailureMessageCreateToolbar = value
        End Set
    End Property

    Public Overridable Property BusFCalledBySalva() As Boolean
        Get
            Return _BusFCalledBySalva
        End Get
        Set(ByVal value As Boolean)
            _BusFCalledBySalva = value
        End Set
    End Property

#End Region

#Region "Metodi relativi all'interfaccia utente"

    ''' <summary>
    ''' On an exception the function returns Nothing, so a path built from it has no extension.
    ''' </summary>
    Public Overridable Function GetEstensioneIcone() As String
        Try


            ' BUSNET_VERSION e_22_R2 and later use PNG icons. Earlier versions use GIF, so every
            ' icon path built below follows this choice.
            If oApp.BUSNET_VERSION >= eVersion.e_22_R2 Then
                Return ".png"
            Else
                Return ".gif"
            End If

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    Public Overridable Sub ImpostaTastoArchivia(ByRef tasto As NTSBarButtonItem)
        Try

            With tasto
                .Caption = "Archiviazione BusinessFile"
                .Enabled = True
                .Name = "tlbArchivia"
                .Visible = True
                .GlyphPath = GlyphPathTastoArchivia()
            End With

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    Public Overridable Function GlyphPathTastoArchivia() As String
        ' Example: with ChildImageDir "C:\img" on a PNG version, the result is
        ' "C:\img\NTSP_Archivia.png".
        Return oApp.ChildImageDir & "\" & "NTSP_Archivia" & GetEstensioneIcone()
    End Function


    Public Overridable Sub ImpostaTastoVisualizza(ByRef tasto As NTSBarButtonItem)
        Try

            With tasto
                .Caption = "Visualizzazione BusinessFile"
                .Enabled = True
                .Name = "tlbVisualizza"
                .Visible = True
                .GlyphPath = GlyphPathTastoVisualizza()
            End With

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    Public Overridable Function GlyphPathTastoVisualizza() As String
        Return oApp.ChildImageDir & "\" & "NTSP_View" & GetEstensioneIcone()
    End Function

    Public Overridable Sub ImpostaTastoVisualizzaFascicoloAutomatico(ByRef tasto As NTSBarButtonItem)
        Try

            With tasto
                .Caption = "Fasc. Automatico BusinessFile"
                .Enabled = True
                .Name = "tlbVisFascicoloAutomatico"
                .GlyphPath = oApp.ChildImageDir & "\NTSP_FascView" & GetEstensioneIcone()
                .Visible = True
            End With

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    Public Overridable Sub ImpostaTastoZoomOrdiniNSO(ByRef tasto As NTSBarButtonItem)
        Try

            With tasto
                .Caption = "Zoom Odini NSO"
                .Enabled = True
                .Name = "tlbZoomOrdiniNSO"
                .GlyphPath = oApp.ChildImageDir & "\NTSP_ZoomOrdiniNSO" & GetEstensioneIcone()
                .Visible = True
            End With

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    Public Overridable Sub ImpostaTastoScollegaOrdineNSO(ByRef tasto As NTSBarButtonItem)
        Try

            With tasto
                .Caption = "Scollega Ordine NSO"
                .Enabled = True
                .Name = "tlbScollegaOrdineNSO"
                .GlyphPath = oApp.ChildImageDir & "\NTSP_ScollegaOrdineNSO" & GetEstensioneIcone()
                .Visible = True
            End With

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    Public Overridable Sub ImpostaTastoStampaBarcode(ByRef tasto As NTSBarButtonItem)
        Try

            With tasto
                .Caption = "Stampa Barcode"
                .Enabled = True
                .Name = "tlbStampaBarcode"
                .Visible = True
                .GlyphPath = oApp.ChildImageDir & "\NTSP_Barcode" & GetEstensioneIcone()
            End With

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    Public Overridable Sub ImpostaTastoAssociazioneBarcodeGenerico(ByRef tasto As NTSBarButtonItem)
        Try

            With tasto
                .Caption = "Associazione Barcode Generico"
                .Enabled = True
                .Name = "tlbAssociaBarcodeGenerico"
                .Visible = True
                ' Shift+Alt+B opens generic barcode association from the keyboard.
                .ItemShortcut = New DevExpress.XtraBars.BarShortcut(Keys.Shift Or Keys.Alt Or Keys.B)
                .GlyphPath = oApp.ChildImageDir & "\NTSP_AssociaBarcodeGen" & GetEstensioneIcone()
            End With

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    Public Overridable Sub ImpostaTastoZoomFattElettrPass(ByRef tasto As NTSBarButtonItem)
        Try

            With tasto
                .Caption = "Zoom Fatture Elettroniche Passive Da Associare"
                ' Hint and Glyph are set through a cast to BarButtonItem. If tasto is not one, the
                ' cast throws and GestException handles it before the rest of the With block runs.
                DirectCast(tasto, DevExpress.XtraBars.BarButtonItem).Hint = "Zoom Fatture Elettroniche Passive Da Associare"
                .Enabled = True
                .Name = "tlbZoomFattElettrPass"
                .Visible = True
                .ItemShortcut = New DevExpress.XtraBars.BarShortcut(Keys.Shift Or Keys.Alt Or Keys.F)
                ' The image is loaded at once with Image.FromFile rather than through GlyphPath,
                ' so a missing icon file throws here and is handled by GestException.
                DirectCast(tasto, DevExpress.XtraBars.BarButtonItem).Glyph = Image.FromFile(oApp.ChildImageDir & "\NTSP_ZoomFattElettrPass" & GetEstensioneIcone())
            End With

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same Name and the same Shift+Alt+F shortcut as ImpostaTastoZoomFattElettrPass. It
    ''' differs only in caption, hint and icon.
    ''' </summary>
    Public Overridable Sub ImpostaTastoZoomFattElettrPass_Spunta(ByRef tasto As NTSBarButtonItem)
        Try

            With tasto
                .Caption = "Visualizza Fattura elettronica collegata"
                DirectCast(tasto, DevExpress.XtraBars.BarButtonItem).Hint = "Visualizza Fattura elettronica collegata"
                .Enabled = True
                .Name = "tlbZoomFattElettrPass"
                .Visible = True
                .ItemShortcut = New DevExpress.XtraBars.BarShortcut(Keys.Shift Or Keys.Alt Or Keys.F)
                DirectCast(tasto, DevExpress.XtraBars.BarButtonItem).Glyph = Image.FromFile(oApp.ChildImageDir & "\Doc_eva" & GetEstensioneIcone())
            End With

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    Public Overridable Sub ImpostaMenuViewFattElettrPass(ByRef menu As NTSBarMenuItem)
        Try

            With menu
                .Caption = "Visualizz. veloce fatt. pass. elettr. associata"
                .Enabled = True
                .Name = "tlbViewFattElettrPass"
                .Visible = True
                .ItemShortcut = New DevExpress.XtraBars.BarShortcut(Keys.Shift Or Keys.Alt Or Keys.V)
            End With

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub
#End Region

#Region "Metodi relativi alla barcode generico"

    ''' <summary>
    ''' Convenience overload: it passes empty strings for the extra barcode fields and turns
    ''' multi-text off. The extra fields the dialog returns are then dropped.
    ''' </summary>
    Public Overridable Function ImpostaBarcodeGenerico(ByVal codditt As String, ByRef bBarcodeInserito As Boolean, ByRef strBarcode As String, ByRef bBarcodeMantieniFile As Boolean) As Boolean
        Dim strBarcode2 As String = ""
        Dim strBarcode3 As String = ""
        Dim strBarcode4 As String = ""
        Dim bBarcodeMultiText As Boolean = False
        Return ImpostaBarcodeGenerico(codditt, bBarcodeInserito, strBarcode, strBarcode2, strBarcode3, strBarcode4, bBarcodeMantieniFile, bBarcodeMultiText)
    End Function

    ''' <summary>
    ''' Returns True whether the user confirms or cancels. False comes only from an exception, so
    ''' callers must check bBarcodeInserito.
    ''' </summary>
    Public Overridable Function ImpostaBarcodeGenerico(ByVal codditt As String, ByRef bBarcodeInserito As Boolean, ByRef strBarcode As String, ByRef strBarcode2 As String, ByRef strBarcode3 As String, ByRef strBarcode4 As String, ByRef bBarcodeMantieniFile As Boolean, ByVal bBarcodeMultiText As Boolean) As Boolean
        Try

            Dim frmBarcode As New FRMHHBARCODE
            Dim objCDL__OUTPUT As New CLE__CLDP

            ' bPar2 carries the "already inserted" state into the dialog. On return the same slot
            ' holds the keep-file choice, while bPar1 holds whether a barcode was entered.
            objCDL__OUTPUT.bPar2 = bBarcodeInserito
            objCDL__OUTPUT.bPar3 = bBarcodeMultiText '20161222
            objCDL__OUTPUT.strPar1 = strBarcode
            objCDL__OUTPUT.strPar2 = strBarcode2
            objCDL__OUTPUT.strPar3 = strBarcode3
            objCDL__OUTPUT.strPar4 = strBarcode4

            frmBarcode.Init(oApp.oMenu, objCDL__OUTPUT, codditt, Nothing)
            frmBarcode.ShowDialog()

            bBarcodeInserito = objCDL__OUTPUT.bPar1
            bBarcodeMantieniFile = objCDL__OUTPUT.bPar2 '20121128 - mev richiesta da CRM

            ' The strings are copied back only when a barcode was entered. Otherwise the caller's
            ' ByRef values stay as they were passed in.
            If bBarcodeInserito = True Then
                strBarcode = objCDL__OUTPUT.strPar1
                strBarcode2 = objCDL__OUTPUT.strPar2
                strBarcode3 = objCDL__OUTPUT.strPar3
                strBarcode4 = objCDL__OUTPUT.strPar4
            End If

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' True only when the SDK call succeeds and returns a non-blank barcode. The search key it
    ''' fills is not used.
    ''' </summary>
    Public Overridable Function ImpostaRicercaBarcodeCategAgg() As Boolean
        Try
            Dim strChiaveRicerca As String = ""
            Dim strBarcode As String = ""

            If objSdk.ImpostaRicercaBarcodeCategAgg(strBarcode, strChiaveRicerca) = True Then
                If IsNothing(strBarcode) = False AndAlso
                   strBarcode.Trim <> "" Then
                    Return True
                End If
            End If

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
        Return False
    End Function

#End Region

    ''' <summary>
    ''' Produces a one-row DataTable with drIn's schema and values, optionally renaming columns. On
    ''' an exception it returns False and dtOut may be left partly built.
    ''' </summary>
    Public Overridable Function GetDatatablePerMappature(ByVal drIn As DataRow, ByRef dtOut As DataTable,
                                                         ByVal prefissoOriginario As String, ByVal prefissoNuovo As String,
                                                         ByVal provenienza As enumProvenienzaGetDtMappature) As Boolean
        Try
            Dim dt As DataTable = Nothing

            'Mev richiesta da CRM del 21/11/2012
            'Le rinomine dei DataColumn sono possibili SOLO sulle tabelle TEMPORANEE create manualmente e diposte in personalizzazione!
            'Ad esempio, le rinomine delle colonne delle tabelle create da sistema di integrazione (ad esempio lordo ddt, lordo fatt, lordo ord...) e SOLO PER INPUT DA CRM (con un caricatore di dati)

            'in caso di origine differente!
            dt = drIn.Table
            dtOut = New DataTable
            ' Clone copies only the schema, so ImportRow is needed to add the single row. The
            ' empty table created on the line above is discarded.
            dtOut = dt.Clone
            dtOut.ImportRow(drIn)

            ' Columns are renamed only when both prefixes are non-blank. Otherwise dtOut keeps the
            ' source column names.
            If prefissoOriginario.Trim <> "" And prefissoNuovo.Trim <> "" Then
                For Each col As DataColumn In dtOut.Columns
                    '180112
                    'Potrebbero essercii delle righe associate al ciclocommessa che non sono dei DOC se provenienti dalla griglia M; 
                    'non devo tener conto di queste!!! Es. provenendo da articolo, ho anche le scadenze scadenze e i lotti!
                    'devo rinominare e processare solo le righe dei documenti!

                    If (col.ColumnName.ToLower = "ec_numdoc" Or
                        col.ColumnName.ToLower = "ec_numcom") And
                       (provenienza = enumProvenienzaGetDtMappature.ORDINI Or
                        provenienza = enumProvenienzaGetDtMappature.OFFERTE_CRM) Then
                        ' The special renames run before the prefix replacement, so the new names
                        ' are also subject to it.
                        col.ColumnName = "mo_numord"
                    End If

                    If col.ColumnName.ToLower = "ec_ricimp" And
                       provenienza = enumProvenienzaGetDtMappature.DOC_MAG Then
                        col.ColumnName = "mm_flstat"
                    End If
                    ' Replace is case-sensitive and changes every occurrence, not just a leading
                    ' one. Example: prefixes "ec_" and "mm_" turn "ec_codart" into "mm_codart". A
                    ' rename that collides with an existing column name throws, and the method
                    ' returns False.
                    col.ColumnName = col.ColumnName.Replace(prefissoOriginario, prefissoNuovo)
                Next
            End If
            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

#Region "Metodi relativi agli oggetti"

#Region "Metodi relativi alla serializzazione"

    ''' <summary>
    ''' Any error from the delete is ignored, so the caller is not told whether the file was
    ''' removed.
    ''' </summary>
    Public Overridable Sub CancellazioneFile(ByVal pathFile As String)
        Try
            File.Delete(pathFile)
        Catch
        End Try
    End Sub

    Public Overridable Sub CancellazioneCartella(ByVal pathCartella As String)
        Try
            ' The second argument deletes all contents recursively. Errors, such as a missing
            ' folder, are ignored.
            Directory.Delete(pathCartella, True)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Has no Try, so bytes that are not valid XML, or XML that does not match type, throw to the
    ''' caller. innerXml is set before deserialization, so it is filled even when Deserialize then
    ''' fails.
    ''' </summary>
    Public Overridable Function ByteArrayToObject(ByVal type As Type, ByVal byteArray As Byte(), ByRef innerXml As String) As Object
        'Questa funzione "deserializza" un byte array e restituisce l'oggetto serializzato

        Dim xml As New XmlDocument

        xml.PreserveWhitespace = True
        ' The bytes are decoded as UTF-8, matching what ObjectToByteArray and
        ' GetUTF8ByteArrayDaFileXml produce.
        xml.LoadXml((New UTF8Encoding).GetString(byteArray))
        innerXml = xml.InnerXml

        ' Deserializes from the loaded document's root element rather than from the raw bytes.
        Dim XmlStream As XmlNodeReader = New XmlNodeReader(xml.DocumentElement)
        Dim serializer As XmlSerializer = New XmlSerializer(type)

        ByteArrayToObject = serializer.Deserialize(XmlStream)
    End Function

    Public Overridable Function ObjectToByteArray(ByVal type As Type, ByVal oggetto As Object) As Byte()
        'Questa funzione serializza un oggetto e restituisce il byte array che lo rappresenta
        Dim outStream As MemoryStream = New MemoryStream()
        Dim writer As StreamWriter = New StreamWriter(outStream, System.Text.Encoding.UTF8)

        Dim serializer As XmlSerializer = New XmlSerializer(type)

        serializer.Serialize(writer, oggetto)

        ' The serialized text is read back as a string from position 0 and then re-encoded with a
        ' fresh UTF8Encoding, whose GetBytes adds no byte-order mark.
        outStream.Seek(0, SeekOrigin.Begin)
        Dim reader As StreamReader = New StreamReader(outStream)
        Dim buffer As String = reader.ReadToEnd

        Dim bwriteArray() As Byte = New Byte(buffer.Length - 1) {}
        Return (New UTF8Encoding).GetBytes(buffer)
    End Function

    Public Overridable Sub ObjectToXmlFile(ByVal type As Type, ByVal obj As Object, ByVal pathFinale As String)

        Dim serializer As New XmlSerializer(type)

        ' The file is created or overwritten, and Using closes it even if Serialize throws.
        Using writer As TextWriter = New StreamWriter(pathFinale)
            serializer.Serialize(writer, obj)
        End Using
    End Sub

    Public Overridable Function GetXmlDocFromStream(ByVal stream() As Byte) As XmlDocument
        'partendo da uno stream in ingresso, effettua la trasformazione in xmldoc
        Dim xmlDoc As New XmlDocument
        Dim enc As New ASCIIEncoding
        ' The bytes are decoded with Encoding.Default, the system code page on .NET Framework, not
        ' with UTF-8.
        xmlDoc.LoadXml(System.Text.Encoding.Default.GetString(stream))
        Return xmlDoc
    End Function

    Public Overridable Function GetUTF8ByteArray(ByVal s As String) As Byte()
        'ATTENZIONE : SE SI USA UTF8 CON STRINGHE STANDARD, LA FUNZIONE GETBYTES E L'AZIONE SUCCESSIVA RALLENTANO PARECCHIO
        Return System.Text.Encoding.UTF8.GetBytes(s)
    End Function

    ''' <summary>
    ''' Reads an XML file as text in the encoding its declaration names (UTF-8 when it names none) and returns that text
    ''' as UTF-8 bytes, the form ByteArrayToObject reads.
    ''' </summary>
    Public Overridable Function GetUTF8ByteArrayDaFileXml(ByVal pathXml As String) As Byte()
        Using rdrXml As New System.Xml.XmlTextReader(pathXml)
            ' Moving to the content makes the reader pass the XML declaration, so its Encoding
            ' reflects the declared encoding before the whole file is read again as text.
            rdrXml.MoveToContent()
            Return GetUTF8ByteArray(File.ReadAllText(pathXml, rdrXml.Encoding))
        End Using
    End Function

#End Region

#Region "Metodi relativi al BrowseForFolder"

    ''' <summary>
    ''' The dialog result is not checked, so the trimmed SelectedPath is returned whichever button
    ''' closed it. An empty string is returned only after an exception.
    ''' </summary>
    Public Overridable Function BrowseForFolder(ByVal strIntestazione As String) As String
        Dim myFolderbrowser As New NTSFolderBrowserDialog
        Dim strpercorso As String

        Try


            myFolderbrowser.ShowNewFolderButton = True
            myFolderbrowser.Description = strIntestazione

            myFolderbrowser.ShowDialog()

            strpercorso = myFolderbrowser.SelectedPath.Trim()
            Return (strpercorso)


        Catch ex As Exception
            GestException(ex)
            Return ("")
        End Try
    End Function

#End Region

#Region "Metodi relativi ai datatable"

    ''' <summary>
    ''' Returns one row per distinct combination of the key columns, keeping the first row of each
    ''' group in sort order. It returns Nothing for a missing or empty table, an empty key list or
    ''' any exception.
    ''' </summary>
    Public Overridable Function GetDistinctDataTable(ByVal dtOriginale As DataTable, ByVal listaCampiChiave As String()) As DataTable
        Dim dtReturn As DataTable = Nothing
        Dim strFiltro As String = ""
        Dim drOriginale As DataRow = Nothing
        Dim drPrecedente As DataRow = Nothing
        Dim bCampoDiversoPrecedente As Boolean = False

        Try


            If IsNothing(dtOriginale) = True OrElse
               dtOriginale.Rows.Count = 0 Then
                Return Nothing
            End If

            If listaCampiChiave.Length = 0 Then
                Return Nothing
            End If

            'Imposto la stringa filtro (in ordine)
            For i As Int32 = 0 To listaCampiChiave.Length - 1
                ' Builds a comma-separated sort expression. Example: keys {"A","B"} give "A,B".
                If strFiltro = "" Then
                    strFiltro &= listaCampiChiave(i)
                Else
                    strFiltro &= "," & listaCampiChiave(i)
                End If
            Next

            'E' obbligatorio ordinare il dt! E' possibile avere lo stesso valore di chiave anche NON consecutivo!
            Dim drArray() As DataRow = dtOriginale.Select(Nothing, strFiltro)
            For Each objRow As DataRow In drArray
                drOriginale = objRow

                If IsNothing(dtReturn) = True Then
                    dtReturn = New DataTable
                    dtReturn = dtOriginale.Clone
                End If

                If IsNothing(drPrecedente) = False Then
                    bCampoDiversoPrecedente = False
                    'Verifico se la riga è uguale alla precedente
                    For i As Int32 = 0 To listaCampiChiave.Length - 1
                        ' Two nulls count as equal, while a null against a non-null counts as
                        ' different, so null keys form their own group.
                        If drOriginale.IsNull(listaCampiChiave(i)) Or
                           drPrecedente.IsNull(listaCampiChiave(i)) Then
                            If drOriginale.IsNull(listaCampiChiave(i)) = True And
                               drPrecedente.IsNull(listaCampiChiave(i)) = True Then
                                'continua
                            Else
                                bCampoDiversoPrecedente = True
                                Exit For
                            End If
                        Else
                            If drOriginale(listaCampiChiave(i)) <> drPrecedente(listaCampiChiave(i)) Then
                                bCampoDiversoPrecedente = True
                                Exit For
                            End If
                        End If
                    Next
                End If

                If IsNothing(drPrecedente) OrElse
                   bCampoDiversoPrecedente = True Then
                    'la riga è la prima oppure è diversa dalla riga precedente. NON IMPORTO LE RIGHE CON CHIAVE UGUALE!
                    dtReturn.ImportRow(drOriginale)

                    ' drPrecedente advances only when a row is kept, so later duplicates are
                    ' compared with the first row of their group.
                    drPrecedente = drOriginale
                End If
            Next

            If IsNothing(dtReturn) = False AndAlso
               dtReturn.Rows.Count = 0 Then
                Return Nothing
            End If

            Return dtReturn

        Catch ex As Exception
            GestException(ex)
            Return Nothing
        End Try

    End Function

#End Region

#End Region

#Region "Metodi relativi a specifiche funzionalità"

    ''' <summary>
    ''' Three cases. When viewing with all leads requested, every lead of the customer is loaded and
    ''' codDest is ignored. When not viewing, or viewing a specific lead, the single lead for
    ''' customer and destination is added. When viewing with neither flag set, the list stays empty
    ''' and True is returned.
    ''' </summary>
    Public Overridable Function GetListaLeads(ByVal codditt As String, ByVal contoCli As Int32, ByVal codDest As Int32, ByVal bPerVisualizzazione As Boolean, ByVal bViewDocLeadSpecifico As Boolean, ByVal bViewDocAllLeadsCliente As Boolean, ByRef ltLeads As List(Of Int32)) As Boolean
        Dim lLead As Int32 = 0
        Try

            ltLeads = New List(Of Integer)

            ' The all-leads branch is checked first, so it wins when both view flags are True.
            If bPerVisualizzazione = True And bViewDocAllLeadsCliente = True Then

                If ocldHhBusF.ClientiFornitori_GetAllLeads(codditt, contoCli, ltLeads) = False Then
                    Return False
                End If

            ElseIf bPerVisualizzazione = False Or
                (bPerVisualizzazione = True And bViewDocLeadSpecifico = True) Then

                If ocldHhBusF.ClientiFornitori_GetLeadAssociato(codditt, contoCli, codDest, lLead) = False Then
                    Return False
                Else
                    ltLeads.Add(lLead)
                End If
            End If

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    Public Overridable Function GetLottiCodiceAlfanumerico(ByVal codditt As String, ByVal CodArticolo As String, ByVal CodLotto As Int32, ByRef CodiceAlfanumerico As String) As Boolean

        Try

            ' If the lookup throws, CodiceAlfanumerico keeps its input value and the function
            ' returns False.
            CodiceAlfanumerico = ocldHhBusF.Lotto_GetCodiceAlfanumerico(codditt, CodArticolo, CodLotto)
            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Case-insensitive comparison with stringToFind. Its signature fits Predicate(Of String), so
    ''' stringToFind must be set before this is used in a list search.
    ''' </summary>
    Public Overridable Function ValoreStringExists(ByVal s As String) As Boolean
        Return (String.Compare(s, stringToFind, True) = 0)
    End Function

    ''' <summary>
    ''' Returns True and leaves strInfoBarcode unchanged. Being Overridable, it lets a derived class
    ''' add to the string.
    ''' </summary>
    Public Overridable Function IntegraStringaBarcode(ByVal objEntity As CLE__BASN, ByRef strInfoBarcode As String) As Boolean
        Try

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    Public Overridable Function AggiornaDatabaseBusiness(ByRef lProgReleaseAzienda As Integer, ByRef lProgReleaseDll As Integer) As Boolean
        'Possibilità di aggiornare il database prima dell'effettuazione delle statiche
        Try

            ' The release counters are passed ByRef, so the update object can change the caller's
            ' values.
            Return ObjAggiornamentoDB.AggiornaDatabase(lProgReleaseAzienda, lProgReleaseDll)
            'True, se ha aggiornato;
            'False, se non ha aggiornato. [Bisogna comunque procedere con le abilitazioni e verificare se può entrare in BusNet]

        Catch ex As Exception
            GestException(ex)
        End Try

        ' Reached only after an exception, which the caller then sees as "not updated".
        Return False
    End Function

    Public Overridable Function VerificaVersioneDll(ByVal strNomeDll As String, ByVal strVersioneDll As String, ByRef strNuovaVersioneDll As String, ByRef bEseguiRiavvio As Boolean) As Boolean
        'Possibilità di aggiornare le dll prima dell'effettuazione delle statiche
        Try

            ' The new version and restart flag come from ObjAggiornamentoDB. After an exception
            ' they keep their input values and False is returned.
            Return ObjAggiornamentoDB.VerificaVersioneDll(strNomeDll, strVersioneDll, strNuovaVersioneDll, bEseguiRiavvio)

        Catch ex As Exception
            GestException(ex)
        End Try

        Return False
    End Function

#End Region
End Class
