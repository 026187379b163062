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
            ' Under Mono every other copy is named after the runtime: it is found by the program's file among its modules.
            If aktPorcs.Length = 1 Then aktPorcs = Array.FindAll(Process.GetProcesses, Function(aktProc) HatModul(aktProc, ModuleName))


            ' The current process is in the list itself, so a second copy means more than one.
            If aktPorcs.Length > 1 Then
                MehrfachStart = True
            End If
        Catch Fehler
            ' If the process list cannot be read, this returns False, so startup is not blocked.
            MehrfachStart = False
        End Try
    End Function
    Private Function HatModul(ByVal aktProc As Process, ByVal ModuleName As String) As Boolean
        Try
            Return aktProc.Modules.Cast(Of ProcessModule).Any(Function(aktModul) aktModul.ModuleName = ModuleName)
        Catch
            Return False
        End Try
    End Function

End Module
