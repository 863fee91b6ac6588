Imports Gravity.Win.Common

Partial Public Class ExploreAndSetFamily

End Class
