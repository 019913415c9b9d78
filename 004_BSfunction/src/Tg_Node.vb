''' <summary>
''' A node (joint) of a generated wall or brace, as CalreVik.Link groups them by X, Y and Z. The code
''' declares lists of it and uses no member yet.
''' </summary>
Public Class Tg_Node
End Class
