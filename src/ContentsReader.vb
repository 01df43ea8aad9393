' Reads Contents.xml and returns the title attribute or text of the 内容 child of the 情報 element at
' a zero-based position.
Imports System.Xml.Linq

Public Class ContentsReader
    Dim xmldoc As XElement = XElement.Load("Contents.xml")

    Public Function ReadTitle(ByVal Index As Integer) As String
        ' If Index is past the last 情報 element, ElementAtOrDefault gives Nothing and the chained
        ' Element call throws.
        Return xmldoc.Descendants("情報").ElementAtOrDefault(Index).Element("内容").Attribute("title").Value
    End Function

    Public Function ReadNaiyou(ByVal Index As Integer) As String
        Return xmldoc.Descendants("情報").ElementAtOrDefault(Index).Element("内容").Value
    End Function
End Class
