' Stand-in for the extended WPF toolkit's BusyIndicator (Microsoft.Windows.Controls), which no
' registry serves. Laid over a window: while IsBusy it covers the window with a "Please wait..."
' message and takes the input; otherwise it is collapsed and the window under it works.

Public Class BusyIndicator
    Inherits Border

    Public Shared ReadOnly IsBusyProperty As DependencyProperty = DependencyProperty.Register("IsBusy", GetType(Boolean), GetType(BusyIndicator), New PropertyMetadata(False, AddressOf OnIsBusyChanged))

    Public Sub New()
        Background = New SolidColorBrush(Color.FromArgb(160, 255, 255, 255))
        Child = New TextBlock With {.Text = "Please wait...", .HorizontalAlignment = HorizontalAlignment.Center, .VerticalAlignment = VerticalAlignment.Center}
        Visibility = Visibility.Collapsed
    End Sub

    Public Property IsBusy As Boolean
        Get
            Return CBool(GetValue(IsBusyProperty))
        End Get
        Set(value As Boolean)
            SetValue(IsBusyProperty, value)
        End Set
    End Property

    Private Shared Sub OnIsBusyChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
        CType(d, BusyIndicator).Visibility = If(CBool(e.NewValue), Visibility.Visible, Visibility.Collapsed)
    End Sub
End Class
