' Converts a save file from one format to another offline through a Windows form. On load, the
' source and target lists are filled from the converter's formats. Choosing a target refills the
' size list. A valid input path enables the convert button, which reads the file, converts it at
' the chosen size and writes the result where the user picks.
Imports SaveFormatInterface.Interfaces
Imports SaveConverterNDS

Public Class Form1
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim file_types As List(Of SaveFormat) = Converter.GetSaveFormats
        Dim temp(file_types.Count - 1) As String
        For i As Integer = 0 To file_types.Count - 1
            temp(i) = file_types(i).FriendlyName
        Next
        ' Sorting starts at index 1, so the first format keeps its place and becomes the default
        ' in both lists; with four formats only entries 1 to 3 are sorted.
        Array.Sort(temp, 1, temp.Length - 1)
        cbTarget.Items.AddRange(temp)
        ' Setting the index raises cbTarget_SelectedIndexChanged, which fills cbSize before any
        ' conversion can run.
        cbTarget.SelectedIndex = 0
        cbSource.Items.AddRange(temp)
        cbSource.SelectedIndex = 0
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim source As SaveFormat = Converter.GetSaveFormatByFriendlyName(CStr(cbSource.SelectedItem))
        Dim target As SaveFormat = Converter.GetSaveFormatByFriendlyName(CStr(cbTarget.SelectedItem))
        ' Both formats are marked offline and given the input path; the target gets the input path
        ' too, not the save path.
        source.IsOnline = False
        source.Filename = txtInput.Text
        target.IsOnline = False
        target.Filename = txtInput.Text

        SaveFileDialog1.Filter = "Target Format (*." & target.FileExtension & ")|*." & target.FileExtension & "|All Files (*.*)|*.*"
        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then

            Dim newData() As Byte
            Dim size As Integer
            ' The size label picked in cbSize is turned back into a number by SizeManager.
            size = SizeManager.Size(CStr(cbSize.SelectedItem))
            newData = Converter.Convert(System.IO.File.ReadAllBytes(txtInput.Text), source, target, size)

            My.Computer.FileSystem.WriteAllBytes(SaveFileDialog1.FileName, newData, False)
            MessageBox.Show("Conversion Successful!")

        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Close()
    End Sub

    Private Sub txtInput_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtInput.TextChanged
        ' The button tracks whether the text names an existing file, whether typed or set by the
        ' open dialog.
        Button1.Enabled = IO.File.Exists(txtInput.Text)
    End Sub

    Private Sub btnBrowse1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse1.Click
        OpenFileDialog1.ShowDialog()
    End Sub

    Private Sub OpenFileDialog1_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk
        ' FileOk fires only when a file is accepted, so cancelling leaves the path unchanged.
        txtInput.Text = OpenFileDialog1.FileName
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        AboutBox1.Show()
    End Sub

    Private Sub cbTarget_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbTarget.SelectedIndexChanged
        Dim target_format As SaveFormat = Converter.GetSaveFormatByFriendlyName(CStr(cbTarget.SelectedItem))

        cbSize.Items.Clear()
        ' An empty FileSize list offers every known size; otherwise only the target's own sizes
        ' are listed.
        If target_format.FileSize.Length = 0 Then
            cbSize.Items.AddRange(SizeManager.SizeArray())
        Else
            For Each S As Integer In target_format.FileSize
                cbSize.Items.Add(SizeManager.GetStringFromInteger(S))
            Next
        End If
        cbSize.SelectedIndex = 0 'choose first option
    End Sub
End Class
