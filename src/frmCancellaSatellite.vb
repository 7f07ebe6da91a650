' Lists each distinct satellite name and position taken from the non-IPTV general channel list as
' a checkable item. After a confirmation dialog, the checked satellites are removed from the
' satellite, favourites and general channel lists. Each item's text carries the formatted position
' and the name, and its image key carries the raw position; deletion rebuilds the satellite's
' identity from both. The form's Tag becomes "ON" after a confirmed deletion and "OFF" when it is
' closed through the close button.
Imports Microsoft.Win32

Public Class frmCancellaSatellite
    Dim regKey As RegistryKey = Registry.CurrentUser.OpenSubKey("eSettings+", True)

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim NomeSatelliteCorrente As String = ""
        Me.lvSatelliti.Items.Clear()

        Dim querySat = From tbapp In tb_ListaCanaliGenerali
                       Where tbapp.IPTV = False
                       Select tbapp.NomeSatellite, tbapp.satPos Distinct
        For Each sat In querySat
            ' The text is "label - name" and the image key is the position as a string;
            ' CancellaSatellite depends on both.
            Me.lvSatelliti.Items.Add(Me.displayPosSat(sat.satPos) & " - " & sat.NomeSatellite, sat.satPos.ToString)
        Next
        Me.lvSatelliti.CheckBoxes = True
    End Sub

    Public Function displayPosSat(pos As Int32) As String

        If pos = 8888 Then
            displayPosSat = "DVB-T"
            Exit Function
        End If

        If pos = 7777 Then
            displayPosSat = "CABLE"
            Exit Function
        End If

        ' Positions are in tenths of a degree, with negative values meaning west: -50 gives "5 W"
        ' and 192 gives "19.2 E".
        If pos < 0 Then
            displayPosSat = ((pos / -10)).ToString & " W"
        Else
            displayPosSat = ((pos / 10)).ToString & " E"
        End If
    End Function

    Private Sub btSalva_Click(sender As Object, e As EventArgs) Handles btSalva.Click

        Dim dlg As New frmMessageBox("Input", 0, msg048)
        dlg.ShowDialog()
        If dlg.Risposta Then

            Me.Cursor = Cursors.WaitCursor

            For Each listaSelezionate In lvSatelliti.Items
                If listaSelezionate.Checked = True Then
                    ' The image key string is converted implicitly to the Int32 position.
                    CancellaSatellite(listaSelezionate.imagekey, listaSelezionate.text)
                End If
            Next

            Me.Close()
            Me.Tag = "ON"
            Me.Cursor = Cursors.WaitCursor
        End If
    End Sub

    Public Sub CancellaSatellite(pos As Int32, nomesat As String)

        ' The name is the text after the first " - ", so "19.2 E - Astra" gives "Astra".
        Dim nomeSatellite As String = Mid(nomesat, InStr(nomesat, " - ") + 3)
        tb_ListaSatelliti.RemoveAll(Function(f) f.position = pos And f.SatName = nomeSatellite)
        tb_ListaPreferiti.RemoveAll(Function(f) f.satPos = pos And f.NomeSatellite = nomeSatellite)
        tb_ListaCanaliGenerali.RemoveAll(Function(f) f.satPos = pos And f.NomeSatellite = nomeSatellite)

    End Sub

    Private Sub btChiudi_Click(sender As Object, e As EventArgs) Handles btChiudi.Click
        Me.Tag = "OFF"
        Me.Close()
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ImpostaLingua()
    End Sub

    Public Sub ImpostaLingua()
        ' With no language set, the designer's captions are kept.
        If s_Lingua = "" Then Exit Sub

        Me.btSalva.Text = CercaTraduzione("cancella", s_Lingua)
        Me.btChiudi.Text = CercaTraduzione("chiudi", s_Lingua)
        Me.Text = CercaTraduzione("cancellasatellite", s_Lingua)
    End Sub

    Private Sub OperazioneSat_Click(sender As Object, e As EventArgs) Handles cmsOperazioniSat_Inverte_tutti_sat.Click, cmsOperazioniSat_deSelect_tutti_sat.Click, cmsOperazioniSat_Select_tutti_sat.Click
        Dim x As ListViewItem
        For Each x In Me.lvSatelliti.Items
            ' The sender's tag picks the action: "ON" checks every item, "OFF" unchecks every
            ' item, and "INV" toggles each item.
            If sender.tag = "ON" Then
                x.Checked = True
            End If
            If sender.tag = "OFF" Then
                x.Checked = False
            End If
            If sender.tag = "INV" Then
                x.Checked = Not x.Checked
            End If
        Next
    End Sub

End Class
