Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Diagnostics

Module modInstanz

    ''' <summary>
    ''' The count includes every process with the same file name, even one started from another
    ''' folder.
    ''' </summary>
    Public Function MehrfachStart() As Boolean

        Dim ModuleName As String
        Dim AppName As String
        Dim aktPorcs() As Process
        Dim Fehler As Exception

        '---------------------------------------------------------------------
        'Namen entnehmen und auf mehrfache Instanzen überprüfen
        '---------------------------------------------------------------------

        MehrfachStart = False
        ModuleName = Process.GetCurrentProcess.MainModule.ModuleName
        AppName = IO.Path.GetFileNameWithoutExtension(ModuleName)
        Try
            aktPorcs = Process.GetProcessesByName(AppName) ' returns a list of running processes of this applicaion


            ' The current process is in the list itself, so a second copy means more than one.
            If aktPorcs.Length > 1 Then
                MehrfachStart = True
            End If
        Catch Fehler
            ' If the process list cannot be read, this returns False, so startup is not blocked.
            MehrfachStart = False
        End Try
    End Function
End Module
