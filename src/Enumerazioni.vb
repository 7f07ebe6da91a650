''' <summary>
''' Formati dei decoder/file. I valori sono le chiavi di wtb_TipoSistema, l'indice di cbSettings in
''' frmSalvaFile, il valore Settings/CodSettings dei profili e il tipoAli di Modulo_ALi3612
''' (1 = M3612, 5 = M3516).
''' </summary>
Public Enum SettingType
    Enigma2 = 0
    ALi3612 = 1
    Spark = 2
    Spark2 = 3
    NeutrinoHD = 4
    NeutrinoAPI4 = 4
    ALi3516 = 5
End Enum

''' <summary>
''' Famiglia di decoder per la scrittura via FTP; stessi valori di SettingType.
''' </summary>
Public Enum Decoder
    Enigma2 = SettingType.Enigma2
    NeutrinoHD_API4 = SettingType.NeutrinoAPI4
End Enum

''' <summary>
''' Tipo di editor di una riga Buff (Buff.tipo): 0 testo, 1 lista, 3 flag, 5 numero, 10 lista audio.
''' </summary>
Public Enum TipoVal
    _combo = 1
    _ubyte = 2
    _boolean = 3
    _byte = 4
    _int32 = 5
    _int16 = 6
    _uint16 = 7
    _uint32 = 8
    _multi_int16 = 10
End Enum
