' Stores one car's details, copied once by the constructor into private fields.
Namespace DraveVik
Class Car

#Region "Properties"

    Private strColor As String
    Private strMake As String
    Private strModel As String
    Private strNumber As String

    Private intYear As Integer
    Private dblMileage As Double
    ''' <summary>
    ''' Typed as Object, so any value, Nothing included, is stored without conversion.
    ''' </summary>
    Private checked As Object

    Private decStandardPrice As Decimal

#End Region
#Region "Constructors"

    Public Sub New(ByVal strColor As String, ByVal strMake As String, ByVal strModel As String, ByVal strNumber As String, ByVal intYear As Integer, ByVal dblMileage As Double, ByVal checked As Object, ByVal decStandardPrice As Decimal)


        ' Parameters share the fields' names, so Me. is what directs each assignment to the field
        ' instead of the parameter.
        Me.strColor = strColor
        Me.strMake = strMake
        Me.strModel = strModel
        Me.strNumber = strNumber

        Me.intYear = intYear
        Me.dblMileage = dblMileage
        Me.checked = checked

        Me.decStandardPrice = decStandardPrice

    End Sub

#End Region

End Class
End Namespace
