' Wraps raw save data in fixed-size `.duc` headers and strips them off again, through three
' `SaveFormat` implementations that `Formats` hands out. Each `ToType` gets a game name, save name
' and description, writes them into a header and appends the raw bytes. In `ARDSME` and `ARDSMax`
' those strings come from `DUCDialog` when `IsOnline` is False; `ARDSME` alone parses them from
' `ExtendedData` when online. `ToRaw` drops the header by offset alone: 164 bytes for `ARDSME` and
' `ARDSi`, 500 for `ARDSMax`. `ARDSi` has no layout of its own and forwards each call to a fresh
' `ARDSME`, so `IsOnline`, `Filename` and `ExtendedData` must be set before calling.
Imports SaveFormatInterface.Interfaces
Imports System.IO
Imports System.Text

''' <summary>
''' Header layout is 164 bytes: 4 zero, 23 game name, 1 separator, 4 zero, 31 save name, 2 zero, 70
''' description, 27 zero, 2 fixed bytes.
''' </summary>
Friend Class ARDSME : Implements SaveFormat

    ''' <summary>
    ''' Picks the three text fields, fills empty ones with defaults and cuts them to field width. It
    ''' then writes the header through a `BinaryWriter` and copies the stream out as an array of
    ''' `RAW.Length + 164` bytes. `EnableCustDesc` is only passed on to the dialog.
    ''' </summary>
    Friend Function ToType(ByVal RAW() As Byte, ByVal EnableCustDesc As Boolean) As Byte()
        Dim GameName As String = ""
        Dim SaveName As String = ""
        Dim SaveDescription As String = ""

        ' If the dialog does not return OK, all three strings stay empty and the defaults below
        ' are used.
        If IsOnline = False Then
            Dim temp As New DUCDialog
            If temp.ShowDialog(Filename, "Conversion code by Example Coder, modified by Example Maintainer", EnableCustDesc) = Windows.Forms.DialogResult.OK Then
                GameName = temp.GameName
                SaveName = temp.SaveName
                SaveDescription = temp.SaveDescription
            End If
        Else
            ' `ExtendedData` holds up to three fields separated by 'ÿ'. Missing fields stay empty
            ' and get defaults, and any fields after the third are ignored.
            If String.IsNullOrEmpty(ExtendedData) = False Then
                Dim ExtendedDataParts() As String = ExtendedData.Split("ÿ"c)
                If ExtendedDataParts.Length > 0 Then
                    ' Unescapes through a NUL placeholder so "__" becomes "_" and "_y" becomes
                    ' 'ÿ'. For example, "A__B_yC" becomes "A\0B_yC", then "A\0BÿC", then "A_BÿC".
                    GameName = ExtendedDataParts(0).Replace("__", vbNullChar).Replace("_y", "ÿ").Replace(vbNullChar, "_")
                End If
                If ExtendedDataParts.Length > 1 Then
                    SaveName = ExtendedDataParts(1).Replace("__", vbNullChar).Replace("_y", "ÿ").Replace(vbNullChar, "_")
                End If
                If ExtendedDataParts.Length > 2 Then
                    SaveDescription = ExtendedDataParts(2).Replace("__", vbNullChar).Replace("_y", "ÿ").Replace(vbNullChar, "_")
                End If
            End If
        End If

        Dim memStream As New System.IO.MemoryStream
        Dim writer As New BinaryWriter(memStream)
        Dim loopVar As Integer
        Dim textFiller As Integer
        Dim AsciiEncoder As New System.Text.ASCIIEncoding

        ' The caps of 23, 31 and 70 equal the field widths, so each padding count below is zero or
        ' more.
        If GameName = "" Then GameName = "Converted Saves"
        If GameName.Length > 23 Then GameName = GameName.Substring(0, 23)

        If SaveName = "" Then SaveName = "Converted Save"
        If SaveName.Length > 31 Then SaveName = SaveName.Substring(0, 31)

        If SaveDescription = "" Then SaveDescription = "Conversion code by Example Coder, modified by Example Maintainer"
        If SaveDescription.Length > 70 Then SaveDescription = SaveDescription.Substring(0, 70)

        ' Writing an `Integer` emits 4 little-endian bytes, here all zero.
        writer.Write(0)

        ' `ASCIIEncoding` gives one byte per char, replacing non-ASCII chars with '?'. The char
        ' length therefore equals the byte count, and text plus padding always fills exactly 23
        ' bytes.
        textFiller = 23 - GameName.Length
        writer.Write(AsciiEncoder.GetBytes(GameName.ToCharArray))
        For loopVar = 1 To textFiller
            writer.Write(CByte(0)) 'null padding
        Next
        writer.Write(CByte(161)) 'Field separator
        writer.Write(0) 'Null padding

        textFiller = 31 - SaveName.Length
        writer.Write(AsciiEncoder.GetBytes(SaveName.ToCharArray)) 'Save name
        For loopVar = 1 To textFiller
            writer.Write(CByte(0)) 'Null padding
        Next
        ' An `Int16` is 2 bytes, keeping the description at offset 64 (4+23+1+4+31+2).
        writer.Write(Convert.ToInt16(0)) 'Mini ID? Not necessary.

        textFiller = 70 - SaveDescription.Length
        writer.Write(AsciiEncoder.GetBytes(SaveDescription.ToCharArray)) 'Save Description
        For loopVar = 1 To textFiller
            writer.Write(CByte(0))
        Next

        ' After these 27 bytes the header is 162 bytes long (64+70+27+1 description offset math:
        ' 64+70 = 134, plus 27 = 161, counted from 0). The two bytes below bring it to 164.
        For loopVar = 1 To 27
            writer.Write(CByte(0))
        Next

        writer.Write(CByte(8))
        writer.Write(CByte(192))
        ' The raw save starts at offset 164, which is where `ToRaw` begins copying.
        writer.Write(RAW) 'The save raw data

        Dim temp2() As Byte
        ' An upper bound of `RAW.Length + 163` gives `RAW.Length + 164` elements, exactly header
        ' plus data.
        ReDim temp2(RAW.Length + 163)

        memStream.Read(temp2, 0, temp2.Length)
        ' Rewinding to 0 lets the loop copy every written byte from the start of the stream into
        ' `temp2`.
        memStream.Position = 0

        For loopVar = 0 To temp2.Length - 1
            temp2(loopVar) = CByte(memStream.ReadByte)
        Next

        Return temp2
    End Function

    ''' <summary>
    ''' The interface entry point enables the custom description option, whereas `ARDSi` passes
    ''' False.
    ''' </summary>
    Public Function ToType(ByVal RAW() As Byte) As Byte() Implements SaveFormatInterface.Interfaces.SaveFormat.ToType
        Return ToType(RAW, True)
    End Function

    Public Function ToRaw(ByVal Type() As Byte) As Byte() Implements SaveFormatInterface.Interfaces.SaveFormat.ToRaw
        'This one should be truly simple.

        Dim memStream As New System.IO.MemoryStream
        Dim writer As New BinaryWriter(memStream)
        Dim loopVar As Integer

        ' Copies everything from offset 164 on. The header content is not checked.
        For loopVar = 164 To Type.Length - 1
            writer.Write(Type(loopVar))
        Next

        ' `Type.Length - 164` elements, so a 164-byte input returns an empty array.
        Dim temp(Type.Length - 165) As Byte
        memStream.Read(temp, 0, temp.Length)
        memStream.Position = 0

        For loopVar = 0 To temp.Length - 1
            temp(loopVar) = CByte(memStream.ReadByte)
        Next

        Return temp
    End Function

    ''' <summary>
    ''' `ARDSi` and `ARDSMax` return this too for `FileSize`.
    ''' </summary>
    Public Shared ReadOnly Property EmptyIntArray As Integer()
        Get
            Return {} 'Unknown file sizes
        End Get
    End Property

    ''' <summary>
    ''' These three values are read only inside `ToType`, so they must be assigned before it runs.
    ''' </summary>
    Public Property IsOnline As Boolean Implements SaveFormatInterface.Interfaces.SaveFormat.IsOnline
    Public Property Filename As String Implements SaveFormatInterface.Interfaces.SaveFormat.Filename
    Public Property ExtendedData As String Implements SaveFormatInterface.Interfaces.SaveFormat.ExtendedData

    Public ReadOnly Property FileExtension As String Implements SaveFormatInterface.Interfaces.SaveFormat.FileExtension
        Get
            Return "duc"
        End Get
    End Property

    Public ReadOnly Property FileSize As Integer() Implements SaveFormatInterface.Interfaces.SaveFormat.FileSize
        Get
            Return EmptyIntArray
        End Get
    End Property

    Public ReadOnly Property FriendlyName As String Implements SaveFormatInterface.Interfaces.SaveFormat.FriendlyName
        Get
            Return "Action Replay DS Media Edition"
        End Get
    End Property

    Public ReadOnly Property FormatIdentifier As String Implements SaveFormatInterface.Interfaces.SaveFormat.FormatIdentifier
        Get
            Return "ardsme"
        End Get
    End Property

    Public ReadOnly Property UniqueIdentifier As String Implements SaveFormatInterface.Interfaces.SaveFormat.UniqueIdentifier
        Get
            Return "ardsme"
        End Get
    End Property

End Class

''' <summary>
''' Shares the `ARDSME` layout; only its names and the dialog flag differ.
''' </summary>
Friend Class ARDSi : Implements SaveFormat
    Public Function ToRaw(ByVal Type() As Byte) As Byte() Implements SaveFormatInterface.Interfaces.SaveFormat.ToRaw
        ' Each call copies the three properties onto a new `ARDSME`, so no state carries over
        ' between calls.
        Dim temp As New ARDSME
        temp.Filename = Filename
        temp.IsOnline = IsOnline
        temp.ExtendedData = ExtendedData
        Return temp.ToRaw(Type)
    End Function

    Public Function ToType(ByVal RAW() As Byte) As Byte() Implements SaveFormatInterface.Interfaces.SaveFormat.ToType
        Dim temp As New ARDSME
        temp.Filename = Filename
        temp.IsOnline = IsOnline
        temp.ExtendedData = ExtendedData
        ' Calls the internal overload with False, the one difference from `ARDSME.ToType`.
        Return temp.ToType(RAW, False)
    End Function

    Public Property IsOnline As Boolean Implements SaveFormatInterface.Interfaces.SaveFormat.IsOnline
    Public Property Filename As String Implements SaveFormatInterface.Interfaces.SaveFormat.Filename
    Public Property ExtendedData As String Implements SaveFormatInterface.Interfaces.SaveFormat.ExtendedData

    Public ReadOnly Property FileExtension As String Implements SaveFormatInterface.Interfaces.SaveFormat.FileExtension
        Get
            Return "duc"
        End Get
    End Property

    Public ReadOnly Property FileSize As Integer() Implements SaveFormatInterface.Interfaces.SaveFormat.FileSize
        Get
            Return ARDSME.EmptyIntArray
        End Get
    End Property

    Public ReadOnly Property FriendlyName As String Implements SaveFormatInterface.Interfaces.SaveFormat.FriendlyName
        Get
            Return "Action Replay DSi"
        End Get
    End Property

    ''' <summary>
    ''' Same `FormatIdentifier` as `ARDSME`; the two are told apart by `UniqueIdentifier`.
    ''' </summary>
    Public ReadOnly Property FormatIdentifier As String Implements SaveFormatInterface.Interfaces.SaveFormat.FormatIdentifier
        Get
            Return "ardsme"
        End Get
    End Property

    Public ReadOnly Property UniqueIdentifier As String Implements SaveFormatInterface.Interfaces.SaveFormat.UniqueIdentifier
        Get
            Return "ardsi"
        End Get
    End Property
End Class

''' <summary>
''' Header layout is 500 bytes: a 16-byte signature, a UTF-16 block of 328 bytes, then an ASCII
''' block of 156 bytes holding the same text.
''' </summary>
Friend Class ARDSMax : Implements SaveFormat
    Public Function ToRaw(ByVal Type() As Byte) As Byte() Implements SaveFormatInterface.Interfaces.SaveFormat.ToRaw
        'This one should be truly simple.

        Dim memStream As New System.IO.MemoryStream
        Dim writer As New BinaryWriter(memStream)
        Dim loopVar As Integer

        ' Skips the 500-byte header without checking it.
        For loopVar = 500 To Type.Length - 1
            writer.Write(Type(loopVar))
        Next

        ' `Type.Length - 500` elements, so a 500-byte input yields an empty array.
        Dim temp(Type.Length - 501) As Byte
        memStream.Read(temp, 0, temp.Length)
        memStream.Position = 0

        For loopVar = 0 To temp.Length - 1
            temp(loopVar) = CByte(memStream.ReadByte)
        Next

        Return temp
    End Function

    Public Function ToType(ByVal RAW() As Byte) As Byte() Implements SaveFormatInterface.Interfaces.SaveFormat.ToType
        Dim GameName As String = ""
        Dim SaveName As String = ""
        Dim SaveDescription As String = ""

        ' When `IsOnline` is True, `ExtendedData` is not read here, so all three fields get the
        ' defaults below.
        If IsOnline = False Then
            Dim temp As New DUCDialog
            If temp.ShowDialog(Filename, "Conversion code by Example Site", True) = Windows.Forms.DialogResult.OK Then
                GameName = temp.GameName
                SaveName = temp.SaveName
                SaveDescription = temp.SaveDescription
            End If
        End If

        Dim memStream As New System.IO.MemoryStream
        Dim writer As New BinaryWriter(memStream)
        Dim loopVar As Integer
        Dim textFiller As Integer
        Dim UnicodeEncoder As New System.Text.UnicodeEncoding
        Dim AsciiEncoder As New System.Text.ASCIIEncoding

        ' These caps keep every padding count in both blocks at zero or more, since each field is
        ' at least as wide as its cap.
        If GameName = "" Then GameName = "Converted Saves"
        If GameName.Length > 23 Then GameName = GameName.Substring(0, 23)

        If SaveName = "" Then SaveName = "Converted Save"
        If SaveName.Length > 31 Then SaveName = SaveName.Substring(0, 31)

        If SaveDescription = "" Then SaveDescription = "Conversion code by Example Site"
        If SaveDescription.Length > 70 Then SaveDescription = SaveDescription.Substring(0, 70)

        ' Sixteen fixed signature bytes start the header.
        writer.Write(CByte(65))
        writer.Write(CByte(82))
        writer.Write(CByte(68))
        writer.Write(CByte(83))
        writer.Write(CByte(48))
        writer.Write(CByte(48))
        writer.Write(CByte(48))
        writer.Write(CByte(48))
        writer.Write(CByte(48))
        writer.Write(CByte(48))
        writer.Write(CByte(48))
        writer.Write(CByte(48))
        writer.Write(CByte(48))
        writer.Write(CByte(48))
        writer.Write(CByte(48))
        writer.Write(CByte(49))

        ' `UnicodeEncoding.GetBytes` writes 2 bytes per char with no byte-order mark, so padding
        ' adds 2 bytes per missing char. The name fills 31 chars, or 62 bytes, and with the next 2
        ' bytes the field is 64.
        textFiller = 31 - GameName.Length
        writer.Write(UnicodeEncoder.GetBytes(GameName.ToCharArray))
        For loopVar = 1 To textFiller
            writer.Write(CByte(0)) 'null padding
            writer.Write(CByte(0)) 'null padding
        Next
        writer.Write(CByte(46))
        writer.Write(CByte(0))
        ' Save name is also 31 chars, or 62 bytes, plus 2 zero bytes, for 64.
        textFiller = 31 - SaveName.Length
        writer.Write(UnicodeEncoder.GetBytes(SaveName.ToCharArray)) 'Save name
        For loopVar = 1 To textFiller
            writer.Write(CByte(0)) 'Null padding
            writer.Write(CByte(0)) 'Null padding
        Next
        writer.Write(CByte(0))
        writer.Write(CByte(0))
        ' The description field is 100 chars, or 200 bytes, ending the UTF-16 block at offset
        ' 16+64+64+200 = 344.
        textFiller = 100 - SaveDescription.Length
        writer.Write(UnicodeEncoder.GetBytes(SaveDescription.ToCharArray)) 'Save Description
        For loopVar = 1 To textFiller
            writer.Write(CByte(0)) 'Null padding
            writer.Write(CByte(0)) 'Null padding
        Next


        ' The ASCII copy uses wider fields, 28, 1, 32 and 95 bytes, totalling 156. That makes
        ' 344+156 = 500.
        textFiller = 28 - GameName.Length
        writer.Write(AsciiEncoder.GetBytes(GameName.ToCharArray))
        For loopVar = 1 To textFiller
            writer.Write(CByte(0)) 'null padding
        Next
        writer.Write(CByte(13))
        textFiller = 32 - SaveName.Length
        writer.Write(AsciiEncoder.GetBytes(SaveName.ToCharArray)) 'Save name
        For loopVar = 1 To textFiller
            writer.Write(CByte(0)) 'Null padding
        Next
        textFiller = 95 - SaveDescription.Length
        writer.Write(AsciiEncoder.GetBytes(SaveDescription.ToCharArray)) 'Save Description
        For loopVar = 1 To textFiller
            writer.Write(CByte(0)) 'Null padding
        Next

        writer.Write(RAW) 'The save raw data

        ' An upper bound of `RAW.Length + 499` gives `RAW.Length + 500` elements, header plus
        ' data.
        Dim temp2(RAW.Length + 499) As Byte
        memStream.Read(temp2, 0, temp2.Length)
        memStream.Position = 0

        ' Position was reset to 0 just above, so this copies the stream from its first byte.
        For loopVar = 0 To temp2.Length - 1
            temp2(loopVar) = CByte(memStream.ReadByte)
        Next

        Return temp2
    End Function

    Public Property IsOnline As Boolean Implements SaveFormatInterface.Interfaces.SaveFormat.IsOnline
    Public Property Filename As String Implements SaveFormatInterface.Interfaces.SaveFormat.Filename
    Public Property ExtendedData As String Implements SaveFormatInterface.Interfaces.SaveFormat.ExtendedData

    Public ReadOnly Property FileExtension As String Implements SaveFormatInterface.Interfaces.SaveFormat.FileExtension
        Get
            Return "duc"
        End Get
    End Property

    Public ReadOnly Property FileSize As Integer() Implements SaveFormatInterface.Interfaces.SaveFormat.FileSize
        Get
            Return ARDSME.EmptyIntArray
        End Get
    End Property

    Public ReadOnly Property FriendlyName As String Implements SaveFormatInterface.Interfaces.SaveFormat.FriendlyName
        Get
            Return "Action Replay DS Max"
        End Get
    End Property

    ''' <summary>
    ''' Unlike `ARDSi`, this class has its own `FormatIdentifier`.
    ''' </summary>
    Public ReadOnly Property FormatIdentifier As String Implements SaveFormatInterface.Interfaces.SaveFormat.FormatIdentifier
        Get
            Return "ardsmax"
        End Get
    End Property

    Public ReadOnly Property UniqueIdentifier As String Implements SaveFormatInterface.Interfaces.SaveFormat.UniqueIdentifier
        Get
            Return "ardsmax"
        End Get
    End Property
End Class

''' <summary>
''' Lists the three formats on offer.
''' </summary>
Public Class Formats : Implements SaveFormatInterface.Interfaces.SaveFormatCollection
    Public ReadOnly Property SaveFormats As System.Collections.Generic.List(Of SaveFormatInterface.Interfaces.SaveFormat) Implements SaveFormatInterface.Interfaces.SaveFormatCollection.SaveFormats
        Get
            ' Each get builds new instances, so properties set on objects from one call are absent
            ' from the next list.
            Dim temp As New List(Of SaveFormatInterface.Interfaces.SaveFormat)
            temp.Add(New ARDSME)
            temp.Add(New ARDSi)
            temp.Add(New ARDSMax)
            Return temp
        End Get
    End Property
End Class
