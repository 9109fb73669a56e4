Imports System.Text.RegularExpressions

''' <summary>
''' One coin of the coin list: its data as loaded from coins.ini and the values derived from it.
''' Profitability values are percentages as the coin data gives them.
''' </summary>
Friend Class classCoin

    Private mvarOwner As collectionCoins

    Friend Symbol As String = ""
    Friend Name As String = ""
    ' Hashing algorithm as the coin data names it, e.g. "sha256" or "scrypt".
    Friend Algorithm As String = ""
    Friend Difficulty As Double
    Friend Reward As Double
    Friend Profitability As Double
    Friend AdjustedProfitability As Double
    Friend Average7DayProfitability As Double
    Friend NetworkHashrate As Double

    ''' <summary>
    ''' Owner gives the formatting option and the custom value expression.
    ''' </summary>
    Friend Sub New(ByVal CoinSymbol As String, ByVal Owner As collectionCoins)
        Symbol = CoinSymbol
        mvarOwner = Owner
    End Sub

    ''' <summary>
    ''' Name with the symbol, e.g. "Litecoin (LTC)"; the symbol alone when there is no name.
    ''' </summary>
    Friend ReadOnly Property LongName() As String
        Get
            If Name Is Nothing OrElse Name.Trim = "" OrElse Name.Trim.ToUpper = Symbol.ToUpper Then Return Symbol
            Return Name & " (" & Symbol & ")"
        End Get
    End Property

    Friend ReadOnly Property Algorithm_Formatted() As String
        Get
            Dim strAlgorithm As String = IIf(Algorithm Is Nothing, "", Algorithm).Trim
            Select Case strAlgorithm.ToLower.Replace("-", "").Replace(" ", "")
                Case ""
                    Return ""
                Case "sha256"
                    Return "SHA-256"
                Case "scrypt"
                    Return "Scrypt"
                Case "scryptn", "nscrypt"
                    Return "Scrypt-N"
                Case Else
                    Return strAlgorithm.Substring(0, 1).ToUpper & strAlgorithm.Substring(1)
            End Select
        End Get
    End Property

    Friend ReadOnly Property Profitability_Formatted() As String
        Get
            Return FormatProfitability(Profitability)
        End Get
    End Property

    Friend ReadOnly Property AdjustedProfitability_Formatted() As String
        Get
            Return FormatProfitability(AdjustedProfitability)
        End Get
    End Property

    Friend ReadOnly Property Average7DayProfitability_Formatted() As String
        Get
            Return FormatProfitability(Average7DayProfitability)
        End Get
    End Property

    ''' <summary>
    ''' Value of the owner's CustomValueExpression for this coin: an arithmetic expression over
    ''' Difficulty, Reward, Profitability, AdjustedProfitability, Average7DayProfitability and
    ''' NetworkHashrate (names in any case, optionally in [brackets]), e.g.
    ''' "Profitability * 2 - AdjustedProfitability". 0 when there is no expression or it cannot be
    ''' evaluated (logged once per expression).
    ''' </summary>
    Friend ReadOnly Property CustomValue() As Double
        Get
            Static strLastFailedExpression As String = ""
            Dim strExpression As String = ""
            If mvarOwner IsNot Nothing Then strExpression = mvarOwner.CustomValueExpression
            If strExpression Is Nothing OrElse strExpression.Trim = "" Then Return 0

            Try
                Dim strFormula As String = Regex.Replace(strExpression,
                    "\[?\b(AdjustedProfitability|Average7DayProfitability|NetworkHashrate|Profitability|Difficulty|Reward)\b\]?",
                    AddressOf FieldValueText, RegexOptions.IgnoreCase)
                Dim objResult As Object = New DataTable().Compute(strFormula, "")
                If objResult Is Nothing OrElse IsDBNull(objResult) Then Return 0
                Return CDbl(objResult)
            Catch ex As Exception
                If strLastFailedExpression <> strExpression Then
                    strLastFailedExpression = strExpression
                    Log("[D] Coin custom value expression '" & strExpression & "' cannot be evaluated: " & GetExceptionText(ex))
                End If
                Return 0
            End Try
        End Get
    End Property

    Private Function FieldValueText(ByVal m As Match) As String
        Dim dblValue As Double
        Select Case m.Groups(1).Value.ToLower
            Case "adjustedprofitability" : dblValue = AdjustedProfitability
            Case "average7dayprofitability" : dblValue = Average7DayProfitability
            Case "networkhashrate" : dblValue = NetworkHashrate
            Case "profitability" : dblValue = Profitability
            Case "difficulty" : dblValue = Difficulty
            Case "reward" : dblValue = Reward
        End Select
        ' In parentheses so a negative value or an exponent stays one operand.
        Return "(" & dblValue.ToString("R", Globalization.CultureInfo.InvariantCulture) & ")"
    End Function

    ' "123.45%" with the owner's UseFormatting option (grouping, two decimals); the plain number otherwise.
    Private Function FormatProfitability(ByVal Value As Double) As String
        If mvarOwner Is Nothing OrElse mvarOwner.UseFormatting Then
            Return FormatNumber(Value, 2) & "%"
        End If
        Return Value.ToString
    End Function

End Class
