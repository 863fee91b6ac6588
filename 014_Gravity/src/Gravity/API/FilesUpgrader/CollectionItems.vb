' An observable collection of FamilyItem entries. The constructor pre-fills it with three
' placeholder rows that share the same two embedded bitmaps, converted to WPF image sources by
' ToImageSource.
Imports System.Collections.ObjectModel
Imports Gravity.API.FilesUpgrader.ImageExtention


Namespace Gravity.API.FilesUpgrader
Public Class CollectionItems
	Inherits ObservableCollection(Of FamilyItem)

	Public Sub New()
		' The base collection starts empty. Each Add raises CollectionChanged, but no outside
		' listener can subscribe before construction ends.
		MyBase.New()

		' For design purpose only items
		Add(New FamilyItem() With {.FileName = "FileName 1", .Thumbnail = Resources.Resources.Smile_N_32x32.ToImageSource(), .Img = Resources.Resources.Upload.ToImageSource(), .Status = "..."})
		Add(New FamilyItem() With {.FileName = "FileName 2", .Thumbnail = Resources.Resources.Smile_N_32x32.ToImageSource(), .Img = Resources.Resources.Upload.ToImageSource(), .Status = "..."})
		Add(New FamilyItem() With {.FileName = "FileName 3", .Thumbnail = Resources.Resources.Smile_N_32x32.ToImageSource(), .Img = Resources.Resources.Upload.ToImageSource(), .Status = "..."})

	End Sub
End Class
End Namespace
