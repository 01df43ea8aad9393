' On every navigation to this page, creates a new ContentsReader, which reloads Contents.xml, and
' shows the title and text of one entry.
Imports Microsoft.VisualBasic
Imports System
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Navigation
Imports System.Windows.Ink
Imports System.Windows.Media.Animation

Partial Public Class heike
    Inherits Page
    Public Sub New()
        InitializeComponent()
    End Sub

    ' Executes when the user navigates to this page.
    Protected Overrides Sub OnNavigatedTo(ByVal e As NavigationEventArgs)
        Dim ReadContentsXML As New ContentsReader
        ' Index 0 selects the first 情報 element; the houjyouki page reads index 1.
        TextBlock1.Text = ReadContentsXML.ReadTitle(0)
        TextBlock2.Text = ReadContentsXML.ReadNaiyou(0)
    End Sub

End Class
