''' <summary>
''' Master page that adds no members or event handlers beyond those it inherits from MasterPage.
''' </summary>
Public Class mas_materialize
    Inherits MasterPage
End Class
