' Runs the integration check through oCleCkin.CKIN_CheckIntegrazione and shows its results on the
' form. The results come back in five groups: bus assemblies, bf assemblies, missing assemblies,
' integration messages and enabled modules. Each group has a list, a flag and a summary text,
' which fill one list box, colour its frame and set its Tag. The outer fmDLL frame then gets a
' pass/fail title, Tag and colour. CKIN_TAG is a small holder for an outcome string and a document
' string.
Option Strict Off
Option Explicit On

Imports DevExpress.XtraEditors

Partial Public Class FRMQQCKIN
    Inherits FRM__CHIL

    '
    '
    '---------------------------------------------------------------------------------------------
    Public Overridable Function Check_Integrazione() As Boolean
        Dim Checked As Boolean = True
        ' Title is read from the frame's current text, and the pass/fail suffix is added to
        ' whatever text is there at call time.
        Dim Title As String = Me.fmDLL.Text
        Dim lstAssemblyBus As New List(Of String)
        ' Each triple of list, flag and text is passed to CKIN_CheckIntegrazione and afterwards
        ' drives one frame: the list fills the list box, the flag picks the colour and the text
        ' becomes the Tag.
        Dim bAppBUS_OkExists As Boolean = False
        Dim AssemblyInBUS As String = ""
        '
        Dim lstAssemblyBf As New List(Of String)
        Dim bAppBf_OkExists As Boolean = False
        Dim AssemblyInBF As String = ""
        '
        Dim lstAssemblyMissing As New List(Of String)
        Dim bAssembly_Missing As Boolean = False
        Dim AssemblyMissing As String = ""
        '
        Dim lstMsgIntegrazione As New List(Of String)
        Dim bMsgIntegrazione As Boolean = False
        Dim MsgIntegrazione As String = ""
        '
        Dim lstModuliAbilitati As New List(Of String)
        Dim bModuliAbilitati As Boolean = False
        Dim ModuliAbilitati As String = ""
        '
        Dim sMSG As String = ""
        '
        'Pulisco gli oggetti
        Me.lsAssemblyBus.Items.Clear()
        ' Only the list boxes are cleared here, so a failed check leaves them empty. The
        ' sub-frames' Tag and colour are not reset and keep whatever an earlier run set.
        Me.lsAssemblyBf.Items.Clear()
        Me.lsAssemblyMissing.Items.Clear()
        Me.lsMsgIntegrazione.Items.Clear()
        Me.lsModuliAbilitati.Items.Clear()
        Try
            ' When the call returns False, none of the five frames is updated and only the outer
            ' frame is marked as failed.
            If Not oCleCkin.CKIN_CheckIntegrazione(lstAssemblyBus, bAppBUS_OkExists, AssemblyInBUS, _
                                       lstAssemblyBf, bAppBf_OkExists, AssemblyInBF, _
                                       lstAssemblyMissing, bAssembly_Missing, AssemblyMissing, _
                                       lstMsgIntegrazione, bMsgIntegrazione, MsgIntegrazione, _
                                       lstModuliAbilitati, bModuliAbilitati, ModuliAbilitati, sMSG) Then
                'Ko
                Checked = False
            Else
                'Ok
                'BUS ---------------------------------------------------------------
                Me.fmAssemblyBus.Tag = AssemblyInBUS
                ' A True flag gives the light Ok colour and False gives the light Ko colour. The
                ' same pattern repeats for all five frames.
                If bAppBUS_OkExists Then
                    Me.fmAssemblyBus.LookAndFeel.SkinMaskColor = CKIN_Color_Ok_Light
                Else
                    Me.fmAssemblyBus.LookAndFeel.SkinMaskColor = CKIN_Color_Ko_Light
                End If
                ' Entries are added in the order the list holds them, with no sorting or
                ' de-duplication.
                For Each sAssembly As String In lstAssemblyBus
                    Me.lsAssemblyBus.Items.Add(sAssembly)
                Next
                'BFLOW ---------------------------------------------------------------
                Me.fmAssemblyBf.Tag = AssemblyInBF
                If bAppBf_OkExists Then
                    Me.fmAssemblyBf.LookAndFeel.SkinMaskColor = CKIN_Color_Ok_Light
                Else
                    Me.fmAssemblyBf.LookAndFeel.SkinMaskColor = CKIN_Color_Ko_Light
                End If
                For Each sAssembly As String In lstAssemblyBf
                    Me.lsAssemblyBf.Items.Add(sAssembly)
                Next
                'MISSING ---------------------------------------------------------------
                Me.fmAssemblyMissing.Tag = AssemblyMissing
                ' As with the other frames, a True flag here selects the Ok colour.
                If bAssembly_Missing Then
                    Me.fmAssemblyMissing.LookAndFeel.SkinMaskColor = CKIN_Color_Ok_Light
                Else
                    Me.fmAssemblyMissing.LookAndFeel.SkinMaskColor = CKIN_Color_Ko_Light
                End If
                For Each sAssembly As String In lstAssemblyMissing
                    Me.lsAssemblyMissing.Items.Add(sAssembly)
                Next
                'MESSAGGI INTEGRAZIONE ---------------------------------------------------------------
                Me.fmMsgIntegrazione.Tag = MsgIntegrazione
                If bMsgIntegrazione Then
                    Me.fmMsgIntegrazione.LookAndFeel.SkinMaskColor = CKIN_Color_Ok_Light
                Else
                    Me.fmMsgIntegrazione.LookAndFeel.SkinMaskColor = CKIN_Color_Ko_Light
                End If
                For Each sMessage As String In lstMsgIntegrazione
                    Me.lsMsgIntegrazione.Items.Add(sMessage)
                Next
                'MODULI ABILITATI ---------------------------------------------------------------
                Me.fmModuliAbilitati.Tag = ModuliAbilitati
                If bModuliAbilitati Then
                    Me.fmModuliAbilitati.LookAndFeel.SkinMaskColor = CKIN_Color_Ok_Light
                Else
                    Me.fmModuliAbilitati.LookAndFeel.SkinMaskColor = CKIN_Color_Ko_Light
                End If
                For Each sModulo As String In lstModuliAbilitati
                    Me.lsModuliAbilitati.Items.Add(sModulo)
                Next

            End If
            '
            If Checked Then
                ' On success the outer frame uses the dark Ok colour, unlike the light shades on
                ' the sub-frames, and its Tag is the plain string "Check OK".
                Me.fmDLL.Text = Title & " - Controllo superato"
                Me.fmDLL.Tag = "Check OK"
                Me.fmDLL.LookAndFeel.SkinMaskColor = CKIN_Color_Ok_Dark
            Else
                Me.fmDLL.Text = Title & " - Controllo non superato"
                Me.fmDLL.Tag = "Check KO"
                Me.fmDLL.LookAndFeel.SkinMaskColor = CKIN_Color_Ko_Dark
            End If
            ' The return value is set only here, after all the form updates have been done.
            Check_Integrazione = Checked

        Catch ex As Exception
            ' GestErr receives the exception and the form, and the function falls through
            ' returning False.
            GestErr(ex, Me)
        End Try

    End Function


End Class

''' <summary>
''' Both properties start as empty strings, so they are never Nothing unless a caller assigns it.
''' </summary>
Public Class CKIN_TAG
    Public Property CkEsito As String = ""
    Public Property CkDoc As String = ""
End Class
