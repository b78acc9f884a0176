' Collects a game name, save name and save description for a save file, using the .nds ROM beside
' it to find a four-character game code. ShowDialog stores the save path and shows the form, whose
' Load handler derives the ROM path, reads the code and fills the game name from that code's text
' file under gamedb in the working directory. Pressing OK writes the game name back to that file,
' so it is offered again for later saves of the same game.
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.IO

Public Class DUCDialog


    ''' <summary>
    ''' Stays "####" unless Load reads a four-character code.
    ''' </summary>
    Dim _gamecode As String = "####"
    ''' <summary>
    ''' Set only when Load finds a valid code; while it is empty, OK writes nothing.
    ''' </summary>
    Dim titlefilename As String = ""
    Dim _filename As String = ""

    ''' <summary>
    ''' The path must be stored before MyBase.ShowDialog raises Load, which reads it.
    ''' </summary>
    Public Shadows Function ShowDialog(ByVal Filename As String, ByVal SaveDescription As String, ByVal EnableCustomDesc As Boolean) As System.Windows.Forms.DialogResult
        _filename = Filename

        txtSaveDesc.Text = SaveDescription
        txtSaveDesc.ReadOnly = (Not EnableCustomDesc)
        Return MyBase.ShowDialog()
    End Function

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If Not String.IsNullOrEmpty(titlefilename) Then
            Dim dirName As String = Path.GetDirectoryName(titlefilename)
            If Not Directory.Exists(dirName) Then
                Directory.CreateDirectory(dirName)
            End If
            ' Overwrites any title stored for this code, even when the text is unchanged.
            File.WriteAllText(titlefilename, txtGameName.Text)
        End If

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Public ReadOnly Property GameName() As String
        Get
            Return txtGameName.Text
        End Get
    End Property
    Public ReadOnly Property SaveName() As String
        Get
            Return txtSaveName.Text
        End Get
    End Property
    Public ReadOnly Property SaveDescription()
        Get
            Return txtSaveDesc.Text
        End Get
    End Property

    Public Shared Function GetGameCode(ByVal Filename As String) As String
        Dim RetS As String
        Dim FS As New FileStream(Filename, FileMode.Open, FileAccess.Read)
        Dim BR As New BinaryReader(FS)
        ' Reads the four bytes at offset 0x0C; a file shorter than 16 bytes gives fewer bytes,
        ' hence a shorter string, which Load's length test rejects.
        BR.BaseStream.Position = &HC
        RetS = System.Text.Encoding.UTF8.GetString(BR.ReadBytes(4))
        FS.Close()
        Return RetS
    End Function


    Private Sub DUCDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim gamecode As String = ""

        ' Internal game database will be a bit of a pain right now...
        Dim romfilename As String

        Dim finfo As New System.IO.FileInfo(_filename)
        ' Strips the save extension and adds .nds, e.g. "Game.1.sav" loses ".1.sav" and becomes
        ' "Game.nds"; Escape keeps the dots literal and "$" anchors the match at the end.
        romfilename = finfo.Directory.FullName + "/" + System.Text.RegularExpressions.Regex.Replace(finfo.Name, System.Text.RegularExpressions.Regex.Escape("." + SaveExtension(finfo.Name)) + "$", "") + ".nds"
        If Not System.IO.File.Exists(romfilename) Then
            ' Falls back to the full save name plus .nds, e.g. "Game.sav.nds".
            romfilename = finfo.Directory.FullName + "/" + finfo.Name + ".nds"
        End If

        If System.IO.File.Exists(romfilename) Then
            gamecode = GetGameCode(romfilename)
        End If

        If gamecode = "" Then
            _filename = (finfo.Directory.FullName + "/" + finfo.Name + ".nds")
            If System.IO.File.Exists(romfilename) Then
                gamecode = GetGameCode(romfilename)
            End If
        End If

        ' Only a four-character code loads and stores a remembered title and replaces "####".
        If gamecode <> "" AndAlso gamecode.Length = 4 Then
            titlefilename = System.Environment.CurrentDirectory + "/gamedb/" + gamecode + ".txt"
            If File.Exists(titlefilename) Then
                txtGameName.Text = System.IO.File.ReadAllText(titlefilename)
            End If
            _gamecode = gamecode
        End If
    End Sub


    ''' <summary>
    ''' "a.sav" gives "sav", "a.1.sav" gives "1.sav" because the one-character part is numeric,
    ''' "a.b.sav" gives "sav", and a name with no dot gives an empty string.
    ''' </summary>
    Private Function SaveExtension(ByVal Filename As String) As String
        Dim Parts() As String = Filename.Split(New Char() {"."c})
        If Parts.Length = 2 Then
            Return Parts(1)
        ElseIf Parts.Length < 2 Then
            Return ""
        ElseIf Parts(Parts.Length - 2).Length = 1 Then
            If IsNumeric(Parts(Parts.Length - 2)) Then
                Return Parts(Parts.Length - 2) + "." + Parts(Parts.Length - 1)
            Else
                Return Parts(Parts.Length - 1)
            End If
        Else
            Return Parts(Parts.Length - 1)
        End If
    End Function

End Class
