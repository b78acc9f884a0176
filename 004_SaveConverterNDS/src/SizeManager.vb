''' <summary>
''' The save sizes offered for a conversion, as texts and as byte counts.
''' </summary>
Public Class SizeManager

    ' 0 keeps the save's own size.
    Private Shared ReadOnly Sizes() As Integer = {0, 512, 8 * 1024, 64 * 1024, 128 * 1024, 256 * 1024, 512 * 1024, 1024 * 1024, 8 * 1024 * 1024}

    Public Shared Function SizeArray() As String()
        Return Array.ConvertAll(Sizes, AddressOf GetStringFromInteger)
    End Function

    ''' <summary>The byte count of a text from GetStringFromInteger, such as an entry of SizeArray.</summary>
    Public Shared Function Size(ByVal Text As String) As Integer
        If Text = GetStringFromInteger(0) Then Return 0
        Dim Parts() As String = Text.Split(" "c)
        Return CInt(Parts(0)) * CInt(1024 ^ Array.IndexOf({"B", "KB", "MB"}, Parts(1)))
    End Function

    Public Shared Function GetStringFromInteger(ByVal Bytes As Integer) As String
        If Bytes = 0 Then Return "Keep Original Size"
        If Bytes Mod (1024 * 1024) = 0 Then Return (Bytes \ (1024 * 1024)) & " MB"
        If Bytes Mod 1024 = 0 Then Return (Bytes \ 1024) & " KB"
        Return Bytes & " B"
    End Function

End Class
