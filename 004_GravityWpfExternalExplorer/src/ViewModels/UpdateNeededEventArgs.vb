' Event data naming which ActionToTake an UpdateNeeded handler should perform.
Namespace ViewModels
  Public Class UpdateNeededEventArgs
    Inherits EventArgs

    Public Property ActionToTake As ActionToTake

  End Class
End Namespace
