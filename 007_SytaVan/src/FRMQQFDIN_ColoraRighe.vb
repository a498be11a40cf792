' Embeds a document-entry form inside this form, handles three toolbar actions, and colours grid
' rows by status or level. InizializzaGestioneDocumenti runs FRMVEBOLL into the new panel
' pnVeboll, places that panel in pnCorpoDDT and hides one of its buttons. ColoraRigheDDTgrvRighe
' reaches the embedded form through pnVeboll, so it has effect only after that initialisation has
' run. The colouring methods add StyleFormatCondition rules to a grid view each time they run, so
' calling one again adds more rules. Errors go to GestErr or GestError, and the functions then
' return the default False.
Imports DevExpress.XtraGrid

Partial Public Class FRMQQFDIN
    Inherits FRM__CHIL


#Region " Routine standard "


    ''' <summary>
    ''' Routine eseguita al click sul link per gli oggetti associati al documento
    ''' </summary>
    Public Overridable Sub tlbOggettiAssociati_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbOggettiAssociati.ItemClick
        Dim TIPO As String = ""
        ' oCle carries the dataset to the child. After the child returns, the ALLOLE table of the
        ' same dataset is inspected.
        Dim oCle As New CLE__CLDP

        Try

            oCle.ctlPar2 = dsFdi2

            ' Parameters are joined with "§": "APRI", "M", "0", the tm_tipork of the first header
            ' row, the document year, series, number and supplier code. For example, series A,
            ' number 15 and supplier 100 end with "§A§15§100". If dttET has no rows, Rows(0)
            ' throws and GestErr handles it.
            TIPO = "APRI§M§0§" & NTSCStr(oCleFdin.dttET.Rows(0)("tm_tipork")) & "§" & CStr(edDatDoc.TextData.Year) & "§" & edSerieDoc.Text & "§" & edNumero.Text & "§" & edForn.Text

            ' The change check below reads dsFdi2 after this call returns.
            oMenu.RunChild("BS__AOLE", "CLS__AOLE", "", DittaCorrente, "", "", oCle, TIPO, True, True)
            'controllo modifiche a tabelle
            If dsFdi2.Tables("ALLOLE").Select("", "", DataViewRowState.Added Or DataViewRowState.Deleted Or DataViewRowState.ModifiedCurrent).Length > 0 Then
                ' Any added, deleted or modified ALLOLE row sets the flag. No row state clears it
                ' here.
                oCleFdin.bHasChanges = True
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub


    ''' <summary>
    ''' Routine standard eseguita al click sul link 'Guida' 
    ''' </summary>
    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        Try
            ' Sends an F1 keystroke, so help opens through the normal key handling rather than a
            ' direct call.
            SendKeys.SendWait("{F1}")
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Routine standard eseguita al click sul link 'Esci' 
    ''' </summary>
    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try
            ' Close raises the form's usual closing events.
            Me.Close()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub


#End Region


#Region " Controlli da win "
#End Region

#Region " Routine "

    Public Overridable Function InizializzaGestioneDocumenti() As Boolean
        Dim Cle As New CLE__CLDP
        Dim iExit As Integer = 0
        Try
            ' A new panel is created on each call and fills its parent.
            pnVeboll = New NTSPanel
            pnVeboll.Name = "pnVeboll"
            pnVeboll.Dock = DockStyle.Fill


            ' Set before RunChild so the child receives it in Cle.
            Cle.bFlag1 = True
            ' pnVeboll is passed as the host, so the child form is placed inside that panel.
            oMenu.RunChild("SytaVan", "FRMVEBOLL", "", DittaCorrente, "", "BNVEBOLL", Cle, "", True, True, iExit, pnVeboll)
            ' The child is assumed to be the panel's first control. If none was added, Controls(0)
            ' throws, GestErr is called and the function returns False.
            Dim frm As FRM__CHIL = pnVeboll.Controls(0)

            frm.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
            ' Setting Sizable and then None leaves the embedded form with no border.
            frm.FormBorderStyle = Windows.Forms.FormBorderStyle.None

            ' Only now does the panel appear in the body area of this form.
            pnCorpoDDT.Controls.Add(pnVeboll)

            pnVeboll.Visible = True

            'DOCUMENTI PASSIVI EMESSI: NO GESTIONE DOCUMENTI ELETTRONICI: nascondo il bottone
            Dim server As New FRMVEBOLL
            'carica forma della gestione base
            server = pnVeboll.Controls(0)

            ' The button is searched for by name in the hosted form. If it is not found, the
            ' result is Nothing and hiding is skipped without an error.
            Dim oBottone As Object = Me.NTSFindControlByName(server, "tlbZoomFattElettrPass")
            If oBottone IsNot Nothing Then CType(oBottone, NTSBarButtonItem).Visible = False

            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' Colora le righe riconosciute (verdi) e non riconosciute (rosse)
    ''' </summary>
    Public Overridable Function ColoraRigheGgrvXmlDDT_Righe() As Boolean
        ' Rows whose xx_xml_stato_controllo_bf equals "V" turn green-yellow and rows equal to "R"
        ' turn orange-red. Any other value keeps the grid's default look.
        Try
            '1) righe riconosciute 
            Dim formatRule As New StyleFormatCondition
            formatRule.Appearance.BackColor = Color.GreenYellow
            formatRule.Appearance.BackColor2 = Color.GreenYellow
            formatRule.Appearance.Options.UseBackColor = True
            ' ApplyToRow paints the whole row, not only the status cell.
            formatRule.ApplyToRow = True
            ' HighPriority lets this appearance win over other row appearances, such as
            ' alternating or focused rows.
            formatRule.Appearance.Options.HighPriority = True
            formatRule.Appearance.Options.UseBackColor = True
            formatRule.Appearance.Options.UseForeColor = True
            formatRule.Column = grvXmlDDT_Righe.Columns("xx_xml_stato_controllo_bf")
            formatRule.Condition = FormatConditionEnum.Equal
            formatRule.Value1 = "V"
            grvXmlDDT_Righe.FormatConditions.AddRange(New StyleFormatCondition() {formatRule})
            ' The rule is attached to the view at once. Rules already on the view from earlier
            ' calls stay there.
            grvXmlDDT_Righe.FormatConditions.Add(formatRule)

            '2) righe NON riconosciute 
            Dim formatRuleRED As New StyleFormatCondition
            formatRuleRED.Appearance.BackColor = Color.OrangeRed
            formatRuleRED.Appearance.BackColor2 = Color.OrangeRed
            formatRuleRED.Appearance.Options.UseBackColor = True
            formatRuleRED.ApplyToRow = True
            formatRuleRED.Appearance.Options.HighPriority = True
            formatRuleRED.Appearance.Options.UseBackColor = True
            formatRuleRED.Appearance.Options.UseForeColor = True
            formatRuleRED.Column = grvXmlDDT_Righe.Columns("xx_xml_stato_controllo_bf")
            formatRuleRED.Condition = FormatConditionEnum.Equal
            ' Matching is by exact string: a row holding "R" turns orange-red, while "r" or "X"
            ' stays unpainted.
            formatRuleRED.Value1 = "R"
            grvXmlDDT_Righe.FormatConditions.AddRange(New StyleFormatCondition() {formatRuleRED})
            grvXmlDDT_Righe.FormatConditions.Add(formatRuleRED)

            Return True
        Catch ex As Exception
            ' The error is shown and written to the application's error log. The function then
            ' returns False.
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    Public Overridable Function ColoraRigheDDTgrvRighe() As Boolean
        Try
            ' With no embedded form yet, nothing is coloured and True is still returned.
            If pnVeboll Is Nothing Then
                Return True
            End If


            ' The hosted form is taken from pnVeboll.Controls(0), on the same first-control
            ' assumption used at initialisation.
            Dim server As New FRMVEBOLL
            'carica forma della gestione base
            server = pnVeboll.Controls(0)


            '1) righe riconosciute 
            Dim formatRule As New StyleFormatCondition
            formatRule.Appearance.BackColor = Color.GreenYellow
            formatRule.Appearance.BackColor2 = Color.GreenYellow
            formatRule.Appearance.Options.UseBackColor = True
            formatRule.ApplyToRow = True
            formatRule.Appearance.Options.HighPriority = True
            formatRule.Appearance.Options.UseBackColor = True
            formatRule.Appearance.Options.UseForeColor = True
            ' This targets xx_stato_controllo_bf on the embedded form's grvRighe, not the XML
            ' column of this form's grid.
            formatRule.Column = server.grvRighe.Columns("xx_stato_controllo_bf")
            formatRule.Condition = FormatConditionEnum.Equal
            formatRule.Value1 = "V"
            server.grvRighe.FormatConditions.AddRange(New StyleFormatCondition() {formatRule})
            server.grvRighe.FormatConditions.Add(formatRule)

            '2) righe NON riconosciute 
            Dim formatRuleRED As New StyleFormatCondition
            formatRuleRED.Appearance.BackColor = Color.OrangeRed
            formatRuleRED.Appearance.BackColor2 = Color.OrangeRed
            formatRuleRED.Appearance.Options.UseBackColor = True
            formatRuleRED.ApplyToRow = True
            formatRuleRED.Appearance.Options.HighPriority = True
            formatRuleRED.Appearance.Options.UseBackColor = True
            formatRuleRED.Appearance.Options.UseForeColor = True
            formatRuleRED.Column = server.grvRighe.Columns("xx_stato_controllo_bf")
            formatRuleRED.Condition = FormatConditionEnum.Equal
            formatRuleRED.Value1 = "R"
            server.grvRighe.FormatConditions.AddRange(New StyleFormatCondition() {formatRuleRED})
            ' Both rules use the same column, so a row can match at most one of them.
            server.grvRighe.FormatConditions.Add(formatRuleRED)

            Return True
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function


    ''' <summary>
    ''' Rows are coloured by xx_xml_joinlivel_bf: level 3 is light green and bold, while levels 1
    ''' and 2 are pale yellow and bold. A level-4 row, for example, keeps the default look.
    ''' </summary>
    Public Overridable Function ColoraRighegrvXmlDDT_Elenco() As Boolean
        Try
            '1) righe intestazione = 3
            Dim formatRule As New StyleFormatCondition
            ' RGB 144, 238, 144 is a light green, used for both gradient colours so the fill is
            ' uniform.
            formatRule.Appearance.BackColor = Color.FromArgb(144, 238, 144)
            formatRule.Appearance.BackColor2 = Color.FromArgb(144, 238, 144)
            formatRule.Appearance.FontStyleDelta = FontStyle.Bold
            formatRule.Appearance.Options.UseBackColor = True
            formatRule.ApplyToRow = True
            formatRule.Appearance.Options.HighPriority = True
            formatRule.Appearance.Options.UseBackColor = True
            formatRule.Appearance.Options.UseForeColor = True
            formatRule.Column = grvXmlDDT_Elenco.Columns("xx_xml_joinlivel_bf")
            formatRule.Condition = FormatConditionEnum.Equal
            ' Value1 is an integer, so the comparison works on the numeric column value.
            formatRule.Value1 = 3
            grvXmlDDT_Elenco.FormatConditions.AddRange(New StyleFormatCondition() {formatRule})
            grvXmlDDT_Elenco.FormatConditions.Add(formatRule)

            '2) righe principali = 1
            Dim formatRuleRiga As New StyleFormatCondition
            ' Levels 1 and 2 share the same yellow and bold style, so they look identical on
            ' screen.
            formatRuleRiga.Appearance.BackColor = Color.FromArgb(255, 255, 128)
            formatRuleRiga.Appearance.BackColor2 = Color.FromArgb(255, 255, 128)
            formatRuleRiga.Appearance.FontStyleDelta = FontStyle.Bold
            formatRuleRiga.Appearance.Options.UseBackColor = True
            formatRuleRiga.ApplyToRow = True
            formatRuleRiga.Appearance.Options.HighPriority = True
            formatRuleRiga.Appearance.Options.UseBackColor = True
            formatRuleRiga.Appearance.Options.UseForeColor = True
            formatRuleRiga.Column = grvXmlDDT_Elenco.Columns("xx_xml_joinlivel_bf")
            formatRuleRiga.Condition = FormatConditionEnum.Equal
            formatRuleRiga.Value1 = 1
            grvXmlDDT_Elenco.FormatConditions.AddRange(New StyleFormatCondition() {formatRuleRiga})
            grvXmlDDT_Elenco.FormatConditions.Add(formatRuleRiga)

            '3) righe testo = 2
            Dim formatRuleTesto As New StyleFormatCondition
            formatRuleTesto.Appearance.BackColor = Color.FromArgb(255, 255, 128)
            formatRuleTesto.Appearance.BackColor2 = Color.FromArgb(255, 255, 128)
            formatRuleTesto.Appearance.FontStyleDelta = FontStyle.Bold
            formatRuleTesto.Appearance.Options.UseBackColor = True
            formatRuleTesto.ApplyToRow = True
            formatRuleTesto.Appearance.Options.HighPriority = True
            formatRuleTesto.Appearance.Options.UseBackColor = True
            formatRuleTesto.Appearance.Options.UseForeColor = True
            formatRuleTesto.Column = grvXmlDDT_Elenco.Columns("xx_xml_joinlivel_bf")
            formatRuleTesto.Condition = FormatConditionEnum.Equal
            ' Level 2 gets its own rule even though its style matches level 1, so either can be
            ' changed separately.
            formatRuleTesto.Value1 = 2
            grvXmlDDT_Elenco.FormatConditions.AddRange(New StyleFormatCondition() {formatRuleTesto})
            grvXmlDDT_Elenco.FormatConditions.Add(formatRuleTesto)

            Return True
        Catch ex As Exception
            ' As in the other colouring methods, a failure is logged and the function returns
            ' False.
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

#End Region
End Class
