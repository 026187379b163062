' Stand-in for the Jet SQL dialect of System.Data.OleDb (see OleDbConnection.vb): what the
' program's SQL needs from Jet that SQLite does otherwise.

Imports System.Globalization
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Friend NotInheritable Class JetSql

        ' Quoted text and [names] are passed over; #...# is a Jet date literal.
        Private Shared ReadOnly rgxJet As New Regex("'[^']*'|""[^""]*""|\[[^\]]*\]|#([^#']+)#")

        Private Sub New()
        End Sub

        ''' <summary>
        ''' #MM/dd/yyyy# and #MM/dd/yyyy HH:mm:ss# become 'yyyy-MM-dd HH:mm:ss', the text form in
        ''' which the DATETIME columns hold their dates. The rest of the program's SQL (? parameters,
        ''' Like with %, joins, IS NULL) is the same in SQLite.
        ''' </summary>
        Friend Shared Function Translate(ByVal strSQL As String) As String
            Return rgxJet.Replace(strSQL, AddressOf ReplaceLiteral)
        End Function

        Private Shared Function ReplaceLiteral(ByVal m As Match) As String
            If Not m.Groups(1).Success Then Return m.Value
            Dim datWert As Date = Date.Parse(m.Groups(1).Value, CultureInfo.InvariantCulture)
            Return "'" & datWert.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & "'"
        End Function

    End Class

    ''' <summary>
    ''' Jet's Like ignores the case of every letter; SQLite's own only that of A to Z. So "über"
    ''' also finds "Über". Wildcards as in Jet through OLE DB: % any text, _ one character.
    ''' </summary>
    <SqliteFunction(Name:="like", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Friend Class JetLike
        Inherits SqliteFunction

        Private strMuster As String
        Private rgxMuster As Regex

        Public Overrides Function Invoke(ByVal args() As Object) As Object
            ' like(pattern, text) for "text Like pattern"
            If TypeOf args(0) Is DBNull OrElse TypeOf args(1) Is DBNull Then Return DBNull.Value
            Dim strNeu As String = Convert.ToString(args(0), CultureInfo.InvariantCulture)
            If rgxMuster Is Nothing OrElse strNeu <> strMuster Then
                strMuster = strNeu
                rgxMuster = New Regex("^" & Regex.Escape(strNeu).Replace("%", ".*").Replace("_", ".") & "$",
                                      RegexOptions.IgnoreCase Or RegexOptions.Singleline Or RegexOptions.CultureInvariant)
            End If
            Return If(rgxMuster.IsMatch(Convert.ToString(args(1), CultureInfo.InvariantCulture)), 1, 0)
        End Function

    End Class

End Namespace
