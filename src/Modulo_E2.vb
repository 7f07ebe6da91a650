Imports System.IO
Imports System.Xml

''' <summary>
''' Enigma2 format: satellites.xml, lamedb, blacklist, bouquets.tv/.radio and the userbouquet files,
''' read into the tb_E2_/w_tb_E2_ tables and converted to and from the generic tables.
''' </summary>
Module Modulo_E2

    Public tb_E2_Satelliti As New List(Of E2_Satelliti)
    Public tb_E2_Trasponder As New List(Of E2_Trasponder)
    Public tb_E2_Service As New List(Of E2_Service)
    Public tb_E2_Preferiti As New List(Of E2_Preferiti)

    Public w_tb_E2_Satelliti As New List(Of E2_Satelliti)
    Public w_tb_E2_Trasponder As New List(Of E2_Trasponder)
    Public w_tb_E2_Service As New List(Of E2_Service)
    Public w_tb_E2_preferiti As New List(Of E2_Preferiti)

    Public Sub ReadSatelite(ByVal wpath As String)
    End Sub

    Public Sub ReadLameDB(ByVal wpath As String)
    End Sub

    Public Sub ReadBlacklist(ByVal wpath As String)
    End Sub

    Public Sub ReadBouquets(ByVal wpath As String)
    End Sub

    Public Sub E2_to_Generic()
    End Sub

    Public Sub Generic_to_E2()
    End Sub

    Public Sub WriteSatellitesXML(ByVal strFolder As String)
    End Sub

    Public Sub WriteLameDB(ByVal versione As String, ByVal strFolder As String)
    End Sub

    Public Sub WriteBlacklist(ByVal strFolder As String)
    End Sub

    Public Sub WriteBouquets(ByVal strFolder As String)
    End Sub

End Module
