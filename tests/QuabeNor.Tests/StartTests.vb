' Sub Main opens the main window where the registry placed it and saves its placement on closing.
Public Class StartTests

    <Fact>
    Public Sub Main_OeffnetHauptfensterUndSpeichertPlatzierung()
        RegistryLeeren()
        RegDatenschreibenStart("0|0|30|40|1000|700")
        Dim strGesehen As String = ""
        Dim strGespeichert As String = ""
        ' Main runs its own message loop and returns only once the main window closes, so the test
        ' has to act from a timer that ticks inside that loop.
        Using uhr As New Timer With {.Interval = 200}
            AddHandler uhr.Tick, Sub()
                                     Dim aktForm = Application.OpenForms.OfType(Of frmHaupt).FirstOrDefault
                                     ' Ticks that come before the window is visible and the loop
                                     ' is running do nothing. The first tick that passes stops the
                                     ' timer, so the window is handled only once.
                                     If aktForm Is Nothing OrElse Not aktForm.Visible OrElse Not Application.MessageLoop Then Exit Sub
                                     uhr.Stop()
                                     strGesehen = aktForm.Top & "|" & aktForm.Left
                                     aktForm.Left = 90
                                     ' Only Left changes here, so the expected saved placement
                                     ' takes the window's actual width and height.
                                     strGespeichert = "0|0|30|90|" & aktForm.Width & "|" & aktForm.Height
                                     aktForm.Close()
                                 End Sub
            uhr.Start()
            modGlobals.Main()
        End Using
        ' Top 30 and Left 40 are the values written to the registry before Main ran.
        Assert.Equal("30|40", strGesehen)
        Assert.Equal(strGespeichert, RegDatenlesenStart())
    End Sub

End Class
