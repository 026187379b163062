' Stand-in for System.Management.ManagementObject (WMI), which Mono does not implement: the one
' query the program makes, Win32_LogicalDisk='...' with its property DriveType, answered from
' System.IO.DriveInfo for the drive that holds the given path. The program compiles this file in
' (a type of this namespace in another assembly would clash with System.Management's own).

Namespace Global.System.Management

    Public Class ManagementObject

        Private ReadOnly strPfad As String

        ''' <summary>
        ''' path: Win32_LogicalDisk='X:' on Windows; here also a folder such as '/home/x' or '/'.
        ''' </summary>
        Public Sub New(ByVal path As String)
            Dim intAnfang As Integer = path.IndexOf("'"c)
            strPfad = path.Substring(intAnfang + 1, path.LastIndexOf("'"c) - intAnfang - 1)
        End Sub

        Default Public ReadOnly Property Item(ByVal propertyName As String) As Object
            Get
                If propertyName <> "DriveType" Then Throw New NotSupportedException(propertyName)
                Return GetDriveType()
            End Get
        End Property

        ''' <summary>
        ''' The Win32_LogicalDisk DriveType of the drive whose root is the longest start of the
        ''' path: 2 removable, 3 local, 4 network, 5 CD, 6 RAM disk, 0 unknown; 1 when no drive
        ''' holds it.
        ''' </summary>
        Private Function GetDriveType() As UInteger
            Dim strSuche As String = strPfad.Replace("\"c, "/"c).TrimEnd("/"c) & "/"
            Dim aktDrive As IO.DriveInfo = Nothing
            Dim intLaenge As Integer = 0
            For Each laufwerk As IO.DriveInfo In IO.DriveInfo.GetDrives()
                Dim strRoot As String = laufwerk.Name.Replace("\"c, "/"c).TrimEnd("/"c) & "/"
                If strRoot.Length > intLaenge AndAlso strSuche.StartsWith(strRoot, StringComparison.OrdinalIgnoreCase) Then
                    aktDrive = laufwerk
                    intLaenge = strRoot.Length
                End If
            Next
            If aktDrive Is Nothing Then Return 1
            Select Case aktDrive.DriveType
                Case IO.DriveType.Removable : Return 2
                Case IO.DriveType.Fixed : Return 3
                Case IO.DriveType.Network : Return 4
                Case IO.DriveType.CDRom : Return 5
                Case IO.DriveType.Ram : Return 6
                Case IO.DriveType.NoRootDirectory : Return 1
                Case Else : Return 0
            End Select
        End Function

    End Class

End Namespace
