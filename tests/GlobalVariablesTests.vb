Imports Xunit

' The module's values and subscriptions are shared, so all tests stay in this one class and never run at once.
Public Class GlobalVariablesTests

    ' Subscribes a callback that records each change, with the property's value as the handler reads it.
    Private Shared Function Record() As List(Of (Name As String, Value As Object, Seen As Integer))
        Dim changes As New List(Of (Name As String, Value As Object, Seen As Integer))
        SubscribeToPropertyChanged(Sub(name, value) changes.Add((name, value, If(name = "Time", Time, InvestmentMoney))))
        Return changes
    End Function

    <Fact>
    Public Sub InvestmentMoneyChangeIsRaisedOnceWithTheNewValue()
        Dim changes = Record()
        Dim money = InvestmentMoney + 1
        InvestmentMoney = money
        InvestmentMoney = money
        Assert.Equal(money, InvestmentMoney)
        Assert.Equal({("InvestmentMoney", CObj(money), money)}, changes)
    End Sub

    <Fact>
    Public Sub TimeChangeIsRaisedUnderItsName()
        Dim changes = Record()
        Time += 5
        Assert.Equal({("Time", CObj(Time), Time)}, changes)
    End Sub

    <Fact>
    Public Sub EachSubscriptionAddsAHandler()
        Dim changes As New List(Of String)
        Dim callback = Sub(name As String, value As Object) changes.Add(name)
        SubscribeToPropertyChanged(callback)
        SubscribeToPropertyChanged(callback)
        Time += 1
        Assert.Equal({"Time", "Time"}, changes)
    End Sub

    <Fact>
    Public Sub ForceNotifyRaisesTheCurrentValueOfAPublicPropertyOnly()
        Dim changes = Record()
        ForceNotifyPropertyChanged("time")
        ForceNotifyPropertyChanged("Unknown")
        ForceNotifyPropertyChanged("Time")
        Assert.Equal({("Time", CObj(Time), Time)}, changes)
    End Sub

End Class
