' Stand-in for the ribbon control library (Microsoft.Windows.Controls.Ribbon), which no registry
' serves: a plain window, a menu for the application menu, tabs of groups of buttons, and commands
' whose Executed event fires when a button or menu item carrying them is clicked.

Public Class RibbonWindow
    Inherits Window
End Class

''' <summary>
''' A routed command with a caption. The buttons and menu items that carry it bind it to
''' themselves, so a click raises Executed.
''' </summary>
Public Class RibbonCommand
    Inherits RoutedUICommand

    Public Property LabelTitle As String

    Public Event Executed As ExecutedRoutedEventHandler

    Friend Sub OnExecuted(sender As Object, e As ExecutedRoutedEventArgs)
        RaiseEvent Executed(sender, e)
    End Sub
End Class

Friend Module RibbonCommandSource
    ''' <summary>
    ''' Binds a ribbon command to the element that carries it and gives back its caption. Called
    ''' before the element's own handling of the new command, so the command is enabled at once.
    ''' </summary>
    Friend Function Attach(element As UIElement, command As Object) As String
        Dim ribbonCommand As RibbonCommand = TryCast(command, RibbonCommand)
        If ribbonCommand Is Nothing Then Return Nothing
        element.CommandBindings.Add(New CommandBinding(ribbonCommand, AddressOf ribbonCommand.OnExecuted))
        Return ribbonCommand.LabelTitle
    End Function
End Module

''' <summary>
''' The application menu on the left, then the tabs, one tab's groups shown at a time.
''' </summary>
<ContentProperty("Tabs")>
Public Class Ribbon
    Inherits DockPanel

    Private ReadOnly menuBar As New Menu
    Private ReadOnly tabHost As New TabControl
    Private m_ApplicationMenu As RibbonApplicationMenu

    Public Sub New()
        DockPanel.SetDock(menuBar, Dock.Left)
        Children.Add(menuBar)
        Children.Add(tabHost)
    End Sub

    Public ReadOnly Property Tabs As ItemCollection
        Get
            Return tabHost.Items
        End Get
    End Property

    Public Property ApplicationMenu As RibbonApplicationMenu
        Get
            Return m_ApplicationMenu
        End Get
        Set(value As RibbonApplicationMenu)
            m_ApplicationMenu = value
            menuBar.Items.Clear()
            menuBar.Items.Add(value)
        End Set
    End Property
End Class

''' <summary>
''' The menu's heading item, showing its Command's LabelTitle and holding the menu's items.
''' </summary>
Public Class RibbonApplicationMenu
    Inherits RibbonApplicationMenuItem
End Class

Public Class RibbonApplicationMenuItem
    Inherits MenuItem

    Protected Overrides Sub OnPropertyChanged(e As DependencyPropertyChangedEventArgs)
        If e.Property Is CommandProperty Then Header = Attach(Me, e.NewValue)
        MyBase.OnPropertyChanged(e)
    End Sub
End Class

''' <summary>
''' A tab headed by its Label, holding its groups side by side. Selected is raised when the user
''' selects the tab.
''' </summary>
<ContentProperty("Groups")>
Public Class RibbonTab
    Inherits TabItem

    Private ReadOnly groupPanel As New StackPanel With {.Orientation = Orientation.Horizontal}

    Public Sub New()
        Content = groupPanel
    End Sub

    Public ReadOnly Property Groups As UIElementCollection
        Get
            Return groupPanel.Children
        End Get
    End Property

    Public Property Label As String
        Get
            Return CStr(Header)
        End Get
        Set(value As String)
            Header = value
        End Set
    End Property

    Public Event Selected As RoutedEventHandler

    Protected Overrides Sub OnSelected(e As RoutedEventArgs)
        MyBase.OnSelected(e)
        RaiseEvent Selected(Me, e)
    End Sub
End Class

''' <summary>
''' A captioned box of buttons; the caption is its Command's LabelTitle.
''' </summary>
<ContentProperty("Buttons")>
Public Class RibbonGroup
    Inherits GroupBox

    Private ReadOnly buttonPanel As New StackPanel With {.Orientation = Orientation.Horizontal}
    Private m_Command As RibbonCommand

    Public Sub New()
        Content = buttonPanel
    End Sub

    Public ReadOnly Property Buttons As UIElementCollection
        Get
            Return buttonPanel.Children
        End Get
    End Property

    Public Property Command As RibbonCommand
        Get
            Return m_Command
        End Get
        Set(value As RibbonCommand)
            m_Command = value
            Header = value.LabelTitle
        End Set
    End Property
End Class

Public Class RibbonButton
    Inherits Button

    Protected Overrides Sub OnPropertyChanged(e As DependencyPropertyChangedEventArgs)
        If e.Property Is CommandProperty Then Content = Attach(Me, e.NewValue)
        MyBase.OnPropertyChanged(e)
    End Sub
End Class
