''' <summary>
''' The contract between the converter and its plug-ins: a plug-in assembly holds public
''' classes implementing SaveFormatCollection, each listing the save formats it offers.
''' </summary>
Namespace Interfaces

    ''' <summary>
    ''' One save format: ToType wraps a raw save in this format, ToRaw takes it out again.
    ''' </summary>
    Public Interface SaveFormat
        Function ToType(ByVal RAW() As Byte) As Byte()
        Function ToRaw(ByVal Type() As Byte) As Byte()

        ''' <summary>True when no dialog may be shown: the texts come from ExtendedData.</summary>
        Property IsOnline As Boolean
        ''' <summary>The path of the save being converted.</summary>
        Property Filename As String
        ''' <summary>Texts for the format's header when IsOnline is True.</summary>
        Property ExtendedData As String

        ReadOnly Property FileExtension As String
        ''' <summary>The sizes in bytes this format allows; empty when any size will do.</summary>
        ReadOnly Property FileSize As Integer()
        ReadOnly Property FriendlyName As String
        ReadOnly Property FormatIdentifier As String
        ReadOnly Property UniqueIdentifier As String
    End Interface

    Public Interface SaveFormatCollection
        ReadOnly Property SaveFormats As List(Of SaveFormat)
    End Interface

End Namespace
