Imports SaveFormatInterface.Interfaces
Imports System.IO
Imports System.Reflection

''' <summary>
''' Lists the save formats the converter knows, its own raw format and those of the plug-ins
''' beside the program, and converts a save from one format to another.
''' </summary>
Public Class Converter

    ''' <summary>
    ''' The raw format first, then every format of every public SaveFormatCollection class in
    ''' the .dll files of the program's folder. Each call makes new instances.
    ''' </summary>
    Public Shared Function GetSaveFormats() As List(Of SaveFormat)
        Dim formats As New List(Of SaveFormat)
        formats.Add(New RawFormat)
        For Each dll As String In Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory, "*.dll")
            Dim types() As Type
            Try
                types = Assembly.LoadFrom(dll).GetExportedTypes()
            Catch
                ' Not a .NET assembly, or one that can't be inspected: it holds no plug-in.
                Continue For
            End Try
            For Each t As Type In types
                If t.IsClass AndAlso Not t.IsAbstract AndAlso GetType(SaveFormatCollection).IsAssignableFrom(t) Then
                    formats.AddRange(CType(Activator.CreateInstance(t), SaveFormatCollection).SaveFormats)
                End If
            Next
        Next
        Return formats
    End Function

    Public Shared Function GetSaveFormatByFriendlyName(ByVal FriendlyName As String) As SaveFormat
        Return GetSaveFormats().Find(Function(f) f.FriendlyName = FriendlyName)
    End Function

    ''' <summary>
    ''' Takes the raw save out of data, cuts or pads it with zero bytes to Size bytes (0 keeps
    ''' its size), and wraps it in the target format.
    ''' </summary>
    Public Shared Function Convert(ByVal Data() As Byte, ByVal Source As SaveFormat, ByVal Target As SaveFormat, ByVal Size As Integer) As Byte()
        Dim raw() As Byte = Source.ToRaw(Data)
        If Size <> 0 Then Array.Resize(raw, Size)
        Return Target.ToType(raw)
    End Function

End Class

''' <summary>
''' The converter's own format: the save with no header.
''' </summary>
Public Class RawFormat : Implements SaveFormat

    Public Function ToType(ByVal RAW() As Byte) As Byte() Implements SaveFormat.ToType
        Return RAW
    End Function

    Public Function ToRaw(ByVal Type() As Byte) As Byte() Implements SaveFormat.ToRaw
        Return Type
    End Function

    Public Property IsOnline As Boolean Implements SaveFormat.IsOnline
    Public Property Filename As String Implements SaveFormat.Filename
    Public Property ExtendedData As String Implements SaveFormat.ExtendedData

    Public ReadOnly Property FileExtension As String Implements SaveFormat.FileExtension
        Get
            Return "sav"
        End Get
    End Property

    Public ReadOnly Property FileSize As Integer() Implements SaveFormat.FileSize
        Get
            Return New Integer() {}
        End Get
    End Property

    Public ReadOnly Property FriendlyName As String Implements SaveFormat.FriendlyName
        Get
            Return "Raw Save"
        End Get
    End Property

    Public ReadOnly Property FormatIdentifier As String Implements SaveFormat.FormatIdentifier
        Get
            Return "raw"
        End Get
    End Property

    Public ReadOnly Property UniqueIdentifier As String Implements SaveFormat.UniqueIdentifier
        Get
            Return "raw"
        End Get
    End Property

End Class
