''' <summary>
''' Adapts a CipherEngine to the ITransformBlock interface. The constructor passes the direction
''' flag and key parameters to the engine through bni, then reads and caches the block sizes from
''' bnj and bnl, so the engine is set up before any size is read. TransformBlock turns the input
''' range into a BigNumber with bnp and runs it through bnr. It then writes the result into output
''' with bnq and returns that call's result.
''' </summary>
Friend NotInheritable Class CipherTransform
    Implements ITransformBlock

    Private _engine As CipherEngine
    Private ReadOnly _inputBlockSize As Integer
    Private ReadOnly _outputBlockSize As Integer

    Public Sub New(forEncryption As Boolean, parameters As KeyParameters)
        _engine = New CipherEngine()
        _engine.bni(forEncryption, parameters)
        _inputBlockSize = _engine.bnj()
        _outputBlockSize = _engine.bnl()
    End Sub

    Public Function InputBlockSize() As Integer Implements ITransformBlock.InputBlockSize
        Return _inputBlockSize
    End Function

    Public Function OutputBlockSize() As Integer Implements ITransformBlock.OutputBlockSize
        Return _outputBlockSize
    End Function

    Public Function TransformBlock(input As Byte(), inputOffset As Integer, inputCount As Integer, output As Byte(), outputOffset As Integer) As Integer Implements ITransformBlock.TransformBlock
        Dim inputNumber As BigNumber = _engine.bnp(input, inputOffset, inputCount)
        Dim resultNumber As BigNumber = _engine.bnr(inputNumber)
        Return _engine.bnq(resultNumber, output, outputOffset)
    End Function
End Class
