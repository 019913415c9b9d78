Imports Sunny.UI

Namespace bsmidasBuilding
End Namespace
