Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports NUnit.Framework
Imports SaveConverterNDS

Public Class Form1Tests

    ''' <summary>
    ''' Searches nested controls too and takes the first match; a name with no match leaves an empty
    ''' array, so indexing it throws.
    ''' </summary>
    Private Shared Function Find(Of T As Control)(ByVal form As Form, ByVal name As String) As T
        Return CType(form.Controls.Find(name, True)(0), T)
    End Function

    <Test>
    Public Sub TheWindowListsTheFormatsAndEnablesConvertOnlyForAnExistingFile()
        Using window As New Offline_Save_Converter.Form1
            window.Show()
            Dim names() As String = Find(Of ComboBox)(window, "cbSource").Items.Cast(Of String).ToArray()
            Assert.That(names(0), [Is].EqualTo("Raw Save"))
            ' Past the raw entry the names must be sorted and be exactly the three plug-in
            ' formats, whatever order the plug-in lists them in.
            Assert.That(names.Skip(1), [Is].Ordered)
            Assert.That(names.Skip(1), [Is].EquivalentTo({"Action Replay DS Media Edition", "Action Replay DSi", "Action Replay DS Max"}))
            Assert.That(Find(Of ComboBox)(window, "cbTarget").Items, [Is].EqualTo(names))
            Assert.That(Find(Of ComboBox)(window, "cbSize").Items, [Is].EqualTo(SizeManager.SizeArray()))

            Dim input As TextBox = Find(Of TextBox)(window, "txtInput")
            Dim convert As Button = Find(Of Button)(window, "Button1")
            ' GetTempFileName creates an empty file, so the path really exists; after deleting it,
            ' setting the same text again must disable the button, so the window is expected to
            ' test the file on each text change rather than remember the earlier result.
            Dim existing As String = Path.GetTempFileName()
            input.Text = existing
            Assert.That(convert.Enabled, [Is].True)
            input.Text = ""
            Assert.That(convert.Enabled, [Is].False)
            File.Delete(existing)
            input.Text = existing
            Assert.That(convert.Enabled, [Is].False)
        End Using
    End Sub

    <Test>
    Public Sub AboutOpensTheAboutBoxAndCloseClosesTheWindow()
        Dim window As New Offline_Save_Converter.Form1
        window.Show()
        Dim about As LinkLabel = Find(Of LinkLabel)(window, "LinkLabel1")
        ' LinkClicked can only be raised from inside the control, so the protected OnLinkClicked
        ' is invoked through reflection with the label's first link, as a real click would.
        GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(about, {New LinkLabelLinkClickedEventArgs(about.Links(0))})
        ' OpenForms is indexed by the form's Name and gives Nothing when no such form is open.
        Dim box As Form = Application.OpenForms("AboutBox1")
        Assert.That(box, [Is].Not.Null)
        Assert.That(Find(Of Label)(box, "LabelProductName").Text, [Is].EqualTo("Offline NDS Save File Type Converter"))
        Find(Of Button)(box, "OKButton").PerformClick()
        Assert.That(box.Visible, [Is].False)

        Find(Of Button)(window, "btnClose").PerformClick()
        ' The window is not in a Using block because Close on a form shown without ShowDialog
        ' disposes it, which is what this checks.
        Assert.That(window.IsDisposed, [Is].True)
    End Sub

End Class
