' Hosts Frame1 and two hyperlink buttons that share one click handler, which navigates the frame
' to a root-relative path built from the clicked button's Tag.
Imports Microsoft.VisualBasic
Imports System
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Ink
Imports System.Windows.Media.Animation

Partial Public Class MainPage
    Inherits UserControl

    Public Sub New()
        InitializeComponent()
    End Sub


    Private Sub MainPage_Loaded(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles MyBase.Loaded
        AddHandler heikeBtn.Click, AddressOf NavigateToPage
        AddHandler houjyoukiBtn.Click, AddressOf NavigateToPage

    End Sub
    Private Sub NavigateToPage(ByVal sender As Object, ByVal e As RoutedEventArgs)
        ' A Tag of "heike.xaml" yields the relative Uri "/heike.xaml".
        Frame1.Navigate(New System.Uri("/" + DirectCast(sender, HyperlinkButton).Tag.ToString(), UriKind.Relative))

    End Sub

End Class
