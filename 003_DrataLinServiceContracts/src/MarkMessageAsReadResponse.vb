' Adds nothing to Response; the inherited members carry the whole reply.
Imports DrataLin.DataTypes

Public Class MarkMessageAsReadResponse
    Inherits Response

End Class
