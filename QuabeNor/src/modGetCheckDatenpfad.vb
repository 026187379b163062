' Declares only an enum with two values, DVDPfad and CDPfad.
Option Strict Off
Option Explicit On 

Imports System.Data.OleDb

Module modGetCheckDatenpfad

    Enum DatenpfadAktiv
        DVDPfad
        CDPfad
    End Enum

End Module
