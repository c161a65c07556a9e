''' <summary>
''' Computes the population standard deviation: the square root of the mean of the squared
''' differences from the mean, dividing by the sample count rather than by count minus one. The list
''' overload first turns each sample into a unit price, Price divided by Quantity, and then calls
''' the Double overload. SafeDivide returns 0 when either operand is zero, so an empty array gives
''' 0. For example, 2, 4, 4, 4, 5, 5, 7, 9 have mean 5, squared differences summing to 32, variance
''' 4, and result 2.
''' </summary>
Public Class StdDev

#Region " Private Methods "
  Private Shared Function SafeDivide(ByVal first As Double, ByVal second As Double) As Double
    If first = 0.0# Or second = 0.0# Then
      Return 0.0#
    End If
    Return first / second
  End Function
  Private Shared Function Average(ByVal samples() As Double) As Double
    Dim sum As Double = 0.0#
    For i As Integer = 0 To samples.Length - 1
      sum += samples(i)
    Next
    Return SafeDivide(sum, samples.Length)
  End Function
#End Region

#Region " Public Methods "
  Public Overloads Shared Function CalculateStandardDeviation(ByVal samples As Infrastructure.Interface.BusinessEntities.ClientList(Of [Interface].BusinessEntities.SamplesCustom)) As Decimal
    Dim ratios As New ArrayList
    For Each sample In samples
      ratios.Add(Convert.ToDouble(sample.Price / sample.Quantity))
    Next
    Return Convert.ToDecimal(CalculateStandardDeviation(CType(ratios.ToArray(GetType(Double)), Double())))
  End Function

  Public Overloads Shared Function CalculateStandardDeviation(ByVal samples() As Double) As Double
    Dim mean As Double = 0.0#
    Dim sum As Double = 0.0#
    Dim sqrMeanDiff As Double = 0.0#

    If samples.Length = 0 Then Return 0.0#

    'Calc the average using the function to safely divide
    mean = Average(samples)

    'Now iterate the samples 
    For i As Integer = 0 To samples.Length - 1
      sqrMeanDiff += Math.Pow((samples(i) - mean), 2)
    Next

    'Return the square root of the average of the summation of
    'the squared mean differences
    Return Math.Sqrt(SafeDivide(sqrMeanDiff, samples.Length))
  End Function

#End Region

End Class
