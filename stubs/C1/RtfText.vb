' Stand-in for C1.Win.C1Report: the plain text of an RTF field. It keeps the text, cut into lines
' at \par and \line, and for each line the font size and weight in effect where it starts;
' everything else of the RTF (tables, colours, tabs, paragraph settings) is left out.
Imports System.Collections.Generic
Imports System.Text

Namespace C1.Win.C1Report

    Friend Class RtfZeile
        Friend Text As String
        Friend Groesse As Single
        Friend Fett As Boolean
    End Class

    Friend Class RtfText
        Friend ReadOnly Zeilen As New List(Of RtfZeile)

        Private mGroesse As Single
        Private mFett As Boolean
        Private mUeberspringen As Boolean
        Private ReadOnly mText As New StringBuilder
        Private mZeileBegonnen As Boolean
        Private mZeileGroesse As Single
        Private mZeileFett As Boolean

        Friend Sub New(ByVal rtf As String, ByVal groesse As Single)
            Dim stapel As New Stack(Of Object())
            Dim i As Integer = 0
            mGroesse = groesse
            While i < rtf.Length
                Dim c As Char = rtf(i)
                i += 1
                Select Case c
                    Case "{"c
                        stapel.Push(New Object() {mGroesse, mFett, mUeberspringen})
                    Case "}"c
                        If stapel.Count > 0 Then
                            Dim zustand() As Object = stapel.Pop()
                            mGroesse = CSng(zustand(0))
                            mFett = CBool(zustand(1))
                            mUeberspringen = CBool(zustand(2))
                        End If
                    Case ControlChars.Cr, ControlChars.Lf
                    Case "\"c
                        If i >= rtf.Length Then Exit While
                        Dim d As Char = rtf(i)
                        If d = "'"c AndAlso i + 2 < rtf.Length Then
                            Zeichen(ChrW(Convert.ToInt32(rtf.Substring(i + 1, 2), 16)))
                            i += 3
                        ElseIf Not Char.IsLetter(d) Then
                            If d = "*"c Then mUeberspringen = True
                            If d = "\"c OrElse d = "{"c OrElse d = "}"c Then Zeichen(d)
                            If d = "~"c Then Zeichen(" "c)
                            i += 1
                        Else
                            Dim anfang As Integer = i
                            While i < rtf.Length AndAlso Char.IsLetter(rtf(i))
                                i += 1
                            End While
                            Dim wort As String = rtf.Substring(anfang, i - anfang)
                            anfang = i
                            If i < rtf.Length AndAlso rtf(i) = "-"c Then i += 1
                            While i < rtf.Length AndAlso Char.IsDigit(rtf(i))
                                i += 1
                            End While
                            Dim zahl As String = rtf.Substring(anfang, i - anfang)
                            If i < rtf.Length AndAlso rtf(i) = " "c Then i += 1
                            Steuerwort(wort, zahl)
                            ' After \u comes one stand-in character for readers without Unicode.
                            If wort = "u" AndAlso i < rtf.Length AndAlso "\{}".IndexOf(rtf(i)) < 0 Then i += 1
                        End If
                    Case Else
                        Zeichen(c)
                End Select
            End While
            If mZeileBegonnen OrElse mText.Length > 0 Then Umbruch()
            ' Trailing empty lines are dropped.
            While Zeilen.Count > 0 AndAlso Zeilen(Zeilen.Count - 1).Text.Trim() = ""
                Zeilen.RemoveAt(Zeilen.Count - 1)
            End While
        End Sub

        Private Sub Steuerwort(ByVal wort As String, ByVal zahl As String)
            Select Case wort
                Case "par", "line"
                    If Not mUeberspringen Then Umbruch()
                Case "tab"
                    Zeichen(" "c)
                Case "fs"
                    If zahl <> "" Then mGroesse = CSng(zahl) / 2
                Case "b"
                    mFett = (zahl = "" OrElse zahl <> "0")
                Case "plain"
                    mFett = False
                Case "u"
                    If zahl <> "" Then Zeichen(ChrW(CInt(zahl) And &HFFFF))
                Case "fonttbl", "colortbl", "stylesheet", "info", "pict"
                    mUeberspringen = True
            End Select
        End Sub

        Private Sub Zeichen(ByVal c As Char)
            If mUeberspringen Then Return
            If Not mZeileBegonnen Then
                mZeileBegonnen = True
                mZeileGroesse = mGroesse
                mZeileFett = mFett
            End If
            mText.Append(c)
        End Sub

        Private Sub Umbruch()
            Dim zeile As New RtfZeile
            zeile.Text = mText.ToString()
            zeile.Groesse = If(mZeileBegonnen, mZeileGroesse, mGroesse)
            zeile.Fett = If(mZeileBegonnen, mZeileFett, mFett)
            Zeilen.Add(zeile)
            mText.Length = 0
            mZeileBegonnen = False
        End Sub
    End Class

End Namespace
