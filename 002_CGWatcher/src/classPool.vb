''' <summary>
''' One pool as the running miner reports it (API "pools" command). Miner.Refresh creates and
''' updates these in Miner.Pools and credits the time the miner mines on each pool.
''' </summary>
Friend Class classPool
    Private myMiner As classMiner

    ''' <summary>The miner's pool number ("POOL" field).</summary>
    Friend Property ID As Integer
    Friend Property URL As String = ""
    ''' <summary>Worker name ("User" field).</summary>
    Friend Property Username As String = ""
    ''' <summary>Alive, Dead, Disabled or Rejecting.</summary>
    Friend Property Status As String = ""
    ''' <summary>Lower is preferred; used to pick the current pool.</summary>
    Friend Property Priority As Integer
    ''' <summary>The miner's stratum connection to this pool is the active one.</summary>
    Friend Property StratumActive As Boolean
    ''' <summary>Seconds the miner has mined on this pool since the miner process started.</summary>
    Friend Property MyElapsedTime As Long

    ''' <summary>MyElapsedTime as a percentage (one decimal) of the miner's running time.</summary>
    Friend ReadOnly Property MyElapsedTimePercent As Double
        Get
            If myMiner Is Nothing Then Return 0
            Dim total As Long = myMiner.ElapsedRunningTime
            If total <= 0 Then Return 0
            Return Math.Round(Math.Min(100.0, MyElapsedTime / total * 100), 1)
        End Get
    End Property

    ''' <summary>The miner this pool belongs to (set by classPoolCollection.Add).</summary>
    Friend Sub SetMiner(ByRef ownerMiner As classMiner)
        myMiner = ownerMiner
    End Sub

End Class
