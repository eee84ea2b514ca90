' Keeps one vehicle's descriptive and pricing data, stored once by the constructor in private
' fields.
Namespace DraveVik
Class Vehicle

#Region "Properties"

    Private strColor As String
    Private strMake As String
    Private strModel As String
    Private strNumber As String

    Private intYear As Integer
    Private dblMileage As Double
    Private checked As Object

    ''' <summary>
    ''' Decimal keeps the price exact, avoiding the binary rounding that Double would bring.
    ''' </summary>
    Private decStandardPrice As Decimal

#End Region
#Region "Constructors"

    Public Sub New(ByVal strColor As String, ByVal strMake As String, ByVal strModel As String, ByVal strNumber As String, ByVal intYear As Integer, ByVal dblMileage As Double, ByVal checked As Object, ByVal decStandardPrice As Decimal)


        ' Without Me., each line would assign the parameter to itself and leave the field unset.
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
