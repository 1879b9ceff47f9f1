Imports System.Data.SQLite

''' <summary>
''' The editor's shared state: the open book's connection, command and reader, the template that
''' a new book is copied from, the koobs folder, and the key that Encrypt takes the first 8
''' characters of.
''' </summary>
Module KooberMod

    Public cn As SQLiteConnection, dr As SQLiteDataReader, cm As SQLiteCommand
    Public KOOB_TEMPLATE As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "KoobTemplate.koob")
    Public CURRENTKOOBDIR As String
    Public strEncrKey As String = "PhotonKoober"

End Module
