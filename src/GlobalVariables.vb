Imports System.Reflection

Public Module GlobalVariables
    Private _InvestmentMoney As Integer = 0
    Private _Time As Integer = 0

    Public Property InvestmentMoney As Integer
        Get
            Return _InvestmentMoney
        End Get
        Set(value As Integer)
            ' Assigning the current value raises no event.
            If SetIfChanged(value, _InvestmentMoney) Then
                RaiseEvent PropertyChanged("InvestmentMoney", value)
            End If
        End Set
    End Property

    Public Property Time As Integer
        Get
            Return _Time
        End Get
        Set(value As Integer)
            If SetIfChanged(value, _Time) Then
                RaiseEvent PropertyChanged("Time", value)
            End If
        End Set
    End Property

#Region "Framework code"

    '''<summary>
    ''' This helper method is used to set fields and notify changes
    '''</summary>
    Private Function SetIfChanged(Of T)(newValue As T, ByRef field As T) As Boolean
        If EqualityComparer(Of T).Default.Equals(newValue, field) Then
            Return False
        End If
        ' The field is set before the caller raises the event, so handlers reading the property
        ' see the new value.
        field = newValue
        Return True
    End Function

    ''' <param name="propertyName">Name of the changed variable</param>
    ''' <param name="propertyValue">The new variable value</param>
    Private Delegate Sub PropertyChangedHandler(ByVal propertyName As String, ByVal propertyValue As Object)

    '''<summary>
    ''' Event raised when a variable value has changed
    '''</summary>
    Private Event PropertyChanged As PropertyChangedHandler

    ''' <summary>
    ''' Subscribes to the PropertyChanged event and calls the callback
    ''' for each property changed.
    ''' </summary>
    ''' <param name="callback">function delegate to get called when any variable is changed</param>
    Friend Sub SubscribeToPropertyChanged(ByVal callback As System.Action(Of String, Object))
        ' Each call adds a separate handler, so subscribing the same callback twice invokes it
        ' twice. A Nothing callback fails only when the event fires.
        AddHandler PropertyChanged, Sub(name As String, value As Object) callback.Invoke(name, value)
    End Sub

    ''' <summary>
    ''' Notifies the PropertyChanged subscribers about a variable that 
    ''' has changed and raises the PropertyChanged event.
    ''' </summary>
    ''' <param name="propertyName">Name of the changed variable</param>
    Friend Sub ForceNotifyPropertyChanged(ByVal propertyName As String)
        ' Name lookup is case-sensitive and finds only public properties; an unknown name raises
        ' nothing. GetValue(Nothing) works because module members are Shared.
        Dim prop As PropertyInfo = GetType(GlobalVariables).GetProperty(propertyName)
        If prop IsNot Nothing Then
            RaiseEvent PropertyChanged(propertyName, prop.GetValue(Nothing))
        End If
    End Sub

#End Region

End Module
