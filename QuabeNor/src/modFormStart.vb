' Saves and restores a form's window placement as one "|"-separated string with six fields: start
' position, window state, top, left, width and height, in that order. SetFormStart builds this
' string from the form and passes it to RegDatenschreibenStart. GetFormStart reads it back through
' RegDatenlesenStart and applies it to a form. Both sides depend on that field order, and both
' ignore stored data that does not split into exactly six parts. While a form is maximized, the
' previously stored bounds are kept, so the maximized size never replaces them.
Option Strict Off
Option Explicit On
Module modFormStart

    ''' <summary>
    ''' Applies stored placement to aktForm. Fields are read by position, and the counter
    ''' intAllValuesNumber decides what each token means. CLng throws on a non-numeric bound, and
    ''' nothing here catches that error.
    ''' </summary>
    Public Function GetFormStart(ByRef aktForm As System.Windows.Forms.Form) As Boolean

        Dim bolReturn As Boolean
        Dim strAllValues As String
        Dim aktHeight As Long
        Dim aktWidth As Long
        Dim aktTop As Long
        Dim aktLeft As Long
        Dim intAllValuesNumber As Short
        Dim intWindowState As Short

        bolReturn = False

        strAllValues = RegDatenlesenStart()

        'sind Daten Vorhanden?
        If strAllValues <> "" Then

            'strAllValues in Values zerlegen
            Dim strAllValuesSplit() As String
            Dim strAllValuesString As String
            Dim intStartPosition As Short

            intAllValuesNumber = 0
            strAllValuesSplit = Split(strAllValues, "|")

            'sind 6 Daten vorhanden?
            If strAllValuesSplit.Length = 6 Then

                'die Werte setzen
                For Each strAllValuesString In strAllValuesSplit
                    Select Case intAllValuesNumber
                        Case 0
                            'SetWert for intStartPosition
                            Select Case strAllValuesString
                                Case "0" 'Manuell
                                    intStartPosition = 0
                                Case "1" 'CenterScreen
                                    intStartPosition = 1
                                Case "2" 'WindowsDefaultBounds
                                    intStartPosition = 2
                                Case "3" 'WindowsDefaultLocation
                                    intStartPosition = 3
                                Case "4" 'CenterParent
                                    intStartPosition = 4
                            End Select
                        Case 1
                            'SetWert for WindowState
                            Select Case strAllValuesString
                                Case "0" 'Normal
                                    intWindowState = 0
                                Case "1" 'Minimized
                                    intWindowState = 1
                                Case "2" 'Maximized
                                    intWindowState = 2
                            End Select
                        Case 2
                            'SetWert for aktTop
                            aktTop = CLng(strAllValuesString)
                        Case 3
                            'SetWert for aktLeft
                            aktLeft = CLng(strAllValuesString)
                        Case 4
                            'SetWert for aktWidth
                            aktWidth = CLng(strAllValuesString)
                        Case 5
                            'SetWert for aktHeight
                            aktHeight = CLng(strAllValuesString)
                    End Select

                    intAllValuesNumber = intAllValuesNumber + 1

                Next

                ' Any stored state other than 2 restores a normal window. This includes an
                ' unrecognised value, which leaves intWindowState at 0, and a saved Minimized
                ' state (1), so the form is never reopened minimized.
                Select Case intWindowState
                    Case 0, 1 '                        Normal, Minimized
                        aktForm.StartPosition = System.Windows.Forms.FormStartPosition.Manual
                        aktForm.WindowState = System.Windows.Forms.FormWindowState.Normal
                        ' Negative coordinates are clamped to 0; for example, a stored top of -8
                        ' puts the form at the top edge. Width and height are applied unchanged.
                        If aktTop > 0 Then
                            aktForm.Top = aktTop
                        Else
                            aktForm.Top = 0
                        End If
                        If aktLeft > 0 Then
                            aktForm.Left = aktLeft
                        Else
                            aktForm.Left = 0
                        End If
                        aktForm.Width = aktWidth
                        aktForm.Height = aktHeight
                    ' A maximized form gets only its state here; the stored bounds are not
                    ' applied.
                    Case 2 '                           Maximized
                        aktForm.StartPosition = System.Windows.Forms.FormStartPosition.Manual
                        aktForm.WindowState = System.Windows.Forms.FormWindowState.Maximized
                End Select

            End If

        End If

    End Function

    ''' <summary>
    ''' Reads the placement from the live form and stores it in the format GetFormStart expects.
    ''' </summary>
    Public Function SetFormStart(ByRef aktForm As System.Windows.Forms.Form) As Boolean

        Dim bolReturn As Boolean
        Dim aktHeight As Long
        Dim aktWidth As Long
        Dim aktTop As Long
        Dim aktLeft As Long
        Dim intWindowState As Short
        Dim intStartPosition As Short
        Dim aktStartPosition As Integer
        Dim strAllValues As String

        'Formdaten merken
        If aktForm.WindowState = System.Windows.Forms.FormWindowState.Minimized Then
            ' For a minimized form, Top and Left are not its normal placement, so RestoreBounds
            ' supplies the bounds it would return to.
            aktTop = aktForm.RestoreBounds.Top
            aktLeft = aktForm.RestoreBounds.Left
            aktWidth = aktForm.RestoreBounds.Width
            aktHeight = aktForm.RestoreBounds.Height
        Else
            aktTop = aktForm.Top
            aktLeft = aktForm.Left
            aktWidth = aktForm.Width
            aktHeight = aktForm.Height
        End If

        ' GetHashCode on these Int32-based enums gives their numeric value (FormWindowState:
        ' Normal 0, Minimized 1, Maximized 2), and GetFormStart compares against those numbers.
        intStartPosition = aktForm.StartPosition.GetHashCode
        intWindowState = aktForm.WindowState.GetHashCode

        'Position merken
        If intWindowState = 2 Then 'Maximized
            ' When the form is maximized, its current bounds are the maximized ones. Fields 2 to 5
            ' of the stored string are therefore reloaded and written back instead. Without stored
            ' six-field data, the maximized bounds are saved as they are.
            Dim strAllValues2 As String
            Dim intAllValuesNumber As Short

            'alten wert einlesen
            strAllValues2 = RegDatenlesenStart()
            'sind Daten Vorhanden?
            If strAllValues2 <> "" Then

                'strAllValues in Values zerlegen
                Dim strAllValuesSplit() As String
                Dim strAllValuesString As String
                intAllValuesNumber = 0
                strAllValuesSplit = Split(strAllValues2, "|")

                'sind 6 Daten vorhanden?
                If strAllValuesSplit.Length = 6 Then
                    'die Werte setzen
                    For Each strAllValuesString In strAllValuesSplit
                        Select Case intAllValuesNumber
                            Case 2
                                'SetWert for aktTop
                                aktTop = CLng(strAllValuesString)
                            Case 3
                                'SetWert for aktLeft
                                aktLeft = CLng(strAllValuesString)
                            Case 4
                                'SetWert for aktWidth
                                aktWidth = CLng(strAllValuesString)
                            Case 5
                                'SetWert for aktHeight
                                aktHeight = CLng(strAllValuesString)
                        End Select

                        intAllValuesNumber = intAllValuesNumber + 1

                    Next
                End If
            End If

        End If

        'Position speichern
        strAllValues = ""
        ' Builds the six fields in the order GetFormStart reads them; aktStartPosition is reused
        ' to hold the window state. For example, a normal window with Manual start, top 100, left
        ' 50 and size 800x600 gives "0|0|100|50|800|600".
        aktStartPosition = aktForm.StartPosition.GetHashCode
        strAllValues = aktStartPosition.ToString
        aktStartPosition = aktForm.WindowState.GetHashCode
        strAllValues = strAllValues & "|" & aktStartPosition.ToString
        strAllValues = strAllValues & "|" & aktTop
        strAllValues = strAllValues & "|" & aktLeft
        strAllValues = strAllValues & "|" & aktWidth
        strAllValues = strAllValues & "|" & aktHeight
        RegDatenschreibenStart(strAllValues)

    End Function

End Module
