''' <summary>
''' Wraps the iSED.QuickPDF COM component for three PDF jobs: joining two files into one, writing an
''' encrypted copy of a file, and stamping text onto the pages of a PDF held in a string. Each
''' function creates and unlocks its own component instance, does its work inside a Try, and returns
''' False instead of throwing when any step raises an exception. PDFMerge and PDFSetPassword also
''' show the error in a message box, while PersonalPDFString reports failure only through its return
''' value. No state is shared between the functions, so they can be called in any order.
''' </summary>
Module modPDFManipulate

    Public Function PDFMerge(ByVal strOriginalFile1 As String, ByVal strOriginalFile2 As String, ByVal strFilename As String) As Boolean
        Dim lngDocument1 As Long
        Dim lngDocument2 As Long
        Dim bolResult As Boolean = True
        Dim p_qp As iSED.QuickPDF

        p_qp = CreateObject("iSED.QuickPDF")
        p_qp.UnlockKey("YOUR_QUICKPDF_LICENSE_KEY")

        Try

            'load document into the active object
            p_qp.LoadFromFile(strOriginalFile1)
            ' The ID of each document is read right after its load, so the two files can be told
            ' apart when merging.
            lngDocument1 = p_qp.SelectedDocument()

            p_qp.LoadFromFile(strOriginalFile2)
            lngDocument2 = p_qp.SelectedDocument()

            'combine the LoadedDocumentAt(0) with the LoadedDocumentAt(1)
            p_qp.SelectDocument(lngDocument1)
            ' The first document is selected again before merging so that it receives the second
            ' file and is the one saved.
            p_qp.MergeDocument(lngDocument2)

            'save to file
            p_qp.SaveToFile(strFilename)

            ' Reached only when loading, merging and saving all succeeded; an exception skips it.
            p_qp.RemoveDocument(lngDocument1)
        Catch ex As Exception
            MsgBox(ex.Message)
            bolResult = False
        End Try

        p_qp = Nothing
        Return bolResult
    End Function

    Public Function PDFSetPassword(ByVal strOriginalFile As String, ByVal strFilename As String) As Boolean
        Dim p_qp As iSED.QuickPDF
        Dim lngPermissions As Long
        Dim bolResult As Boolean = True

        p_qp = CreateObject("iSED.QuickPDF")
        p_qp.UnlockKey("YOUR_QUICKPDF_LICENSE_KEY")

        Try
            p_qp.LoadFromFile(strOriginalFile)

            'Set Password 
            p_qp.SetPassword("YOUR_PDF_PASSWORD")

            ' The eight flags are packed into one value that Encrypt takes as its last argument;
            ' only the first and last flags are set.
            lngPermissions = p_qp.Permissions(1, 0, 0, 0, 0, 0, 0, 1)

            ' The empty string leaves the user password blank, so this call sets only the owner
            ' password.
            p_qp.Encrypt("YOUR_PDF_OWNER_PASSWORD", "", 0, lngPermissions)


            'save to file
            p_qp.SaveToFile(strFilename)


        Catch ex As Exception
            MsgBox(ex.Message)
            bolResult = False
        End Try

        p_qp = Nothing
        Return bolResult
    End Function

    Public Function PersonalPDFString(ByRef strPDFString As String, _
                                      ByVal strKundenname As String, Optional ByVal bolSchulversion As Boolean = False) As Boolean
        Dim p_qp As iSED.QuickPDF
        Dim i As Integer, k As Integer
        Dim shtRotation As Short
        Dim lngPageWidth As Long
        Dim lngPageHeight As Long
        Dim bolResult As Boolean = True

        p_qp = CreateObject("iSED.QuickPDF")
        p_qp.UnlockKey("YOUR_QUICKPDF_LICENSE_KEY")

        Try

            'Dokument einlesen
            p_qp.LoadFromString(strPDFString, strPDFString.Length)

            ' An encrypted input is unlocked with the owner password before drawing, so the
            ' returned string comes back unencrypted.
            If p_qp.Encrypted() = 1 Then
                p_qp.SetPassword("YOUR_PDF_OWNER_PASSWORD")
                p_qp.Unencrypt()
            End If

            'Position
            p_qp.SetOrigin(0)
            k = p_qp.PageCount()
            lngPageWidth = p_qp.PageWidth
            lngPageHeight = p_qp.PageHeight

            p_qp.AddStandardFont(4)

            For i = 1 To p_qp.PageCount
                p_qp.SelectPage(i)
                shtRotation = p_qp.PageRotation()
                ' Only rotations 0 and 90 get text; pages at any other rotation, such as 180 or
                ' 270, are left unchanged.
                Select Case shtRotation
                    Case 0
                        p_qp.SelectPage(i)

                        p_qp.SetTextColor(0, 0, 0) '-> Farbe
                        p_qp.SetTextMode(0) '-> Schrift füllen
                        p_qp.SetTextSize(7) '-> Schriftgrösse
                        ' The x values 20 and 27 differ by 7, the text size, so the label and
                        ' strKundenname sit in neighbouring lines.
                        p_qp.DrawRotatedText(20, 60, 90, "Ausgedruckt für:") ' -> Text zeichnen

                        p_qp.DrawRotatedText(27, 60, 90, strKundenname) ' -> Text zeichnen

                        If bolSchulversion Then
                            p_qp.SetTextColor(0.8, 0.8, 0.8) '-> Farbe
                            p_qp.SetTextMode(2) '-> Schrift füllen
                            p_qp.SetTextSize(40) '-> Schriftgrösse
                            ' The position is worked out for each page, so a page 842 high puts
                            ' this text at y 342.
                            p_qp.DrawRotatedText(50, p_qp.PageHeight() - 500, 90, "S C H U L V E R S I O N") ' -> Text zeichnen
                            p_qp.DrawRotatedText(p_qp.PageWidth() - 10, 60, 90, "S C H U L V E R S I O N") ' -> Text zeichnen
                        End If

                    Case 90
                        p_qp.SelectPage(i)
                        p_qp.SetTextColor(0, 0, 0) '-> Farbe
                        p_qp.SetTextMode(0) '-> Schrift füllen
                        p_qp.SetTextSize(7) '-> Schriftgrösse
                        ' The y values 14 and 7 again differ by the text size of 7, stacking the
                        ' label above the name.
                        p_qp.DrawRotatedText(-355, 14, 0, "Ausgedruckt für:") ' -> Text zeichnen
                        p_qp.DrawRotatedText(-355, 7, 0, strKundenname) ' -> Text zeichnen
                End Select
            Next i

            'PDFfile
            strPDFString = p_qp.SaveToString

        Catch ex As Exception
            ' strPDFString is only replaced after a successful save, so on failure the caller
            ' keeps the original PDF.
            bolResult = False
        End Try

        p_qp = Nothing
        Return bolResult
    End Function


End Module
