''' <summary>
''' Subscribes a console printer first, then sets the shared values and forces one notification so
''' each reaches it.
''' </summary>
Module Program
    Sub Main()
        SubscribeToPropertyChanged(Sub(name, value) Console.WriteLine($"{name} = {value}"))
        InvestmentMoney = 1000
        InvestmentMoney = 1000 ' unchanged: prints nothing
        Time = 12
        ForceNotifyPropertyChanged("Time")
    End Sub
End Module
