Imports System.IO
Imports System.Text
Imports System.Windows.Forms
Imports NUnit.Framework
Imports SaveFormatInterface.Interfaces

<Assembly: Apartment(Threading.ApartmentState.STA)>

''' <summary>The plug-in's formats, reached as the host reaches them.</summary>
Public Class PluginTests

    ''' <summary>
    ''' The raw save body shared by every test; each assertion compares a copy of it, so its five
    ''' bytes must stay unchanged.
    ''' </summary>
    Private Shared ReadOnly Raw() As Byte = {1, 2, 3, 4, 5}

    ''' <summary>
    ''' A new collection is built on each call, so IsOnline, Filename and ExtendedData set in one
    ''' test do not carry into another; an unknown name gives Nothing.
    ''' </summary>
    Private Shared Function PluginFormat(ByVal name As String) As SaveFormat
        Return New ARDS.Formats().SaveFormats.Find(Function(f) f.FriendlyName = name)
    End Function

    ''' <summary>An ASCII field of a header, without its zero padding.</summary>
    Private Shared Function Field(ByVal data() As Byte, ByVal offset As Integer, ByVal length As Integer) As String
        ' Decodes the field as ASCII and drops the trailing zero characters that pad it to its
        ' fixed length.
        Return Encoding.ASCII.GetString(data, offset, length).TrimEnd(Chr(0))
    End Function

    ''' <summary>
    ''' Media Edition and DSi headers are 164 bytes and the DS Max header 500; the raw save follows
    ''' the header unchanged, and ToRaw must cut exactly that header off.
    ''' </summary>
    <TestCase("Action Replay DS Media Edition", 164)>
    <TestCase("Action Replay DSi", 164)>
    <TestCase("Action Replay DS Max", 500)>
    Public Sub OnlineToTypeAddsTheHeaderAndToRawTakesItOff(ByVal name As String, ByVal headerLength As Integer)
        Dim format As SaveFormat = PluginFormat(name)
        format.IsOnline = True
        Dim wrapped() As Byte = format.ToType(Raw)
        Assert.That(wrapped.Length, [Is].EqualTo(headerLength + Raw.Length))
        Assert.That(wrapped.Skip(headerLength), [Is].EqualTo(Raw))
        Assert.That(format.ToRaw(wrapped), [Is].EqualTo(Raw))
    End Sub

    <Test>
    Public Sub ExtendedDataFillsTheMediaEditionTextsAndEmptyOnesFallBack()
        Dim format As SaveFormat = PluginFormat("Action Replay DS Media Edition")
        format.IsOnline = True
        ' The texts are split on 'ÿ' into game name, save name and note; "__" is read back as a
        ' single "_", giving "My_Game" in the 23 bytes at offset 4.
        format.ExtendedData = "My__GameÿSave_y 1ÿA note"
        Dim header() As Byte = format.ToType(Raw)
        Assert.That(Field(header, 4, 23), [Is].EqualTo("My_Game"))
        ' "_y" stands for 'ÿ', which ASCII writes as '?'.
        Assert.That(Field(header, 32, 31), [Is].EqualTo("Save? 1"))
        Assert.That(Field(header, 65, 70), [Is].EqualTo("A note"))

        ' An empty game name falls back to "Converted Saves", and a missing note falls back to a
        ' text starting "Conversion code by".
        format.ExtendedData = "ÿOnly a save name"
        header = format.ToType(Raw)
        Assert.That(Field(header, 4, 23), [Is].EqualTo("Converted Saves"))
        Assert.That(Field(header, 32, 31), [Is].EqualTo("Only a save name"))
        Assert.That(Field(header, 65, 70), Does.StartWith("Conversion code by"))
    End Sub

    <Test>
    Public Sub OfflineToTypeAsksWithTheRememberedTitleAndOkStoresIt()
        ' A random folder keeps concurrent or repeated runs from sharing the gamedb files.
        Dim folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Dim gamedb As String = Path.Combine(folder, "gamedb")
        Directory.CreateDirectory(gamedb)
        Dim rom(15) As Byte
        ' The four bytes at 0xC of the ROM are the code the dialog is expected to look up as
        ' gamedb\ABCD.txt.
        Encoding.ASCII.GetBytes("ABCD").CopyTo(rom, &HC)
        File.WriteAllBytes(Path.Combine(folder, "game.nds"), rom)
        File.WriteAllText(Path.Combine(gamedb, "ABCD.txt"), "Remembered Title")
        Dim oldDirectory As String = Environment.CurrentDirectory
        ' The dialog is expected to find gamedb relative to the current directory; the old one is
        ' restored in Finally.
        Environment.CurrentDirectory = folder

        Dim shownTitle As String = Nothing
        ' ToType blocks in a modal dialog, so a Windows Forms timer, ticking on this thread while
        ' the dialog pumps messages, finds the dialog every 100 ms, records the shown name and
        ' presses its accept button.
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each dialog As Form In Application.OpenForms
                                       If TypeOf dialog Is ARDS.DUCDialog Then
                                           timer.Stop()
                                           shownTitle = dialog.Controls.Find("txtGameName", True)(0).Text
                                           ' The dialog has read the title; OK must write it back.
                                           Directory.Delete(gamedb, True)
                                           dialog.AcceptButton.PerformClick()
                                           Exit For
                                       End If
                                   Next
                               End Sub
        Try
            Dim format As SaveFormat = PluginFormat("Action Replay DS Media Edition")
            format.IsOnline = False
            ' The ROM is expected to be found beside the save under the same name with the .nds
            ' extension.
            format.Filename = Path.Combine(folder, "game.sav")
            timer.Start()
            Dim header() As Byte
            ' Another program holding the ROM open for reading must not stop the dialog reading it.
            Using other As New FileStream(Path.Combine(folder, "game.nds"), FileMode.Open, FileAccess.Read, FileShare.Read)
                header = format.ToType(Raw)
            End Using
            Assert.That(shownTitle, [Is].EqualTo("Remembered Title"))
            Assert.That(Field(header, 4, 23), [Is].EqualTo("Remembered Title"))
            ' gamedb was deleted before OK, so this file exists again only if OK recreates the
            ' folder and writes the title.
            Assert.That(File.ReadAllText(Path.Combine(gamedb, "ABCD.txt")), [Is].EqualTo("Remembered Title"))
        Finally
            ' Runs even when an assertion fails, so the timer stops, the current directory is
            ' restored and the temporary folder is removed.
            timer.Dispose()
            Environment.CurrentDirectory = oldDirectory
            Directory.Delete(folder, True)
        End Try
    End Sub

End Class
