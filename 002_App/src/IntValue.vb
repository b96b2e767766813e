Partial Friend NotInheritable Class IntValue
    Inherits CopyableValue

    Private mValue As Integer

    Public Sub New(value As Integer)
        Me.New()
        mValue = value
    End Sub

    Public Function GetIntValue() As Integer
        Return mValue
    End Function

    Public Sub SetIntValue(value As Integer)
        mValue = value
    End Sub

    Public Overrides Function GetObjectValue() As Object
        Return GetIntValue()
    End Function

    Public Overrides Sub SetObjectValue(value As Object)
        If TypeOf value Is Long Then
            SetIntValue(CInt(DirectCast(value, Long)))
            Return
        End If
        If TypeOf value Is UShort Then
            SetIntValue(DirectCast(value, UShort))
            Return
        End If
        If TypeOf value Is UInteger Then
            SetIntValue(CInt(DirectCast(value, UInteger)))
            Return
        End If
        If TypeOf value Is ULong Then
            SetIntValue(CInt(DirectCast(value, ULong)))
            Return
        End If
        If TypeOf value Is Single Then
            SetIntValue(CInt(Fix(DirectCast(value, Single))))
            Return
        End If
        If TypeOf value Is Double Then
            SetIntValue(CInt(Fix(DirectCast(value, Double))))
            Return
        End If
        SetIntValue(Convert.ToInt32(value))
    End Sub

    Public Overrides Function Clone() As CopyableValue
        Dim copy As IntValue = New IntValue()
        copy.SetIntValue(Me.mValue)
        copy.SetTag(GetTag())
        Return copy
    End Function

    Public Overrides Function CopyFrom(other As CopyableValue) As CopyableValue
        SetTag(other.GetTag())
        Select Case other.GetKind()
            Case 13
                SetIntValue(Convert.ToByte(DirectCast(other, BooleanValue).GetBooleanValue()))
            Case 14
                SetIntValue(DirectCast(other, ByteValue).GetByteValue())
            Case 20
                SetIntValue(DirectCast(other, ShortValue).GetShort())
            Case 1
                SetIntValue(DirectCast(other, IntValue).GetIntValue())
            Case 5
                SetIntValue(DirectCast(other, SByteValue).GetSByteValue())
            Case 6
                SetIntValue(DirectCast(other, UShortValue).GetUShortValue())
            Case 3
                SetIntValue(Convert.ToInt32(DirectCast(other, LongValue).GetLongValue()))
            Case 25
                SetIntValue(Convert.ToInt32(DirectCast(other, EnumValue).GetEnumValue()))
            Case 2
                SetIntValue(Convert.ToInt32(DirectCast(other, DecimalValue).GetDecimalValue()))
            Case 4
                SetIntValue(CType(DirectCast(other, IntPtrValue).GetIntPtrValue(), Integer))
            Case 15
                SetIntValue(CInt(CType(DirectCast(other, UIntPtrValue).GetUIntPtrValue(), UInteger)))
            Case 24
                SetIntValue(CInt(DirectCast(other, ULongValue).GetULongValue()))
            Case 0
                SetIntValue(CInt(Fix(DirectCast(other, DoubleValue).GetDoubleValue())))
            Case 19
                SetIntValue(CInt(Fix(DirectCast(other, SingleValue).GetSingleValue())))
            Case 9
                SetIntValue(CInt(DirectCast(other, UIntegerValue).GetUIntegerValue()))
            Case Else
                Throw New ArgumentOutOfRangeException()
        End Select
        Return Me
    End Function
End Class
