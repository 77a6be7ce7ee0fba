' Stand-in for bv.LicenseService, the client of the vendor's remote licence and payment service,
' which cannot be had here. It keeps the orders it is given in memory, always answers unpaid and
' never hands out an activation code. It calls no remote address. Only a test's own call to
' SetPaid marks an order paid (still without a code), so the licence check stays in force.
Namespace bv
Friend Class LicenseService

    Private Shared ReadOnly orders As New Dictionary(Of String, Orders.OrderRecord)

    ''' <summary>The price that oxj quotes: a placeholder, as the vendor's price list is not here.</summary>
    Public Shared Price As String = "0.01"

    ''' <summary>Registers the order as the caller made it (with its unpaid status), without a code.</summary>
    Public Shared Function oxi(order As Orders.OrderRecord, reply As Orders.OrderRecord) As Boolean
        Dim kept As Orders.OrderRecord = Copy(order)
        kept.ActivationCode = ""
        SyncLock orders
            orders(kept.DingDanHao) = kept
        End SyncLock
        Return True
    End Function

    ''' <summary>Quotes the price.</summary>
    Public Shared Function oxj(order As Orders.OrderRecord, reply As Orders.OrderRecord) As String
        Return Price
    End Function

    ''' <summary>Looks up an order by its number; an unknown one comes back as it was given.</summary>
    Public Shared Function oxk(order As Orders.OrderRecord, reply As Orders.OrderRecord) As Orders.OrderRecord
        SyncLock orders
            If orders.ContainsKey(order.DingDanHao) Then Return Copy(orders(order.DingDanHao))
        End SyncLock
        Return order
    End Function

    ''' <summary>Looks up a paid order for the machine code; if there is none the record comes back as it was given.</summary>
    Public Shared Function oxl(order As Orders.OrderRecord, reply As Orders.OrderRecord) As Orders.OrderRecord
        SyncLock orders
            For Each kept As Orders.OrderRecord In orders.Values
                If kept.YingJianMa = order.YingJianMa AndAlso kept.ZhiFuZhuangTai = Localization.ResourceStrings.qjg(44062) Then Return Copy(kept)
            Next
        End SyncLock
        Return order
    End Function

    ''' <summary>For tests only: marks an order paid, with the status its callers compare against; no code is given.</summary>
    Friend Shared Sub SetPaid(orderNumber As String)
        SyncLock orders
            orders(orderNumber).ZhiFuZhuangTai = Localization.ResourceStrings.qjg(44062)
        End SyncLock
    End Sub

    Private Shared Function Copy(order As Orders.OrderRecord) As Orders.OrderRecord
        Dim c As New Orders.OrderRecord()
        c.OrderId = order.OrderId
        c.ChuangJianRiQi = order.ChuangJianRiQi
        c.DingDanHao = order.DingDanHao
        c.YingJianMa = order.YingJianMa
        c.ActivationCode = order.ActivationCode
        c.ZhiFuXiangMu = order.ZhiFuXiangMu
        c.PaymentAmount = order.PaymentAmount
        c.ActualAmount = order.ActualAmount
        c.ZhiFuZhuangTai = order.ZhiFuZhuangTai
        c.PaymentDate = order.PaymentDate
        c.Remark = order.Remark
        Return c
    End Function
End Class
End Namespace
