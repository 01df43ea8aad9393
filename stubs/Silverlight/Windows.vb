' Stands in for Silverlight 4's System.Windows: the application, its element tree and its events.
Namespace System.Windows
    Public Class Application
        Public Shared Property Current As Application
        Public Property RootVisual As FrameworkElement
        Public Event Startup As EventHandler(Of StartupEventArgs)
        Public Event [Exit] As EventHandler
        Public Event UnhandledException As EventHandler(Of ApplicationUnhandledExceptionEventArgs)

        Public Sub New()
            Current = Me
        End Sub

        Public Sub RaiseStartup()
            RaiseEvent Startup(Me, New StartupEventArgs())
        End Sub

        Public Sub RaiseExit()
            RaiseEvent [Exit](Me, EventArgs.Empty)
        End Sub

        ' The runtime's part for an exception that escapes an event handler: answers whether the application handled it.
        Public Function RaiseUnhandledException(ByVal exception As Exception) As Boolean
            Dim e As New ApplicationUnhandledExceptionEventArgs With {.ExceptionObject = exception}
            RaiseEvent UnhandledException(Me, e)
            Return e.Handled
        End Function

        ' Builds the tree of the XAML that uri names (/Assembly;component/File.xaml) onto component.
        Public Shared Sub LoadComponent(ByVal component As Object, ByVal uri As Uri)
            Dim parts = uri.OriginalString.TrimStart("/"c).Split(";component/")
            Build(component, ReadXaml(Reflection.Assembly.Load(parts(0)), parts(1)))
        End Sub

        Friend Shared Function ReadXaml(ByVal source As Reflection.Assembly, ByVal name As String) As XElement
            Using stream = source.GetManifestResourceStream(name)
                Return XElement.Load(stream)
            End Using
        End Function

        Private Shared Sub Build(ByVal target As Object, ByVal element As XElement)
            For Each attribute In element.Attributes()
                Dim p = target.GetType().GetProperty(attribute.Name.LocalName)
                ' Attribute values are assigned as raw strings, and names that match no property
                ' are skipped. Silverlight's XAML parser converts values to the property type and
                ' rejects unknown members.
                If p IsNot Nothing Then p.SetValue(target, attribute.Value)
            Next
            ' Property elements (names containing a dot) are dropped here, whereas Silverlight's
            ' parser applies them.
            For Each child In element.Elements().Where(Function(c) Not c.Name.LocalName.Contains("."))
                ' Types resolve only by local name under System.Windows.Controls, ignoring the
                ' xmlns mapping that Silverlight honours.
                Dim item As FrameworkElement = Activator.CreateInstance(GetType(Application).Assembly.GetType("System.Windows.Controls." & child.Name.LocalName))
                Build(item, child)
                target.Children.Add(item)
            Next
        End Sub
    End Class

    Public Class StartupEventArgs
        Inherits EventArgs
    End Class

    Public Class ApplicationUnhandledExceptionEventArgs
        Inherits EventArgs
        Public Property ExceptionObject As Exception
        Public Property Handled As Boolean
    End Class

    Public Class RoutedEventArgs
        Inherits EventArgs
    End Class

    Public Delegate Sub RoutedEventHandler(ByVal sender As Object, ByVal e As RoutedEventArgs)

    Public Class FrameworkElement
        Public Property Name As String
        Public Property Tag As Object
        Public ReadOnly Property Children As New List(Of FrameworkElement)
        Public Event Loaded As RoutedEventHandler

        Public Sub RaiseLoaded()
            RaiseEvent Loaded(Me, New RoutedEventArgs())
        End Sub

        Public Function FindName(ByVal name As String) As Object
            If Me.Name = name Then Return Me
            Return Children.Select(Function(c) c.FindName(name)).FirstOrDefault(Function(found) found IsNot Nothing)
        End Function
    End Class

    Public Class Deployment
        Public Shared ReadOnly Property Current As New Deployment
        Public ReadOnly Property Dispatcher As New Threading.Dispatcher
    End Class
End Namespace
