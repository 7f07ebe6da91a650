''' <summary>
''' Shows the receiver channel tables in grids, lets the user switch which set of lists the grids
''' show, and drives a Neutrino import and export. On load every grid is bound to a "tb_" list, and
''' RadioButton1 swaps all of them between the "tb_" lists and their "w_tb_" counterparts. Button2
''' runs the six Neutrino read routines on a fixed folder, then NeutrinoHD_to_Generic, and copies
''' the Neutrino and generic "w_tb_" lists into new "tb_" lists. Button3 empties the Neutrino
''' "w_tb_" lists, runs Generic_to_NeutrinoHD and calls the six write routines. The lists are
''' module-level state shared with the Neutrino and generic modules and with frmImportIPTV.
''' </summary>
Public Class frmTabelle
    Private Sub DataGridView7_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView7.CellContentClick

    End Sub

    Private Sub frmTabelle_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' Each grid ends up on the same list that the checked branch of RadioButton1 uses,
        ' including grids 10 to 13, whose last assignment is the ALi3612 list, so the form opens
        ' showing the "tb_" set.
        DataGridView1.DataSource = tb_E2_Satelliti
        DataGridView2.DataSource = tb_E2_Trasponder
        DataGridView3.DataSource = tb_E2_Service
        DataGridView4.DataSource = tb_E2_Preferiti

        DataGridView7.DataSource = tb_ListaCanaliGenerali
        DataGridView6.DataSource = tb_ListaPreferiti
        DataGridView5.DataSource = tb_ListaSatelliti

        DataGridView10.DataSource = tb_E2_Satelliti
        DataGridView11.DataSource = tb_E2_Trasponder
        DataGridView12.DataSource = tb_E2_Service
        DataGridView13.DataSource = tb_E2_Preferiti

        DataGridView10.DataSource = tb_ALi3612_sat
        DataGridView11.DataSource = tb_ALi3612_Tp
        DataGridView12.DataSource = tb_ALi3612_Ch
        DataGridView13.DataSource = tb_ALi3612_Fav
        DataGridView9.DataSource = tb_ALi3612_Grup

        DataGridView14.DataSource = tb_spark_sat
        DataGridView15.DataSource = tb_spark_Tp
        DataGridView16.DataSource = tb_spark_Ch
        DataGridView17.DataSource = tb_spark_Fav

        DataGridView18.DataSource = tb_NeutrinoHD_Satellites
        DataGridView19.DataSource = tb_NeutrinoHD_webtv
        DataGridView20.DataSource = tb_NeutrinoHD_Services
        DataGridView21.DataSource = tb_NeutrinoHD_uBouquets
        DataGridView22.DataSource = tb_NeutrinoHD_Bouquets

    End Sub

    ''' <summary>
    ''' CheckedChanged fires on both check and uncheck, so Checked chooses the set. A List(Of T)
    ''' raises no change notifications, so a bound grid only picks up a replaced or refilled list
    ''' when this handler or Load rebinds it.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If RadioButton1.Checked Then
            DataGridView1.DataSource = tb_E2_Satelliti
            DataGridView2.DataSource = tb_E2_Trasponder
            DataGridView3.DataSource = tb_E2_Service
            DataGridView4.DataSource = tb_E2_Preferiti
            DataGridView7.DataSource = tb_ListaCanaliGenerali
            DataGridView6.DataSource = tb_ListaPreferiti
            DataGridView5.DataSource = tb_ListaSatelliti

            DataGridView10.DataSource = tb_ALi3612_sat
            DataGridView11.DataSource = tb_ALi3612_Tp
            DataGridView12.DataSource = tb_ALi3612_Ch
            DataGridView13.DataSource = tb_ALi3612_Fav
            DataGridView9.DataSource = tb_ALi3612_Grup

            DataGridView14.DataSource = tb_spark_sat
            DataGridView15.DataSource = tb_spark_Tp
            DataGridView16.DataSource = tb_spark_Ch
            DataGridView17.DataSource = tb_spark_Fav

            DataGridView18.DataSource = tb_NeutrinoHD_Satellites
            DataGridView19.DataSource = tb_NeutrinoHD_webtv
            DataGridView20.DataSource = tb_NeutrinoHD_Services
            DataGridView21.DataSource = tb_NeutrinoHD_uBouquets
            DataGridView22.DataSource = tb_NeutrinoHD_Bouquets
        Else
            ' Same grid-to-table layout as the checked branch, one for one, but on the "w_tb_"
            ' lists.
            DataGridView1.DataSource = w_tb_E2_Satelliti
            DataGridView2.DataSource = w_tb_E2_Trasponder
            DataGridView3.DataSource = w_tb_E2_Service
            DataGridView4.DataSource = w_tb_E2_preferiti
            DataGridView7.DataSource = w_tb_ListaCanaliGenerali
            DataGridView6.DataSource = w_tb_ListaPreferiti
            DataGridView5.DataSource = w_tb_ListaSatelliti

            DataGridView10.DataSource = w_tb_ALi3612_Sat
            DataGridView11.DataSource = w_tb_ALi3612_Tp
            DataGridView12.DataSource = w_tb_ALi3612_Ch
            DataGridView13.DataSource = w_tb_ALi3612_Fav
            DataGridView9.DataSource = w_tb_ALi3612_Grup

            DataGridView14.DataSource = w_tb_spark_sat
            DataGridView15.DataSource = w_tb_spark_Tp
            DataGridView16.DataSource = w_tb_spark_Ch
            DataGridView17.DataSource = w_tb_spark_Fav

            DataGridView18.DataSource = w_tb_NeutrinoHD_Satellites
            DataGridView19.DataSource = w_tb_NeutrinoHD_webtv
            DataGridView20.DataSource = w_tb_NeutrinoHD_Services
            DataGridView21.DataSource = w_tb_NeutrinoHD_uBouquets
            DataGridView22.DataSource = w_tb_NeutrinoHD_Bouquets
        End If

    End Sub

    ''' <summary>
    ''' ShowDialog blocks until the import form closes, so Refresh runs after the import. Refresh
    ''' only repaints DataGridView8 and does not rebind its data source.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Dim gifrm As New frmImportIPTV
        gifrm.ShowDialog()
        DataGridView8.Refresh()
    End Sub


    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        ' The folder string ends in a separator, so the readers get the folder itself and
        ' Button3's pat & "new" yields a name inside that same folder.
        Dim pat As String = "C:\Users\ixvovo\Desktop\NeutrinoAPI4\"
        Modulo_NeutrinoHD.ReadSatellitesNeutrino(pat)
        Modulo_NeutrinoHD.ReadTerrestrialNeutrino(pat)
        Modulo_NeutrinoHD.ReadServicesNeutrino(pat)
        Modulo_NeutrinoHD.ReaduBouquetsNeutrino(pat)
        Modulo_NeutrinoHD.ReadBouquetsNeutrino(pat)
        Modulo_NeutrinoHD.ReadWebTVNeutrino(pat)
        ' The conversion runs only after all six reads have returned.
        Modulo_NeutrinoHD.NeutrinoHD_to_Generic()
        ' The message box is modal, so the copies below happen only after the user dismisses it.
        MsgBox("elaborazione effettuata")
        ' New List(Of T)(source) is a shallow copy: the "tb_" list is a new instance holding the
        ' same item objects. If w_tb_NeutrinoHD_Bouquets has 3 items, the new list has those 3,
        ' and clearing the "w_" list in Button3 leaves them here. Grids bound to the old "tb_"
        ' instances keep showing them until RadioButton1 rebinds.
        Modulo_NeutrinoHD.tb_NeutrinoHD_Bouquets = New List(Of NeutrinoHD_Bouquets)(w_tb_NeutrinoHD_Bouquets)
        Modulo_NeutrinoHD.tb_NeutrinoHD_Satellites = New List(Of NeutrinoHD_Satellites)(w_tb_NeutrinoHD_Satellites)
        Modulo_NeutrinoHD.tb_NeutrinoHD_Services = New List(Of NeutrinoHD_Services)(w_tb_NeutrinoHD_Services)
        Modulo_NeutrinoHD.tb_NeutrinoHD_uBouquets = New List(Of NeutrinoHD_uBouquets)(w_tb_NeutrinoHD_uBouquets)
        Modulo_NeutrinoHD.tb_NeutrinoHD_webtv = New List(Of NeutrinoHD_webtv)(w_tb_NeutrinoHD_webtv)

        ' The generic lists are replaced the same way from their "w_tb_" counterparts.
        Modulo_Generico.tb_ListaCanaliGenerali = New List(Of ListaCanali)(w_tb_ListaCanaliGenerali)
        Modulo_Generico.tb_ListaPreferiti = New List(Of ListaPreferiti)(w_tb_ListaPreferiti)
        Modulo_Generico.tb_ListaSatelliti = New List(Of ListaSatelliti)(w_tb_ListaSatelliti)

        ' Called last, so it runs with every "tb_" list above already replaced.
        eSettings.CaricaGrigliaCanali()
    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        ' Empties the five Neutrino "w_tb_" lists before the conversion fills them again. The
        ' "tb_" copies made in Button2 are separate lists and keep their items.
        w_tb_NeutrinoHD_Bouquets.Clear()
        w_tb_NeutrinoHD_Satellites.Clear()
        w_tb_NeutrinoHD_Services.Clear()
        w_tb_NeutrinoHD_uBouquets.Clear()
        w_tb_NeutrinoHD_webtv.Clear()
        Modulo_NeutrinoHD.Generic_to_NeutrinoHD()

        Dim pat As String = "C:\Users\ixvovo\Desktop\NeutrinoAPI4\"
        ' The writes follow the conversion, so they work from the rebuilt lists, and each gets pat
        ' & "new" as its target.
        Modulo_NeutrinoHD.WriteServicesNeutrino(pat & "new")
        Modulo_NeutrinoHD.WriteUBouquetsNeutrino(pat & "new")
        Modulo_NeutrinoHD.WriteBouquetsNeutrino(pat & "new")
        Modulo_NeutrinoHD.WriteSatellitesNeutrino(pat & "new")
        Modulo_NeutrinoHD.WriteTerrestrialNeutrino(pat & "new")
        Modulo_NeutrinoHD.WriteWebTVNeutrino(pat & "new")
        MsgBox("fatto")
    End Sub
End Class
