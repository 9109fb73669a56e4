''' <summary>
''' Holds the pools of one miner and hands each pool the owner set through SetMiner when the pool is
''' added.
''' </summary>
Class classPoolCollection
    Inherits System.Collections.CollectionBase
    Dim myMiner As classMiner

    Friend Sub SetMiner(ByRef ownerMiner As classMiner)
        myMiner = ownerMiner
    End Sub

    'COLLECTION MANAGEMENT
    Friend Sub Add(ByVal apool As classPool)
        ' SetMiner has to run before Add; a pool keeps whatever owner was current when it was
        ' added.
        apool.SetMiner(myMiner)
        List.Add(apool)
    End Sub

    Friend Sub Remove(ByVal index As Integer)
        If (index > Count - 1) Or (index < 0) Then
            Windows.Forms.MessageBox.Show("Miner.Pools index not valid!")
            MinerModule.Log("[D] Miner.Pools index (" & index & ") is not valid!")
        Else
            List.RemoveAt(index)
        End If
    End Sub

    Default Public ReadOnly Property Item(ByVal index As Integer) As classPool
        Get
            Return List.Item(index)
        End Get
    End Property

    Function Exists(ByVal index As Integer) As Boolean
        Dim id As Integer

        On Error GoTo Error_
        ' An index at or past Count returns False here. A negative index raises an error in Item,
        ' and the handler at Error_ returns False for it.
        If index >= List.Count Then
            Return False
        End If
        id = Me.Item(index).ID
        Return True
Error_:
        Return False
    End Function

End Class
