''' <summary>
''' A point or a size in label units (inches), as the package label renderers measure and place
''' the payment indicia and the barcode: X is the width or horizontal position, Y the height or
''' vertical position.
''' </summary>
Public Structure DPoint
    Public X As Double
    Public Y As Double

    Public Sub New(ByVal x As Double, ByVal y As Double)
        Me.X = x
        Me.Y = y
    End Sub
End Structure
