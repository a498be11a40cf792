' Fills eight payment-type combo boxes on this form with one fixed list of six code/label pairs.
' CaricaCombo builds the list as an in-memory table keyed by integer codes 0 to 5 and binds it to
' every combo.
Partial Public Class FRMQQFDIN
    Inherits FRM__CHIL

#Region " DEFINIZIONI "

#End Region

#Region " METODI "

    ''' <summary>
    ''' Overridable, so a derived form can supply a different list. The combos must already exist
    ''' when it runs.
    ''' </summary>
    Public Overridable Sub CaricaCombo()
        Dim TB As New DataTable
        Try
            ' An Int32 "cod" column makes each combo's SelectedValue an integer, so choosing
            ' "Contanti" yields 4.
            TB.Columns.Add("cod", GetType(System.Int32))
            TB.Columns.Add("val", GetType(System.String))

            ' Code 0 gives each combo a "none" choice.
            TB.Rows.Add(New Object() {0, "(Nessuno)"})
            TB.Rows.Add(New Object() {1, "Tratta"})
            TB.Rows.Add(New Object() {2, "R.B. o RIBA"})
            TB.Rows.Add(New Object() {3, "Rim.Diretta"})
            TB.Rows.Add(New Object() {4, "Contanti"})
            TB.Rows.Add(New Object() {5, "Accr.Bancario"})
            ' Marks the hard-coded rows as unchanged, so they do not count as pending additions.
            TB.AcceptChanges()

            ' All eight combos show this one DataTable instance, each through its own view so the
            ' selections stay independent, and any change to its rows appears in every combo.
            cbTm_tippaga_1.DataSource = TB
            cbTm_tippaga_1.ValueMember = "cod"
            cbTm_tippaga_1.DisplayMember = "val"

            cbTm_tippaga_2.DataSource = New DataView(TB)
            cbTm_tippaga_2.ValueMember = "cod"
            cbTm_tippaga_2.DisplayMember = "val"

            cbTm_tippaga_3.DataSource = New DataView(TB)
            cbTm_tippaga_3.ValueMember = "cod"
            cbTm_tippaga_3.DisplayMember = "val"

            cbTm_tippaga_4.DataSource = New DataView(TB)
            cbTm_tippaga_4.ValueMember = "cod"
            cbTm_tippaga_4.DisplayMember = "val"

            cbTm_tippaga_5.DataSource = New DataView(TB)
            cbTm_tippaga_5.ValueMember = "cod"
            cbTm_tippaga_5.DisplayMember = "val"

            cbTm_tippaga_6.DataSource = New DataView(TB)
            cbTm_tippaga_6.ValueMember = "cod"
            cbTm_tippaga_6.DisplayMember = "val"

            cbTm_tippaga_7.DataSource = New DataView(TB)
            cbTm_tippaga_7.ValueMember = "cod"
            cbTm_tippaga_7.DisplayMember = "val"

            cbTm_tippaga_8.DataSource = New DataView(TB)
            cbTm_tippaga_8.ValueMember = "cod"
            cbTm_tippaga_8.DisplayMember = "val"

        Catch ex As Exception
            ' Combos bound before a failure keep their list, and later ones stay unbound.
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

#End Region

End Class
