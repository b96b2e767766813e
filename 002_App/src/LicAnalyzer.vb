''' <summary>
''' The licence component is not in these files; this holds only what they call. Reset returns the
''' licence state to "not analysed", so that the licence is analysed afresh. Nothing here marks the
''' program licensed.
''' </summary>
Friend NotInheritable Class LicAnalyzer

    Private Shared mAnalysed As Boolean

    Public Shared Sub Reset()
        mAnalysed = False
    End Sub

End Class
