Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32

' Test helpers: fresh copies of the sample data (QuabeNor/data/out, built by tests/run.sh), the
' program's registry key cleared, and the program's modal dialogs answered while a job runs.
Module TestUmgebung

    ' The repository root, seen from the test assembly (tests/QuabeNor.Tests/bin/Debug/net48).
    Public ReadOnly Wurzel As String = Path.GetFullPath(Path.Combine(Path.GetDirectoryName(GetType(Dialoge).Assembly.Location), "..", "..", "..", "..", ".."))
    Public ReadOnly DatenOut As String = Path.Combine(Wurzel, "QuabeNor", "data", "out")
    ' This run's folder in the temporary folder, which holds what the tests copy or make; removed when the
    ' run ends.
    Public ReadOnly TestOrdner As String = NeuerTestOrdner()

    Private Function NeuerTestOrdner() As String
        Dim strOrdner As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "quabenor-" & Guid.NewGuid.ToString("N"))).FullName
        AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() Directory.Delete(strOrdner, True)
        Return strOrdner
    End Function

    ''' <summary>A new empty folder in this run's folder.</summary>
    Public Function LeererOrdner() As String
        Return Directory.CreateDirectory(Path.Combine(TestOrdner, "quabenor-" & Guid.NewGuid.ToString("N"))).FullName
    End Function

    ''' <summary>Copies out/<name> (sample, server, CD) into a new folder and returns its path.</summary>
    Public Function KopieDaten(Optional ByVal strName As String = "sample") As String
        Dim strZiel As String = LeererOrdner()
        KopiereOrdner(Path.Combine(DatenOut, strName), strZiel)
        Return strZiel
    End Function

    Private Sub KopiereOrdner(ByVal strQuelle As String, ByVal strZiel As String)
        Directory.CreateDirectory(strZiel)
        For Each strDatei In Directory.GetFiles(strQuelle)
            File.Copy(strDatei, Path.Combine(strZiel, Path.GetFileName(strDatei)))
        Next
        For Each strOrdner In Directory.GetDirectories(strQuelle)
            KopiereOrdner(strOrdner, Path.Combine(strZiel, Path.GetFileName(strOrdner)))
        Next
    End Sub

    ''' <summary>Runs the start-up of frmHaupt (its first Activated) and answers its dialogs.</summary>
    Public Function StarteHauptfenster(ByVal aktFrmHaupt As frmHaupt, ParamArray antworten() As Object) As List(Of String)
        dblSoftwareVersion = 1.0
        KeineZweiteInstanz()
        aktFrmHaupt.Show()
        Using aktDialoge As New Dialoge(antworten)
            Rufe(aktFrmHaupt, "frmHaupt_Activated", aktFrmHaupt, EventArgs.Empty)
            Return aktDialoge.Meldungen
        End Using
    End Function

    Public Sub RegistryLeeren()
        ' Spelled as the program spells it: Mono keeps a key's values per spelling, and another
        ' spelling would leave the program's view of the key as it was.
        Registry.LocalMachine.DeleteSubKeyTree("SOFTWARE\\QuabeNor", False)
    End Sub

    ''' <summary>
    ''' Sends what the program hands to other programs into a new log, one line each: the browser
    ''' stand-in first on PATH (xdg-open), and .txt associated with the viewer stand-in in the
    ''' registry (stubs/Registry/setup.sh). Returns the log's path.
    ''' </summary>
    Public Function AussenLog() As String
        Dim strStubs As String = Path.GetFullPath(Path.Combine(DatenOut, "..", "..", "..", "stubs"))
        Dim strLog As String = Path.GetTempFileName()
        Environment.SetEnvironmentVariable("STUB_BROWSER_LOG", strLog)
        Environment.SetEnvironmentVariable("STUB_VIEWER_LOG", strLog)
        Environment.SetEnvironmentVariable("PATH", Path.Combine(strStubs, "Browser", "xdg") & ":" & Environment.GetEnvironmentVariable("PATH"))
        Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("sh", Path.Combine(strStubs, "Registry", "setup.sh") & " " & Environment.GetEnvironmentVariable("MONO_REGISTRY_PATH")) With {.UseShellExecute = False}).WaitForExit()
        Return strLog
    End Function

    ''' <summary>The log's lines once it holds intZeilen of them (the programs run on their own; 10 s at most).</summary>
    Public Function AussenZeilen(ByVal strLog As String, ByVal intZeilen As Integer) As String()
        Dim datBis As Date = Now.AddSeconds(10)
        While File.ReadAllLines(strLog).Length < intZeilen AndAlso Now < datBis
            Threading.Thread.Sleep(100)
        End While
        Return File.ReadAllLines(strLog)
    End Function

    ''' <summary>
    ''' Runs aktDruck and returns the printout that the PDF printer (stubs/Printer) writes into ~/PDF as
    ''' a new file (30 s at most).
    ''' </summary>
    Public Function Ausdruck(ByVal aktDruck As Action) As UglyToad.PdfPig.PdfDocument
        Dim strOrdner As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        Directory.CreateDirectory(strOrdner)
        Dim strVorher As String() = Directory.GetFiles(strOrdner)
        aktDruck()
        Dim datBis As Date = Now.AddSeconds(30)
        Do
            For Each strDatei In Directory.GetFiles(strOrdner, "*.pdf").Except(strVorher)
                Try
                    Return UglyToad.PdfPig.PdfDocument.Open(strDatei)
                Catch ex As Exception
                    ' still being written
                End Try
            Next
            Threading.Thread.Sleep(200)
        Loop While Now < datBis
        Throw New TimeoutException("Kein Ausdruck in " & strOrdner)
    End Function

    ''' <summary>Whether every letter of a printed page stands within the page.</summary>
    Public Function AllesAufDerSeite(ByVal objSeite As UglyToad.PdfPig.Content.Page) As Boolean
        Return objSeite.Letters.All(Function(l) l.GlyphRectangle.Left >= 0 AndAlso l.GlyphRectangle.Right <= objSeite.Width AndAlso l.GlyphRectangle.Bottom >= 0 AndAlso l.GlyphRectangle.Top <= objSeite.Height)
    End Function

    ''' <summary>
    ''' Waits (30 s at most) until MehrfachStart sees no second copy: the single-instance test starts a
    ''' process with this runner's name for a moment, and a parallel run on the same machine sees it too.
    ''' </summary>
    Public Sub KeineZweiteInstanz()
        Dim datBis As Date = Now.AddSeconds(30)
        While MehrfachStart() AndAlso Now < datBis
            Threading.Thread.Sleep(200)
        End While
    End Sub

    ''' <summary>Runs strSQL with its values for the ? marks on RENBEDOR.fgd in strPfad, through the program's OleDb.</summary>
    Public Sub DatenAendern(ByVal strPfad As String, ByVal strSQL As String, ParamArray werte() As Object)
        Dim asmProgramm = GetType(frmHaupt).Assembly
        Dim conn As Object = Activator.CreateInstance(asmProgramm.GetType("System.Data.OleDb.OleDbConnection"), "Data Source='" & strPfad & "\RENBEDOR.fgd';")
        conn.Open()
        Dim cmd As Object = Activator.CreateInstance(asmProgramm.GetType("System.Data.OleDb.OleDbCommand"), strSQL, conn)
        For Each objWert In werte
            cmd.Parameters.AddWithValue("?", objWert)
        Next
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>Runs a private or protected member of a form as its event would.</summary>
    Public Function Rufe(ByVal objZiel As Object, ByVal strName As String, ParamArray args() As Object) As Object
        Return objZiel.GetType.GetMethod(strName, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(objZiel, args)
    End Function

    ''' <summary>
    ''' Answers a folder dialog (FolderBrowserDialog) or a file dialog (OpenFileDialog) with strPfad, as
    ''' the user picks the folder or types the file name and confirms. For Dialoge.
    ''' </summary>
    Public Function WaehlePfad(ByVal strPfad As String) As Action(Of Form)
        Return Sub(aktForm As Form)
                   Dim objDialog As Object = aktForm.GetType.GetField("owner", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(aktForm)
                   If TypeOf objDialog Is FileDialog Then
                       CType(GetType(FileDialog).GetField("fileNameComboBox", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(objDialog), ComboBox).Text = strPfad
                       CType(GetType(FileDialog).GetField("openSaveButton", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(objDialog), Button).PerformClick()
                   Else
                       GetType(FolderBrowserDialog).GetField("selectedPath", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(objDialog, strPfad)
                       aktForm.DialogResult = DialogResult.OK
                   End If
               End Sub
    End Function

    ''' <summary>
    ''' Works a dialog of type T for Dialoge from the dialog's own message loop, so that the dialogs
    ''' it opens in turn are answered too (Mono's timer does not tick inside its own handler). A dialog
    ''' that the work leaves open is closed, so that a failing test does not hang.
    ''' </summary>
    Public Function Spaeter(Of T As Form)(ByVal aktAktion As Action(Of T)) As Action(Of Form)
        Return Sub(aktForm As Form) aktForm.BeginInvoke(New MethodInvoker(
            Sub()
                Try
                    aktAktion(CType(aktForm, T))
                Finally
                    If Not aktForm.IsDisposed AndAlso aktForm.Visible Then aktForm.Close()
                End Try
            End Sub))
    End Function

End Module

''' <summary>
''' Answers each modal dialog (message box or form) that opens while it lives, in turn: a DialogResult
''' closes it with that result, an Action(Of Form) works it. Each dialog's text is kept in Meldungen.
''' </summary>
Public Class Dialoge
    Implements IDisposable

    Public ReadOnly Meldungen As New List(Of String)
    Private ReadOnly Antworten As New Queue(Of Object)
    Private ReadOnly Gesehen As New HashSet(Of Form)
    Private WithEvents Uhr As New Timer With {.Interval = 50}

    Public Sub New(ParamArray antworten() As Object)
        For Each objAntwort In antworten
            Me.Antworten.Enqueue(objAntwort)
        Next
        ' a dialog already open (one whose answer creates this) is not one of its dialogs
        Gesehen.UnionWith(Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal))
        Uhr.Start()
    End Sub

    Private Sub Uhr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Uhr.Tick
        For Each aktForm As Form In Application.OpenForms.Cast(Of Form).ToList
            If aktForm.Modal AndAlso aktForm.Visible AndAlso Not Gesehen.Contains(aktForm) Then
                Gesehen.Add(aktForm)
                Dim feld = aktForm.GetType.GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                Meldungen.Add(If(feld Is Nothing, aktForm.Text, CStr(feld.GetValue(aktForm))))
                Dim objAntwort As Object = If(Antworten.Count > 0, Antworten.Dequeue, DialogResult.Cancel)
                If TypeOf objAntwort Is DialogResult Then
                    aktForm.DialogResult = CType(objAntwort, DialogResult)
                Else
                    CType(objAntwort, Action(Of Form))(aktForm)
                End If
                Exit For
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Uhr.Dispose()
    End Sub

End Class
