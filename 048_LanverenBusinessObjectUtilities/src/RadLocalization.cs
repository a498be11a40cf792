/*
 * Supplies Telerik localization providers for RadGridView and RadDock that choose their texts by
 * ClsFramework.CodiceLingua, plus a ToTitleCase string extension. Each provider override first
 * asks RadLocalizationGeneric and falls back to the base provider's text when it gets null.
 * RadLocalizationGeneric keeps the tables as nested switches: the outer switch on the language
 * code, the inner one on the Telerik string id. Code 1 yields the Italian texts and code 3 the
 * German ones, while any other code, or an id not listed, yields null so the library's default
 * text appears. The language code is read on every lookup, so a change affects every string
 * requested afterwards.
 */
using System.Globalization;
using Telerik.WinControls;
using Telerik.WinControls.UI.Localization;
using Lanveren.BusinessObject.GestoreFramework;

namespace Lanveren.BusinessObject.Utilities
{
    /// <summary>
    /// Holds the extension method below so that it can be called as input.ToTitleCase() on any
    /// string.
    /// </summary>
    public static class StringExtensions
    {
        public static string ToTitleCase(this string input)
        {
            // The input is lowercased first because TextInfo.ToTitleCase leaves words written
            // entirely in capitals untouched. Example: "ORDINE CLIENTE" becomes "ordine cliente"
            // and then "Ordine Cliente". Both steps use the current culture, and a null input
            // throws NullReferenceException.
            return CultureInfo.CurrentCulture.TextInfo.ToTitleCase(input.ToLower());
        }
    }

    #region RadGridLocalizazation

    /// <summary>
    /// Grid localization provider whose texts come from
    /// RadLocalizationGeneric.GetRadGridLocalizedString.
    /// </summary>
    public class RadGridLocalization : RadGridLocalizationProvider
    {
        /// <summary>
        /// Restituisce la stringa localizzata.
        /// </summary>
        /// <param name="id">Id stringa</param>
        /// <returns>stringa localizzata</returns>
        public override string GetLocalizedString(string id)
        {
            // The null-coalescing operator is what makes fallback work: any id the table does not
            // translate, or any unsupported language code, gets the base provider's text.
            return RadLocalizationGeneric.GetRadGridLocalizedString(id) ?? base.GetLocalizedString(id);
        }
    }
    #endregion

    #region RadDockLocalizazation

    /// <summary>
    /// Dock localization provider whose texts come from
    /// RadLocalizationGeneric.GetRadDockLocalizedString.
    /// </summary>
    public class RadDockLocalization : RadDockLocalizationProvider
    {
        /// <summary>
        /// Restituisce la stringa localizzata.
        /// </summary>
        /// <param name="id">Id stringa</param>
        /// <returns>stringa localizzata</returns>
        public override string GetLocalizedString(string id)
        {
            // As with the grid provider, a null from the table falls back to the base provider's
            // text.
            return RadLocalizationGeneric.GetRadDockLocalizedString(id) ?? base.GetLocalizedString(id);
        }
    }
    #endregion

    #region RadLocalizationGeneric

    /// <summary>
    /// Without an access modifier this top-level class is internal, so only code in this assembly,
    /// such as the two providers above, can call its lookups.
    /// </summary>
    static class RadLocalizationGeneric
    {
        #region RadGridLocalizzazation

        /// <summary>
        /// Returns the grid text for an id in the current language, or null when there is none. Ids
        /// are matched exactly and case-sensitively, so an id differing only in letter case is not
        /// translated.
        /// </summary>
        internal static string GetRadGridLocalizedString(string id)
        {
            // The language code is read on each call instead of once, so every lookup reflects the
            // current setting.
            switch (ClsFramework.CodiceLingua)
            {
                case 1:
                    // Italian table. Ids that have no case here leave the inner switch, reach the
                    // break and end in a null return.
                    switch (id)
                    {
                        //Filters Functions
                        case "FilterFunctionsBetween":
                            // Entries for the filter operators that the grid offers in its
                            // filtering row and menus.
                            return "Compreso tra";
                        case "FilterFunctionContains":
                            return "Contiene";
                        case "FilterFunctionDoesNotContain":
                            return "Non contiente";
                        case "FilterFunctionEndsWith":
                            return "Termina per";
                        case "FilterFunctionEqualTo":
                            return "Uguale a";
                        case "FilterFunctionGreaterThan":
                            return "Superiore a";
                        case "FilterFunctionGreaterThanOrEqualTo":
                            return "Superiore o uguale a";
                        case "FilterFunctionIsEmpty":
                            return "E' vuoto";
                        case "FilterFunctionIsNull":
                            return "E' nullo";
                        case "FilterFunctionLessThan":
                            return "Inferiore a";
                        case "FilterFunctionLessThanOrEqualTo":
                            return "Inferiore o uguale a";
                        case "FilterFunctionNoFilter":
                            return "Nessun filtro";
                        case "FilterFunctionNotBetween":
                            return "Non compreso tra";
                        case "FilterFunctionNotEqualTo":
                            return "Differente da";
                        case "FilterFunctionNotIsEmpty":
                            return "Non è vuoto";
                        case "FilterFunctionNotIsNull":
                            return "Non è nullo";
                        case "FilterFunctionStartsWith":
                            return "Inizia per";
                        case "FilterFunctionsCustom":
                            return "Filtro personalizzato";

                        //Custom Filter Dialog
                        case "CustomFilterMenuItem":
                            // Captions and button texts of the custom filter dialog.
                            return "Menu Filtro personalizzato";
                        case "CustomFilterDialogCaption":
                            return "Filtro personalizzato";
                        case "CustomFilterDialogLabel":
                            return "Mostra le righe in cui";
                        case "CustomFilterDialogRbAnd":
                            return "e";
                        case "CustomFilterDialogRbOr":
                            return "o";
                        case "CustomFilterDialogBtnOk":
                            return "OK";
                        case "CustomFilterDialogBtnCancel":
                            return "Annullare";

                        //Menu Operations
                        case "DeleteRowMenuItem":
                            // Texts of the column and row context-menu commands.
                            return "Elimina riga";
                        case "SortAscendingMenuItem":
                            return "Ordina (ordine crescente)";
                        case "SortDescendingMenuItem":
                            return "Ordina (ordine descrescente)";
                        case "ClearSortingMenuItem":
                            return "Annulla ordinamento";
                        case "ConditionalFormattingMenuItem":
                            return "Formattazione condizionale";
                        case "GroupByThisColumnMenuItem":
                            return "Raggruppa colonne";
                        case "UngroupThisColumn":
                            return "Rimuovi raggruppamento";
                        case "ColumnChooserMenuItem":
                            return "Lista colonne";
                        case "HideMenuItem":
                            return "Nascondi colonna";
                        case "UnpinMenuItem":
                            return "Nascondi automaticamente";
                        case "PinMenuItem":
                            return "Blocca";
                        case "BestFitMenuItem":
                            return "Aggiusta la dimensione della colonna";
                        case "PasteMenuItem":
                            return "Incollare";
                        case "EditMenuItem":
                            return "Modifica";
                        case "CopyMenuItem":
                            return "Copiare";

                        //Other
                        case "AddNewRowString":
                            // Text shown in the row used to add a new record.
                            return "Fare clic per aggiungere una nuova linea";

                        //ConditionalFormattingForm
                        case "ConditionalFormattingCaption":
                            // Labels, group titles and buttons of the conditional formatting form.
                            return "Formattazione condizionale";
                        case "ConditionalFormattingLblColumn":
                            return "Colonna:";
                        case "ConditionalFormattingLblName":
                            return "Nome:";
                        case "ConditionalFormattingLblType":
                            return "Tipo:";
                        case "ConditionalFormattingLblValue1":
                            return "Valore 1:";
                        case "ConditionalFormattingLblValue2":
                            return "Valore 2:";
                        case "ConditionalFormattingGrpConditions":
                            return "Condizioni";
                        case "ConditionalFormattingGrpProperties":
                            return "Proprietà";
                        case "ConditionalFormattingChkApplyToRow":
                            return "Applicare alle linee esistenti";
                        case "ConditionalFormattingBtnAdd":
                            return "Aggiungi";
                        case "ConditionalFormattingBtnRemove":
                            return "Rimuovi";
                        case "ConditionalFormattingBtnOK":
                            return "OK";
                        case "ConditionalFormattingBtnCancel":
                            return "Annullare";
                        case "ConditionalFormattingBtnApply":
                            return "Applicare";

                        //ColumnChooserForm
                        case "ColumnChooserFormCaption":
                            // In the column chooser message, the "\n" sequences split the text
                            // onto three separate lines.
                            return "Colonne nascoste";
                        case "ColumnChooserFormMessage":
                            return "Aggiungere una colonna qui\nper nasconderla\ntemporaneamente dalla vista";

                        //GroupingPanel
                        case "GroupingPanelDefaultMessage":
                            // Hint shown in the empty grouping panel above the grid.
                            return "Trascinare qui una colonna per eseguire il raggruppamento";

                        //Menu4
                        case "ClearValueMenuItem":
                            return "Elimina valore";

                        // Conditional formatting rule wizard
                        case "contains [Value1]":
                            // Here the ids are the English wording of the formatting rule
                            // descriptions themselves, including the bracketed tokens. Each
                            // translation keeps the brackets and translates only the words, so the
                            // match depends on the exact English text used as the id.
                            return "Contiene [Valore1]";
                        case "does not contain [Value1]":
                            return "Non contiente [Valore1]";
                        case "ends with [Value1]":
                            return "Termina per [Valore1]";
                        case "equals to [Value1]":
                            return "Uguale a [Valore1]";
                        case "is between [Value1] and [Value2]":
                            return "Compreso tra [Valore1] e [Valore2]";
                        case "is greater than [Value1]":
                            return "Superiore a [Valore1]";
                        case "is greater than or equal [Value1]":
                            return "Superiore o uguale a [Valore1]";
                        case "is less than [Value1]":
                            return "Inferiore a [Valore1]";
                        case "is less than or equal to [Value1]":
                            return "Inferiore o uguale a [Valore1]";
                        case "is not between [Value1] and [Value1]":
                            return "Non compreso tra [Valore1] et [Valore2]";
                        case "is not equal to [Value1]":
                            return "Diverso da [Valore1]";
                        case "starts with [Value1]":
                            return "Iniza per [Valore1]";
                        case "Rule applies on:":
                            return "La regola si applica ai campi:";
                        case "[Choose one]":
                            // Placeholder text shown before a rule type is chosen.
                            return "[Scegliere un tipo]";

                        //Other
                        case "NoDataText":
                            // Text the grid shows when there are no rows to display.
                            return "Nessun dato da visualizzare";
                    }
                    // Reached only when the Italian switch has no case for the id; execution then
                    // leaves the outer switch and returns null.
                    break;
                case 3:
                    // German table. It covers the same set of ids as the Italian one but lists
                    // them in a different order, which has no effect on how a switch on strings
                    // matches.
                    switch (id)
                    {
                        //Other
                        case "AddNewRowString":
                            // This add-new-row text is the entry that opens the German table.
                            return "Klicken Sie hier, um eine neue Zeile einzufügen.";
                        case "BestFitMenuItem":
                            return "Optimale Spaltenbreite";
                        case "ClearSortingMenuItem":
                            return "Sortierung entfernen";
                        case "ClearValueMenuItem":
                            return "Wert löschen";

                        //ColumnChooserForm
                        case "ColumnChooserFormCaption":
                            return "Spaltenauswahl";
                        case "ColumnChooserFormMessage":
                            // As in the Italian column chooser message, "\n" breaks the text into
                            // three lines.
                            return "Um eine Spalte auszublenden,\nverschieben Sie diese von der Tabelle\nin dieses Fenster";
                        case "ColumnChooserMenuItem":
                            return "Spalte einblenden";

                        //ConditionalFormattingForm
                        case "ConditionalFormattingBtnAdd":
                            return "Neue Regel";
                        case "ConditionalFormattingBtnApply":
                            return "Anwenden";
                        case "ConditionalFormattingBtnCancel":
                            return "Abbrechen";
                        case "ConditionalFormattingBtnOK":
                            return "Bestätigen";
                        // This rule-wizard placeholder sits among the conditional formatting form
                        // entries, but the lookup is by id, so its position does not matter.
                        case "[Choose one]":
                            return "[Wähle aus]";
                        case "ConditionalFormattingBtnRemove":
                            return "Entferne Regel";
                        case "ConditionalFormattingCaption":
                            return "Editor für die bedingte Formatierung";
                        case "ConditionalFormattingChkApplyToRow":
                            return "Regel auf ganze Zeile anwenden";

                        // Conditional formatting rule wizard
                        case "contains [Value1]":
                            // The rule-wizard ids are again the English phrases; the German texts
                            // keep the bracketed tokens and translate only the words around them.
                            return "Enthält [Wert1]";
                        case "does not contain [Value1]":
                            return "Enthält nicht [Wert1]";
                        case "ends with [Value1]":
                            return "Endet mit [Wert1]";
                        case "equals to [Value1]":
                            return "Ist gleich [Wert1]";
                        // The group titles of the conditional formatting form are listed among the
                        // rule-wizard entries, with no effect on matching.
                        case "ConditionalFormattingGrpConditions":
                            return "Regeln";
                        case "ConditionalFormattingGrpProperties":
                            return "Eigenschaften der Regel";
                        case "is between [Value1] and [Value2]":
                            return "Ist zwischen [Wert1] und [Wert2]";
                        case "is greater than [Value1]":
                            return "Ist größer als [Wert1]";
                        case "is greater than or equal [Value1]":
                            return "Ist größer oder gleich [Wert1]";
                        case "is less than [Value1]":
                            return "Ist kleiner [Wert1]";
                        case "is less than or equal to [Value1]":
                            return "Ist kleiner oder gleich [Wert1]";
                        case "is not between [Value1] and [Value1]":
                            return "Ist nicht zwischen [Wert1] und [Wert2]";
                        case "is not equal to [Value1]":
                            return "Ist nicht gleich [Wert1]";
                        case "ConditionalFormattingLblColumn":
                            // Field labels of the conditional formatting form.
                            return "Formatiere nur Zellen mit";
                        case "ConditionalFormattingLblName":
                            return "Regelname:";
                        case "ConditionalFormattingLblType":
                            return "Zellenwert:";
                        case "ConditionalFormattingLblValue1":
                            return "Wert1:";
                        case "ConditionalFormattingLblValue2":
                            return "Wert2:";
                        case "ConditionalFormattingMenuItem":
                            return "Bedingte Formatierung";
                        case "Rule applies on:":
                            return "Regel anwenden auf:";
                        case "starts with [Value1]":
                            return "Beginnt mit [Wert1]";

                        //Menu Operations
                        case "CopyMenuItem":
                            // Copy command of the context menu.
                            return "Kopieren";

                        //Custom Filter Dialog
                        case "CustomFilterDialogBtnCancel":
                            // Captions and buttons of the custom filter dialog.
                            return "Abbrechen";
                        case "CustomFilterDialogBtnOk":
                            return "Bestätigen";
                        case "CustomFilterDialogCaption":
                            return "Dialog für das benutzerdefinierte Filtern";
                        case "CustomFilterDialogLabel":
                            return "Zeige Zeilen für die gilt:";
                        case "CustomFilterDialogRbAnd":
                            return "Und";
                        case "CustomFilterDialogRbOr":
                            return "Oder";
                        case "CustomFilterMenuItem":
                            return "Benutzerdefinierter Filter";

                        //Menu Operations
                        case "DeleteRowMenuItem":
                            // Row and edit commands of the context menu, followed by the filter
                            // operators.
                            return "Zeile löschen";
                        case "EditMenuItem":
                            return "Bearbeiten";
                        case "FilterFunctionsBetween":
                            // Unlike the Italian texts, most German filter operator texts end with
                            // an ellipsis.
                            return "Zwischen...";
                        case "FilterFunctionContains":
                            return "Enthält...";
                        case "FilterFunctionsCustom":
                            return "Benutzerdefinierter Filter";
                        case "FilterFunctionDoesNotContain":
                            return "Enthält nicht...";
                        case "FilterFunctionEndsWith":
                            return "Endet mit...";
                        case "FilterFunctionEqualTo":
                            return "Ist gleich...";
                        case "FilterFunctionGreaterThan":
                            return "Größer als...";
                        case "FilterFunctionGreaterThanOrEqualTo":
                            return "Größer oder gleich...";
                        case "FilterFunctionIsEmpty":
                            return "Ist leer...";
                        case "FilterFunctionIsNull":
                            return "Ist null...";
                        case "FilterFunctionLessThan":
                            return "Kleiner als...";
                        case "FilterFunctionLessThanOrEqualTo":
                            return "Kleiner oder gleich...";
                        case "FilterFunctionNoFilter":
                            return "Kein Filter";
                        case "FilterFunctionNotBetween":
                            return "Nicht zwischen...";
                        case "FilterFunctionNotEqualTo":
                            return "Ist nicht gleich...";
                        case "FilterFunctionNotIsEmpty":
                            return "Ist nicht leer...";
                        case "FilterFunctionNotIsNull":
                            return "Ist nicht null...";
                        case "FilterFunctionStartsWith":
                            return "Beginnt mit...";
                        case "GroupByThisColumnMenuItem":
                            return "Nach dieser Spalte gruppieren";

                        //GroupingPanel
                        case "GroupingPanelDefaultMessage":
                            // Hint shown in the empty grouping panel.
                            return "Ziehen Sie eine Spalte hierhin, um nach dieser Spalte zu gruppieren";
                        case "HideMenuItem":
                            return "Spalte ausblenden";

                        //Other
                        case "NoDataText":
                            // Text shown when the grid has no rows, followed by the remaining
                            // column context-menu commands.
                            return "Keine Daten vorhanden";
                        case "PasteMenuItem":
                            return "Einfügen";
                        case "PinMenuItem":
                            return "Spalte fixieren";
                        case "SortAscendingMenuItem":
                            return "Sortieren in aufsteigender Reihenfolge";
                        case "SortDescendingMenuItem":
                            return "Sortieren in absteigender Reihenfolge";
                        case "UngroupThisColumn":
                            return "Gruppierung entfernen";
                        case "UnpinMenuItem":
                            return "Fixierung aufheben";
                    }
                    // Reached when the German switch has no case for the id, so execution
                    // continues to the null return below.
                    break;
            }
            // Null is the single "not translated" signal: RadGridLocalization turns it into the
            // base provider's text.
            return null;
        }
        #endregion

        #region RadDockLocalizazation

        /// <summary>
        /// Returns the RadDock context-menu text for an id in the current language, or null. It
        /// follows the same code-then-id lookup as the grid table.
        /// </summary>
        internal static string GetRadDockLocalizedString(string id)
        {
            // As in the grid lookup, the language code is read each time this method runs.
            switch (ClsFramework.CodiceLingua)
            {
                case 1:
                    // Italian texts for the commands of the dock window and tab context menus.
                    switch (id)
                    {
                        case "ContextMenuAutoHide":
                            return "Nascondi automaticamente";

                        case "ContextMenuCancel":
                            return "Annulla";

                        case "ContextMenuClose":
                            return "Chiudi";

                        case "ContextMenuCloseAll":
                            return "Chiudi tutto";

                        case "ContextMenuCloseAllButThis":
                            return "Chiudi tutti tranne questo";

                        case "ContextMenuDockable":
                            return "Ancorabile";

                        case "ContextMenuFloating":
                            return "Flottante";

                        case "ContextMenuHide":
                            return "Nascondi";

                        case "ContextMenuMoveToNextTabGroup":
                            // Entries for moving a document between tab groups and for creating
                            // new horizontal or vertical groups.
                            return "Passa alla scheda successiva";

                        case "ContextMenuMoveToPreviousTabGroup":
                            return "Passa alla scheda precedente";

                        case "ContextMenuNewHorizontalTabGroup":
                            return "Nuovo gruppo orizzontale";

                        case "ContextMenuNewVerticalTabGroup":
                            return "Nuovo gruppo verticale";

                        case "ContextMenuTabbedDocument":
                            return "Metti il documento nella scheda";
                    }
                    // An id not present in the Italian dock table falls through to the null
                    // return.
                    break;
                case 3:
                    // German texts for the same thirteen dock ids as the Italian table.
                    switch (id)
                    {
                        case "ContextMenuAutoHide":
                            return "Automatisch im Hintergrund";

                        case "ContextMenuCancel":
                            return "Abbrechen";

                        case "ContextMenuClose":
                            return "Schließen";

                        case "ContextMenuCloseAll":
                            return "Alle schließen";

                        case "ContextMenuCloseAllButThis":
                            return "Alle außer diesem schließen";

                        case "ContextMenuDockable":
                            return "Andockbar";

                        case "ContextMenuFloating":
                            return "Unverankert";

                        case "ContextMenuHide":
                            return "Ausblenden";

                        case "ContextMenuMoveToNextTabGroup":
                            // German entries for moving documents between tab groups and for
                            // creating new groups.
                            return "In nächste Registerkartengruppe verschieben";

                        case "ContextMenuMoveToPreviousTabGroup":
                            return "In vorherige Registerkartengruppe verschieben";

                        case "ContextMenuNewHorizontalTabGroup":
                            return "Neue horizontale Registerkartengruppe";

                        case "ContextMenuNewVerticalTabGroup":
                            return "Neue vertikale Registerkartengruppe";

                        case "ContextMenuTabbedDocument":
                            return "Dokument im Registerkartenformat";
                    }
                    // An id not present in the German dock table also ends in the null return.
                    break;

                // Language codes other than 1 and 3 translate nothing, so RadDock shows its
                // default texts.
                default:
                    {
                        break;
                    }
            }
            // Null lets RadDockLocalization fall back to the base provider.
            return null;
        }
        #endregion
    }
    #endregion
}
