''' <summary>
''' The icons. dic_resource holds each one as key -> {"data": base64 PNG} (the skins embed it);
''' imgCoins holds the same icons as 16x16 images for listTicker and listCond, and imageKeys gives
''' each key's index in imgCoins. Keys: coin_&lt;base&gt;, coin_default, coin_override_&lt;key&gt;,
''' excicon_&lt;excid&gt;, exc_&lt;excid&gt;, usericon_&lt;symbol or base, lower case&gt;@&lt;excid&gt;.
''' </summary>
Module modIcons
    Public dic_resource As New Dictionary(Of String, Dictionary(Of String, String))
    Public imgCoins As New ImageList() With {.ImageSize = New Size(16, 16), .ColorDepth = ColorDepth.Depth32Bit}
    Public imageKeys As New Dictionary(Of String, Integer)

    ''' <summary>
    ''' Fills the stores from dirPref/resource.bti (&lt;resources&gt;&lt;resource key="..." data="base64 PNG" /&gt;)
    ''' and the user icons dirPref/usericon/&lt;name&gt;.png, each as usericon_&lt;name&gt;.
    ''' </summary>
    Public Sub LoadResources()
        dic_resource.Clear()
        imgCoins.Images.Clear()
        imageKeys.Clear()
        Dim doc As New XmlDocument()
        doc.Load(Path.Combine(dirPref(), "resource.bti"))
        For Each node As XmlNode In doc.SelectNodes("/resources/resource")
            AddResource(node.Attributes("key").Value, node.Attributes("data").Value)
        Next
        If Directory.Exists(Path.Combine(dirPref(), "usericon")) Then
            For Each iconFile As String In Directory.GetFiles(Path.Combine(dirPref(), "usericon"), "*.png")
                AddResource("usericon_" & Path.GetFileNameWithoutExtension(iconFile), Convert.ToBase64String(File.ReadAllBytes(iconFile)))
            Next
        End If
    End Sub

    Private Sub AddResource(key As String, data As String)
        dic_resource(key) = New Dictionary(Of String, String) From {{"data", data}}
        imgCoins.Images.Add(key, ResourceToImage(key))
        imageKeys(key) = imgCoins.Images.Count - 1
    End Sub

    ''' <summary>The icon of key as an image, Nothing when there is none.</summary>
    Public Function ResourceToImage(key As String) As Image
        If Not dic_resource.ContainsKey(key) Then Return Nothing
        Return Image.FromStream(New MemoryStream(Convert.FromBase64String(dic_resource(key)("data"))))
    End Function

    ''' <summary>The index of key in the image list, -1 when absent.</summary>
    Public Function GetImageNumberByKey(list As ImageList, key As String) As Integer
        Return list.Images.IndexOfKey(key)
    End Function
End Module
