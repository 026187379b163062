Option Strict Off
Option Explicit On

Imports System.Management

Module modGetDriveInformation

    ''' <summary>
    ''' Shows one blocking message box per logical drive.
    ''' </summary>
    Public Sub MakeGetDrives()

        Dim GetDrives As String()
        Dim DriveName As String

        GetDrives = Environment.GetLogicalDrives

        For Each DriveName In GetDrives
            Windows.Forms.MessageBox.Show("Drive: " & DriveName & vbCrLf & _
            "Type: " & GetDriveType(DriveName).ToString)
        Next
    End Sub

    ''' <summary>
    ''' Adds a "Drive" column, so the table must not already contain one. Each row holds a root path
    ''' such as "D:\".
    ''' </summary>
    Public Sub GetCDROMS(ByRef dtCDROMS As DataTable)

        Dim GetDrives As String()
        Dim DriveName As String
        Dim rowCDROM As DataRow

        GetDrives = Environment.GetLogicalDrives
        dtCDROMS.Columns.Add("Drive", Type.GetType("System.String"))

        For Each DriveName In GetDrives
            ' Compares the enum name as text, so renaming CompactDisk stops CD/DVD drives from
            ' being found.
            If GetDriveType(DriveName).ToString = "CompactDisk" Then
                rowCDROM = dtCDROMS.NewRow
                rowCDROM.BeginEdit()
                rowCDROM("Drive") = DriveName
                rowCDROM.EndEdit()
                dtCDROMS.Rows.Add(rowCDROM)
            End If
        Next
    End Sub


    ''' <summary>
    ''' Writes and deletes Test&lt;strZusatz&gt;.Log in strAktPfad. For example, "C:\Daten" with "1"
    ''' gives "C:\Daten\Test1.Log". An existing file of that name is deleted first. Any exception
    ''' returns False.
    ''' </summary>
    Public Function CheckWriteAble(ByVal strAktPfad As String, Optional ByVal strZusatz As String = "") As Boolean

        Dim aktLog As IO.StreamWriter
        Dim strAktDatei As String
        Dim Fehler As Exception

        CheckWriteAble = False
        '   Datei auf Lesebereitschaft überprüfen.
        Try
            strAktDatei = strAktPfad & "\Test" & strZusatz & ".Log"
            If IO.File.Exists(strAktDatei) = True Then
                IO.File.Delete(strAktDatei)
            End If
            aktLog = IO.File.CreateText(strAktDatei)
            aktLog.Write("xyz")
            aktLog.Close()
            Application.DoEvents()
            IO.File.Delete(strAktDatei)
            CheckWriteAble = True
        Catch Fehler
            CheckWriteAble = False
        End Try

    End Function

    ''' <summary>
    ''' The values follow the DriveType codes of WMI Win32_LogicalDisk. Enum.Parse also accepts a
    ''' code that is not listed here.
    ''' </summary>
    Enum DriveType
        Unknown = 0
        NoRootDirectory = 1
        RemoveableDisk = 2
        LocalDisk = 3
        NetworkDrive = 4
        CompactDisk = 5
        RamDisk = 6
    End Enum

    ''' <summary>
    ''' A path with a drive letter is cut to its first two characters: "D:\" becomes "D:". A path
    ''' without one (Linux: "/", "/media/cdrom") is passed whole.
    ''' </summary>
    Public Function GetDriveType(ByVal strDrive As String) As DriveType
        'Return value Enum
        'define string for getting WMI information
        strDrive = "Win32_LogicalDisk='" & If(strDrive.Contains(":"), strDrive.Substring(0, 2), strDrive) & "'"
        'get WMI object
        Dim driveObj As New ManagementObject(strDrive)
        'the possible drive types are described in the DriveType enumeration
        Return [Enum].Parse(GetType(QuabeNor.modGetDriveInformation.DriveType), _
            driveObj.Item("DriveType").ToString)
    End Function


End Module
