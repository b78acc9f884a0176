''' <summary>
''' The save sizes offered for a conversion, as texts and as byte counts.
''' </summary>
Public Class SizeManager

    ' 0 keeps the save's own size.
    Private Shared ReadOnly Sizes() As Integer = {0, 512, 8 * 1024, 64 * 1024, 128 * 1024, 256 * 1024, 512 * 1024, 1024 * 1024, 8 * 1024 * 1024}

    Public Shared Function SizeArray() As String()
        Return Array.ConvertAll(Sizes, AddressOf GetStringFromInteger)
    End Function

    ''' <summary>The byte count of an entry of SizeArray.</summary>
    Public Shared Function Size(ByVal Text As String) As Integer
        Return Sizes(Array.IndexOf(SizeArray(), Text))
    End Function

    Public Shared Function GetStringFromInteger(ByVal Bytes As Integer) As String
        If Bytes = 0 Then Return "Keep Original Size"
        If Bytes Mod (1024 * 1024) = 0 Then Return (Bytes \ (1024 * 1024)) & " MB"
        If Bytes Mod 1024 = 0 Then Return (Bytes \ 1024) & " KB"
        Return Bytes & " B"
    End Function

End Class
