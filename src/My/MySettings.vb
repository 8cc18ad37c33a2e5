Namespace My

    Partial Friend NotInheritable Class MySettings

        ' Mono's data binding follows a source property only through its <Name>Changed event, so
        ' the driver id box shows an id that Choose stores.
        Public Event DriverIdChanged As EventHandler

        Protected Overrides Sub OnPropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
            MyBase.OnPropertyChanged(sender, e)
            If e.PropertyName = "DriverId" Then RaiseEvent DriverIdChanged(Me, EventArgs.Empty)
        End Sub
    End Class
End Namespace
