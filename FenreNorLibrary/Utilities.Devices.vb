Partial Public Class Utilities

    ''' <summary>A terminal's card number as "facility,card" when it holds a facility code above its 16 card bits; else as it is.</summary>
    Public Function SeparateCardNoAndFacilityCode(ByVal Card As String) As String
        Dim n As Long
        If Not Long.TryParse(Card, n) OrElse n <= 65535 Then Return Card
        Return (n >> 16) & "," & (n And 65535)
    End Function

End Class
