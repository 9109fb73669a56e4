''' <summary>
''' The coin list (profitability data per coin symbol) and the coin options of [Settings].
''' </summary>
Module CoinsModule

    Friend Coins As New collectionCoins
    ' [Settings] RemoveMissingCoins: coins missing from new coin data are removed.
    Friend COINS_REMOVE_MISSING As Boolean = True
    ' [Settings] NotifyOnNewCoins: tell the user about coins that are new in the coin data.
    Friend COINS_SHOW_NEW As Boolean = True

End Module
