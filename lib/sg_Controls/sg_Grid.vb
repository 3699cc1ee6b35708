' The maker's grid: the C1FlexGrid with the options its forms set.
Public Class sg_Grid
    Inherits C1.Win.C1FlexGrid.C1FlexGrid
    Public Property aaColNotNull As String
    Public Property aaCopy As Boolean
    Public Property aaPaste As Boolean
End Class
