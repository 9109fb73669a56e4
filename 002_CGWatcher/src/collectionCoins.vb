Imports System.IO
Imports System.Globalization

''' <summary>
''' The coin list (global CoinsModule.Coins), its coin-data options (read from [CGWatcher] by
''' LoadSettingsFromINIFile) and the "best coin" lookups used by the report.
''' </summary>
Friend Class collectionCoins
    Inherits System.Collections.CollectionBase

    ' Coin data file beside the executable: one section per coin symbol.
    Private ReadOnly COINS_FILE_PATH As String = Path.Combine(Application.StartupPath, "coins.ini")

    Friend APIKey As String = ""
    Friend AutoRefresh As Boolean = True
    Friend AutoRevertToCoinChoose As Boolean = True
    Friend CustomValueExpression As String = ""
    Friend DataSource As CoinDataSource = CoinDataSource.CoinChoose
    Friend LastUpdateTime As Date = Date.MinValue
    ' Minutes between coin data refreshes ([CGWatcher] CoinRefreshInterval).
    Friend RefreshInterval As Integer = 15
    Friend UseCustomValue As Boolean
    Friend UseFormatting As Boolean = True

    Private mvarHasRefreshed As Boolean

    ''' <summary>
    ''' True once coin data has been loaded, so the values can be ranked.
    ''' </summary>
    Friend ReadOnly Property HasRefreshed() As Boolean
        Get
            Return mvarHasRefreshed
        End Get
    End Property

    ''' <summary>
    ''' The coin with the given symbol (any case), or Nothing.
    ''' </summary>
    Friend Function ItemBySymbol(ByVal Symbol As String) As classCoin
        If Symbol Is Nothing OrElse Symbol.Trim = "" Then Return Nothing
        For Each coin As classCoin In List
            If String.Equals(coin.Symbol, Symbol.Trim, StringComparison.OrdinalIgnoreCase) Then Return coin
        Next
        Return Nothing
    End Function

    ' Best coins; Nothing when no coin has a value (profitability above 0).
    Friend ReadOnly Property MostProfitable() As classCoin
        Get
            Return Best(Function(c As classCoin) c.Profitability, True, True)
        End Get
    End Property

    Friend ReadOnly Property MostProfitableAdjusted() As classCoin
        Get
            Return Best(Function(c As classCoin) c.AdjustedProfitability, True, True)
        End Get
    End Property

    Friend ReadOnly Property MostProfitableAverage() As classCoin
        Get
            Return Best(Function(c As classCoin) c.Average7DayProfitability, True, True)
        End Get
    End Property

    ' Custom values may be zero or negative; Nothing only for an empty list.
    Friend ReadOnly Property HighestCustomValue() As classCoin
        Get
            Return Best(Function(c As classCoin) c.CustomValue, True, False)
        End Get
    End Property

    Friend ReadOnly Property LowestCustomValue() As classCoin
        Get
            Return Best(Function(c As classCoin) c.CustomValue, False, False)
        End Get
    End Property

    Private Function Best(ByVal Value As Func(Of classCoin, Double), ByVal Highest As Boolean, ByVal PositiveOnly As Boolean) As classCoin
        Dim bestCoin As classCoin = Nothing
        Dim dblBest As Double
        For Each coin As classCoin In List.Cast(Of classCoin).ToArray
            Dim dblValue As Double = Value(coin)
            If Double.IsNaN(dblValue) OrElse (PositiveOnly AndAlso dblValue <= 0) Then Continue For
            If bestCoin Is Nothing OrElse (Highest AndAlso dblValue > dblBest) OrElse (Not Highest AndAlso dblValue < dblBest) Then
                bestCoin = coin
                dblBest = dblValue
            End If
        Next
        Return bestCoin
    End Function

    ''' <summary>
    ''' Replaces the list with the coins of coins.ini beside the executable. Each section is a coin
    ''' symbol, with the keys Name, Algorithm, Difficulty, Reward, Profitability,
    ''' AdjustedProfitability, Average7DayProfitability and NetworkHashrate (numbers with "." or
    ''' in the current culture; a missing or unreadable number is 0). A missing file leaves the
    ''' list empty.
    ''' </summary>
    Friend Sub LoadFromINI()
        Try
            List.Clear()
            mvarHasRefreshed = False
            If Not File.Exists(COINS_FILE_PATH) Then
                Log("[D] Coins.LoadFromINI: no coin data file '" & COINS_FILE_PATH & "'.")
                Exit Sub
            End If

            Dim parser As New IniParser.FileIniDataParser()
            parser.Parser.Configuration.CaseInsensitive = True
            parser.Parser.Configuration.AllowDuplicateKeys = True
            parser.Parser.Configuration.OverrideDuplicateKeys = True
            parser.Parser.Configuration.AllowDuplicateSections = True
            parser.Parser.Configuration.SkipInvalidLines = True
            Dim data As IniParser.Model.IniData = parser.ReadFile(COINS_FILE_PATH)

            For Each section As IniParser.Model.SectionData In data.Sections
                Dim strSymbol As String = section.SectionName.Trim.ToUpper
                If strSymbol = "" OrElse ItemBySymbol(strSymbol) IsNot Nothing Then Continue For
                Dim coin As New classCoin(strSymbol, Me)
                With section.Keys
                    coin.Name = IIf(.ContainsKey("Name"), .Item("Name"), "")
                    coin.Algorithm = IIf(.ContainsKey("Algorithm"), .Item("Algorithm"), "")
                    coin.Difficulty = ReadNumber(section.Keys, "Difficulty")
                    coin.Reward = ReadNumber(section.Keys, "Reward")
                    coin.Profitability = ReadNumber(section.Keys, "Profitability")
                    coin.AdjustedProfitability = ReadNumber(section.Keys, "AdjustedProfitability")
                    coin.Average7DayProfitability = ReadNumber(section.Keys, "Average7DayProfitability")
                    coin.NetworkHashrate = ReadNumber(section.Keys, "NetworkHashrate")
                End With
                List.Add(coin)
            Next

            mvarHasRefreshed = Count > 0
            Log("[D] Coins.LoadFromINI loaded " & Count & " coin(s) from '" & COINS_FILE_PATH & "'.")
        Catch ex As Exception
            Log("[D] Coins.LoadFromINI exception: " & GetExceptionText(ex))
        End Try
    End Sub

    Private Function ReadNumber(ByVal Keys As IniParser.Model.KeyDataCollection, ByVal Key As String) As Double
        If Not Keys.ContainsKey(Key) Then Return 0
        Dim strValue As String = Keys.Item(Key)
        If strValue Is Nothing Then Return 0
        Dim dblValue As Double
        If Double.TryParse(strValue.Trim, NumberStyles.Float, CultureInfo.InvariantCulture, dblValue) Then Return dblValue
        If Double.TryParse(strValue.Trim, NumberStyles.Float, CultureInfo.CurrentCulture, dblValue) Then Return dblValue
        Return 0
    End Function

End Class
