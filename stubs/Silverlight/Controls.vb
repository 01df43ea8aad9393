' Stands in for Silverlight 4's System.Windows.Controls and its navigation: elements that hold content, with no layout or drawing.
Namespace System.Windows.Controls
    Public Class UserControl
        Inherits FrameworkElement
    End Class

    Public Class Page
        Inherits FrameworkElement
        Public Property Title As String

        Protected Friend Overridable Sub OnNavigatedTo(ByVal e As Navigation.NavigationEventArgs)
        End Sub
    End Class

    Public Class Frame
        Inherits FrameworkElement

        ' Shows the page whose XAML uri names (/Page.xaml), created from the application's assembly.
        Public Sub Navigate(ByVal uri As Uri)
            ' Unlike Silverlight's Frame, which completes navigation asynchronously, this stub
            ' builds the page and calls OnNavigatedTo before Navigate returns.
            Dim app = Application.Current.GetType()
            Dim xaml = Application.ReadXaml(app.Assembly, uri.OriginalString.TrimStart("/"c))
            Dim className = xaml.Attribute(XName.Get("Class", "http://schemas.microsoft.com/winfx/2006/xaml")).Value
            Dim page As Page = Activator.CreateInstance(app.Assembly.GetType(app.Namespace & "." & className))
            Children.Clear()
            Children.Add(page)
            page.OnNavigatedTo(New Navigation.NavigationEventArgs())
        End Sub
    End Class

    Public Class HyperlinkButton
        Inherits FrameworkElement
        Public Property Content As Object
        Public Event Click As RoutedEventHandler

        Public Sub RaiseClick()
            RaiseEvent Click(Me, New RoutedEventArgs())
        End Sub
    End Class

    Public Class TextBlock
        Inherits FrameworkElement
        Public Property Text As String
    End Class

    Public Class Grid
        Inherits FrameworkElement
    End Class

    Public Class StackPanel
        Inherits FrameworkElement
    End Class
End Namespace

Namespace System.Windows.Navigation
    Public Class NavigationEventArgs
        Inherits EventArgs
    End Class
End Namespace
