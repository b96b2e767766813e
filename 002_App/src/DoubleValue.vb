Friend NotInheritable Class DoubleValue
    Inherits CopyableValue

    Private mValue As Double

    Public Function GetDoubleValue() As Double
        Return mValue
    End Function

    Public Sub SetDoubleValue(value As Double)
        mValue = value
    End Sub

    Public Overrides Function GetObjectValue() As Object
        Return GetDoubleValue()
    End Function

    Public Overrides Sub SetObjectValue(value As Object)
        SetDoubleValue(Convert.ToDouble(value))
    End Sub

    Public Overrides Function Clone() As CopyableValue
        Dim copy As DoubleValue = New DoubleValue()
        copy.SetDoubleValue(Me.mValue)
        copy.SetTag(GetTag())
        Return copy
    End Function

    Public Overrides Function CopyFrom(other As CopyableValue) As CopyableValue
        SetTag(other.GetTag())
        Select Case other.GetKind()
            Case 0
                SetDoubleValue(DirectCast(other, DoubleValue).GetDoubleValue())
            Case 1
                SetDoubleValue(DirectCast(other, IntValue).GetIntValue())
            Case 2
                SetDoubleValue(CDbl(DirectCast(other, DecimalValue).GetDecimalValue()))
            Case 3
                SetDoubleValue(DirectCast(other, LongValue).GetLongValue())
            Case 5
                SetDoubleValue(DirectCast(other, SByteValue).GetSByteValue())
            Case 6
                SetDoubleValue(DirectCast(other, UShortValue).GetUShortValue())
            Case 9
                SetDoubleValue(DirectCast(other, UIntegerValue).GetUIntegerValue())
            Case 14
                SetDoubleValue(DirectCast(other, ByteValue).GetByteValue())
            Case 19
                SetDoubleValue(DirectCast(other, SingleValue).GetSingleValue())
            Case 20
                SetDoubleValue(DirectCast(other, ShortValue).GetShort())
            Case 24
                SetDoubleValue(DirectCast(other, ULongValue).GetULongValue())
            Case Else
                Throw New ArgumentOutOfRangeException()
        End Select
        Return Me
    End Function
End Class
