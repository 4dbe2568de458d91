' Stand-in for SolidWorks' math utility: transforms and vectors with the real math.
Namespace SolidWorks.Interop.sldworks

    Public Class MathUtility

        ''' <summary>
        ''' A transform of 16 values (rotation 0-8, translation 9-11, scale 12); Nothing gives the
        ''' identity.
        ''' </summary>
        Public Function CreateTransform(ByVal arrayData As Object) As MathTransform
            Return New MathTransform With {.ArrayData = If(arrayData, New Double() {1, 0, 0, 0, 1, 0, 0, 0, 1, 0, 0, 0, 1, 0, 0, 0})}
        End Function

        Public Function CreateVector(ByVal arrayData As Object) As MathVector
            Return New MathVector With {.ArrayData = arrayData}
        End Function

    End Class

    Public Class MathTransform
        Public Property ArrayData As Object
    End Class

    Public Class MathVector
        Public Property ArrayData As Object

        ''' <summary>
        ''' The vector as a row times the rotation, scaled; a vector has no position, so the
        ''' translation does not apply.
        ''' </summary>
        Public Function MultiplyTransform(ByVal transform As MathTransform) As MathVector
            Dim v As Double() = CType(ArrayData, Double())
            Dim t As Double() = CType(transform.ArrayData, Double())
            Dim result(2) As Double
            For j = 0 To 2
                result(j) = (v(0) * t(j) + v(1) * t(3 + j) + v(2) * t(6 + j)) * t(12)
            Next
            Return New MathVector With {.ArrayData = result}
        End Function
    End Class

End Namespace
