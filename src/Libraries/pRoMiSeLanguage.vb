Namespace pRoMiSeLanguage

    Public Class Language_Data
        Public Property Lang As String
    End Class

    Public Class pRoMiSeLanguage

        ' Texts of the page's group in the language, in the order of the language file; itemID -1 is the whole group
        Public Shared Function ListLangInfo(ByVal pageID As Integer, ByVal groupID As Integer, ByVal itemID As Integer, ByVal langID As Integer, ByVal filePath As String) As List(Of Language_Data)
            Dim listLang As New List(Of Language_Data)
            For Each textElement As XElement In XDocument.Load(filePath).Root.Elements("Text")
                If CInt(textElement.@PageID) = pageID And CInt(textElement.@GroupID) = groupID And CInt(textElement.@LangID) = langID Then
                    listLang.Add(New Language_Data With {.Lang = textElement.Value})
                End If
            Next
            Return listLang
        End Function
    End Class

End Namespace
