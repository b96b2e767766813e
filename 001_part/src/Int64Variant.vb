''' <summary>
''' Holds a single Long and converts other values into it, either from boxed objects in SetValue or
''' from other TypedValue subclasses in Merge, which casts the source to its concrete class
''' according to the kind code that class reports. Clone and Merge both carry over the ValueType
''' alongside the number.
''' </summary>
Friend NotInheritable Class Int64Variant
    Inherits TypedValue

    Private storedValue As Long

    Function GetInt64() As Long
        Return storedValue
    End Function

    Sub SetInt64(ByVal value As Long)
        Me.storedValue = value
    End Sub

    Public Overrides Function GetValue() As Object
        Return GetInt64()
    End Function

    Public Overrides Sub SetValue(ByVal value As Object)
        If TypeOf value Is ULong Then
            SetInt64(CLng(CType(value, ULong)))
        ElseIf TypeOf value Is Single Then
            ' Fix truncates toward zero before CLng, because CLng alone rounds to nearest even;
            ' 2.7 becomes 2 instead of 3, and -2.7 becomes -2.
            SetInt64(CLng(Fix(CType(value, Single))))
        ElseIf TypeOf value Is Double Then
            SetInt64(CLng(Fix(CType(value, Double))))
        Else
            SetInt64(Convert.ToInt64(value))
        End If
    End Sub

    Public Overrides Function Clone() As TypedValue
        Dim copy As Int64Variant = New Int64Variant()
        copy.SetInt64(storedValue)
        ' The copy keeps the same ValueType as well as the number.
        copy.SetValueType(Me.ValueType())
        Return copy
    End Function

    ''' <summary>
    ''' Merge's Case 3 casts to Int64Variant, so this code must stay unique among subclasses.
    ''' </summary>
    Public Overrides Function GetKind() As Integer
        Return 3
    End Function

    Public Overrides Function Merge(ByVal source As TypedValue) As TypedValue
        ' ValueType is copied before dispatch, so it has already changed if an unknown kind later
        ' throws.
        SetValueType(source.ValueType())

        Select Case source.GetKind()
            Case 23
                SetInt64(Convert.ToByte(CType(source, ByteVariant).GetRawValue()))
            Case 0
                SetInt64(CType(source, BooleanVariant).GetFlag())
            Case 14
                SetInt64(CType(source, CharVariant).GetCharCode())
            Case 9
                SetInt64(CType(source, DoubleVariant).GetWholePart())
            Case 18
                SetInt64(CType(source, SByteWrapper).GetSByte())
            Case 4
                SetInt64(CType(source, SingleVariant).GetWholePart())
            Case 11
                SetInt64(CType(source, Int16Variant).GetInt16())
            Case 3
                SetInt64(CType(source, Int64Variant).GetInt64())
            Case 1
                SetInt64(CLng(CType(source, VerbatimByteVariant).GetByteValue()))
            Case 7
                SetInt64(Convert.ToInt64(CType(source, EnumWrapper).GetEnumValue()))
            Case 20
                SetInt64(Convert.ToInt64(CType(source, BigNumberVariant).GetNumber()))
            Case 2
                SetInt64(CType(CType(CType(source, NativeIntVariant).GetPointer(), IntPtr), Long))
            Case 5
                ' UIntPtr is widened to ULong first, then narrowed by CLng.
                SetInt64(CLng(CType(CType(CType(source, NativeUIntVariant).GetPointer(), UIntPtr), ULong)))
            Case 15
                SetInt64(CLng(CType(source, UInt16Variant).GetUInt16()))
            Case 16
                SetInt64(CLng(CType(source, CByteVariant).GetCByte()))
            Case Else
                Throw New ArgumentOutOfRangeException()
        End Select

        Return Me
    End Function

End Class
