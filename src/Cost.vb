''' <summary>
''' Holds no logic; costs are shown in the read-only txtCost.
''' </summary>
Public Class Cost
    ' This form shows the cost of each color

End Class
