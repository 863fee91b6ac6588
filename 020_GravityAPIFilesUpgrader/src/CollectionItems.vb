' Builds a fixed observable list of three FamilyItem entries, each with a placeholder file name,
' the same two resource bitmaps converted by ToImageSource, and a "..." status.
Imports System.Collections.ObjectModel
Imports Gravity.API.FilesUpgrader.ImageExtention
Public Class CollectionItems
    Inherits ObservableCollection(Of FamilyItem)

    ''' <summary>
    ''' Only FileName, Thumbnail, Img and Status are set; FileFullName, FilePath, RvtFormat and
    ''' OtherInfos stay Nothing.
    ''' </summary>
    Public Sub New()
        Me.Add(New FamilyItem() With {.FileName = "FileName 1", .Thumbnail = My.Resources.Smile_N_32x32.ToImageSource, .Img = My.Resources.Upload.ToImageSource, .Status = "..."})
        Me.Add(New FamilyItem() With {.FileName = "FileName 2", .Thumbnail = My.Resources.Smile_N_32x32.ToImageSource, .Img = My.Resources.Upload.ToImageSource, .Status = "..."})
        Me.Add(New FamilyItem() With {.FileName = "FileName 3", .Thumbnail = My.Resources.Smile_N_32x32.ToImageSource, .Img = My.Resources.Upload.ToImageSource, .Status = "..."})

    End Sub

End Class
