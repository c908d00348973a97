' SKELETON (issue 5): replace with the real module.
Module modIcons
    Public dic_resource As New Dictionary(Of String, Dictionary(Of String, String))
    Public imgCoins As New ImageList()
    Public imageKeys As New Dictionary(Of String, Integer)

    Public Function ResourceToImage(key As String) As Image
        Return Nothing
    End Function

    Public Function GetImageNumberByKey(list As ImageList, key As String) As Integer
        Return list.Images.IndexOfKey(key)
    End Function
End Module
