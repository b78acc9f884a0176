Imports NUnit.Framework
Imports SaveConverterNDS
Imports SaveFormatInterface.Interfaces

Public Class ConverterTests

    <Test>
    Public Sub GetSaveFormatsGivesTheRawFormatThenThePluginFormatsBesideIt()
        ' The raw format comes first because GetSaveFormats adds it before scanning the .dll files
        ' of the base directory, so the plug-in assembly must sit beside the tests for the other
        ' three names to appear.
        Dim names() As String = Converter.GetSaveFormats().Select(Function(f) f.FriendlyName).ToArray()
        Assert.That(names, [Is].EqualTo({"Raw Save", "Action Replay DS Media Edition", "Action Replay DSi", "Action Replay DS Max"}))
    End Sub

    ''' <summary>
    ''' With size 0 the five bytes stay five, so the wrapped save is 500 + 5 = 505 bytes; with 512
    ''' the raw save is padded with zeros to 512, giving 1012, and unwrapping returns those 512
    ''' bytes.
    ''' </summary>
    <TestCase(0, 5)>
    <TestCase(512, 512)>
    Public Sub ConvertWrapsAtTheChosenSizeAndUnwrapsAgain(ByVal size As Integer, ByVal rawLength As Integer)
        Dim data() As Byte = {1, 2, 3, 4, 5}
        Dim raw As SaveFormat = Converter.GetSaveFormatByFriendlyName("Raw Save")
        Dim target As SaveFormat = Converter.GetSaveFormatByFriendlyName("Action Replay DS Max")
        ' Online mode takes the header texts from ExtendedData instead of showing a dialog, which
        ' a test run could not answer.
        target.IsOnline = True
        Dim wrapped() As Byte = Converter.Convert(data, raw, target, size)
        Assert.That(wrapped.Length, [Is].EqualTo(500 + rawLength))

        Dim back() As Byte = Converter.Convert(wrapped, target, raw, 0)
        Assert.That(back.Length, [Is].EqualTo(rawLength))
        Assert.That(back.Take(5), [Is].EqualTo(data))
        Assert.That(back.Skip(5), [Is].All.EqualTo(0))
    End Sub

    <Test>
    Public Sub SizeManagerMapsEachEntryToItsBytesAndBack()
        Dim sizes() As String = SizeManager.SizeArray()
        ' For example "8 KB" splits into 8 and "KB", whose index 1 gives 8 * 1024 ^ 1 = 8192,
        ' while "Keep Original Size" is caught first and gives 0.
        Assert.That(sizes.Select(AddressOf SizeManager.Size), [Is].EqualTo({0, 512, 8192, 65536, 131072, 262144, 524288, 1048576, 8388608}))
        Assert.That(sizes.Select(Function(s) SizeManager.GetStringFromInteger(SizeManager.Size(s))), [Is].EqualTo(sizes))
        ' A format may list a size of its own, such as 32 KB, and Form1 reads it back from its text.
        Assert.That(SizeManager.Size(SizeManager.GetStringFromInteger(32768)), [Is].EqualTo(32768))
    End Sub

End Class
