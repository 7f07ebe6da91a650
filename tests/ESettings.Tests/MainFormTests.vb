Imports BrightIdeasSoftware

''' <summary>
''' Job 0: the main window starts as the program starts it (New eSettings, Show runs Form1_Load), and
''' every existing dialog can be built, which reads its resources.
''' </summary>
Public Class MainFormTests

    Private Shared Function Trova(Of T As Control)(padre As Control, nome As String) As T
        For Each c As Control In padre.Controls
            If c.Name = nome Then Return CType(c, T)
            Dim dentro = Trova(Of T)(c, nome)
            If dentro IsNot Nothing Then Return dentro
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub FinestraPrincipaleConListeEMenu()
        AvviaProgramma()
        Dim frm As New eSettings
        ' Modal messages of the start (no update server, language file) are closed as they open.
        Dim chiudi As New Timer With {.Interval = 200}
        AddHandler chiudi.Tick, Sub()
                                    For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x IsNot frm AndAlso x.Modal).ToList()
                                        f.Close()
                                    Next
                                End Sub
        chiudi.Start()
        Try
            frm.Show()
            Application.DoEvents()
            Assert.StartsWith("eSettings+ ver. ", frm.Text)

            Dim canali = Trova(Of FastObjectListView)(frm, "OlvListaCanali")
            Dim bouquet = Trova(Of FastObjectListView)(frm, "olvListaBouquet")
            Dim preferiti = Trova(Of FastObjectListView)(frm, "olvListaPreferiti")
            Assert.Equal(New String() {"NomeCanale", Nothing, "satPos", "Provider", "frequency", "SID"}, canali.AllColumns.Select(Function(c) c.AspectName).ToArray())
            Assert.Equal(New String() {"BouquetName", "IDBouquet", "TypeBouquet"}, bouquet.AllColumns.Select(Function(c) c.AspectName).ToArray())
            Assert.Equal(New String() {"ChannelName", Nothing, "sat", "SID", Nothing, "IDPreferiti"}, preferiti.AllColumns.Select(Function(c) c.AspectName).ToArray())
            Assert.Equal(CercaTraduzione("canale", s_Lingua), canali.AllColumns(0).Text)
            Assert.Equal("cmsListaCanali", canali.ContextMenuStrip.Name)
            Assert.Equal("cmsListaBouquet", bouquet.ContextMenuStrip.Name)
            Assert.Equal("cmsListaPreferiti", preferiti.ContextMenuStrip.Name)
            Dim immagini = canali.SmallImageList.Images
            Assert.True(immagini.Count > 12)
            For Each k In {"TV", "radio", "vuoto", "HD", "lock", "skip", "dati", "tunerA", "tunerB", "criptato"}
                Assert.True(immagini.IndexOfKey(k) >= 0, k)
            Next
            Assert.Same(canali.SmallImageList, preferiti.SmallImageList)

            ' Six status items of the designer, then the search and filter bars added by Form1_Load.
            Dim stato = Trova(Of StatusStrip)(frm, "StatusStrip1")
            Assert.Equal(8, stato.Items.Count)
            Assert.Equal("tsCerca", CType(stato.Items(6), ToolStripControlHost).Control.Name)
            Assert.Equal("tsFiltro", CType(stato.Items(7), ToolStripControlHost).Control.Name)

            Dim menu = frm.MainMenuStrip
            Assert.Equal(New String() {"MenuStrip1_File", "MenuStrip1_Strumenti", "MenuStrip1_Configura", "MenuStrip1_Help"},
                         menu.Items.Cast(Of ToolStripItem).Select(Function(i) i.Name).ToArray())
            Dim file = CType(menu.Items(0), ToolStripMenuItem)
            Assert.Equal(CercaTraduzione("file", s_Lingua), file.Text)
            Assert.Equal(New String() {"MenuStrip1_File_LeggiDaFile", "MenuStrip1_File_ScriviSuFile", "MenuStrip1_File_LeggiDaDecoder", "MenuStrip1_File_ScriviSuDecoder", "MenuStrip1_File_Esci"},
                         file.DropDownItems.OfType(Of ToolStripMenuItem).Select(Function(i) i.Name).ToArray())
            Assert.Equal(CercaTraduzione("leggifile", s_Lingua), file.DropDownItems(0).Text)
            Dim strumenti = CType(menu.Items(1), ToolStripMenuItem)
            Assert.Equal(5, strumenti.DropDownItems.OfType(Of ToolStripMenuItem).Count())
            Assert.False(strumenti.DropDownItems.OfType(Of ToolStripMenuItem).Single(Function(i) i.Name = "MenuStrip1_Strumenti_Dati").Available)
            Assert.Equal(4, CType(menu.Items(3), ToolStripMenuItem).DropDownItems.OfType(Of ToolStripMenuItem).Count())
            Dim attrezzi = Trova(Of ToolStrip)(frm, "MenuTool_Apri")
            Assert.Contains(attrezzi.Items.Cast(Of ToolStripItem), Function(i) i.Name = "MenuTool_Open")
            Assert.Equal(2, CType(bouquet.ContextMenuStrip.Items(0), ToolStripMenuItem).DropDownItems.Count)
        Finally
            chiudi.Stop()
            frm.Close()
            frm.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub OgniFinestraSiCreaConLeSueRisorse()
        AvviaProgramma()
        Dim finestre As New Dictionary(Of String, Func(Of Form)) From {
            {"frmMessageBox", Function() New frmMessageBox("Display", 2, "test")},
            {"frmInputBox", Function() New frmInputBox},
            {"frmStatistiche", Function() New frmStatistiche},
            {"frmModificaCanale", Function() New frmModificaCanale},
            {"frmCancellaSatellite", Function() New frmCancellaSatellite},
            {"frmImportIPTV", Function() New frmImportIPTV},
            {"frmInputIPTV", Function() New frmInputIPTV},
            {"frmSalvaFile", Function() New frmSalvaFile},
            {"frmCaricaFTP", Function() New frmCaricaFTP},
            {"frmSalvaFTP", Function() New frmSalvaFTP},
            {"frmNoteVersione", Function() New frmNoteVersione},
            {"frmAggiornaPID", Function() New frmAggiornaPID},
            {"frmAggiornaAppl", Function() New frmAggiornaAppl},
            {"frmCaricaPref", Function() New frmCaricaPref},
            {"frmInputMultiBox", Function() New frmInputMultiBox},
            {"frmInputPidAudioMultiBox", Function() New frmInputPidAudioMultiBox},
            {"frmSelezionaFile", Function() New frmSelezionaFile},
            {"frmTabelle", Function() New frmTabelle}}
        Dim errori As New List(Of String)
        For Each f In finestre
            Try
                f.Value.Invoke().Dispose()
            Catch ex As System.Net.WebException When f.Key = "frmAggiornaAppl"
                ' Its constructor asks the update server after InitializeComponent; no server here.
            Catch ex As Exception
                errori.Add(f.Key & ": " & ex.GetType().Name & " " & ex.Message)
            End Try
        Next
        Assert.Empty(errori)
    End Sub

End Class
