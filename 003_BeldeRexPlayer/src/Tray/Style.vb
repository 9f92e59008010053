Imports BeldeRex.MLI
Imports BeldeRex.FileSystem
Namespace Tray
Public Class style
    Private _zoek As New Folders
    Private _pad As String = My.Application.Info.DirectoryPath & "\Styles"
    Private _il As System.Windows.Forms.ImageList
    ''' <summary>
    ''' _data and _bestanden are parallel lists: the lowercased key at index i in _data names the
    ''' image file whose full path is at index i in _bestanden.
    ''' </summary>
    Private _data As New Collections.ObjectModel.Collection(Of String)
    Private _bestanden As New Collections.ObjectModel.Collection(Of String)
    Private _naam As String = ""
    Private _taal As String = ""
    ''' <summary>
    ''' Stays Nothing until a scan succeeds, then holds full folder paths in the order the search
    ''' returned them.
    ''' </summary>
    Private _mappen As Collections.ObjectModel.Collection(Of String)

    Public Event NieuweStijl(ByVal sender As Object, ByVal e As NieuweStijlEventArgs)

    ''' <summary>
    ''' Loads the zwart folder; a missing Styles folder, style folder or style file makes
    ''' construction throw.
    ''' </summary>
    Public Sub New(ByVal il As System.Windows.Forms.ImageList, ByVal tl As String)
        _il = il : _taal = tl
        Inlezen()
        LaadImages("zwart")
    End Sub
    Public Sub New(ByVal il As System.Windows.Forms.ImageList, ByVal tl As String, ByVal stijl As String)
        _il = il : _taal = tl
        Inlezen()
        LaadImages(stijl)
    End Sub

    ''' <summary>
    ''' Only subfolders that hold a style.renvobex file count as styles. A missing Styles folder
    ''' throws.
    ''' </summary>
    Private Sub Inlezen()
        Try
            If IO.Directory.Exists(_pad) Then
                _zoek.Path = _pad
                _zoek.StartWithoutThread()
                ' A fresh list is built on every scan, so folders removed since the previous scan
                ' drop out of both AlleStylen and LaadImages(Integer).
                _mappen = New Collections.ObjectModel.Collection(Of String)
                For Each map In _zoek.FoldersStringCollection()
                    If IO.File.Exists(map & "\style.renvobex") Then _mappen.Add(map)
                Next
            Else : Throw New Exception
            End If
        Catch ex As Exception : Throw ex : End Try
    End Sub

    ''' <summary>
    ''' Each access rescans and rereads every style file. It returns one ListViewItem per style,
    ''' bold for the style saved in the stijl setting (default zwart).
    ''' </summary>
    Public ReadOnly Property AlleStylen() As Microsoft.VisualBasic.Collection
        Get
            Dim kol As New Microsoft.VisualBasic.Collection
            ' The folder list is taken after the rescan, so it holds the styles there are now.
            Inlezen()
            Dim mappen As Collections.ObjectModel.Collection(Of String) = _mappen
            For Each item In mappen
                Dim bestand As String = item & "\style.renvobex"
                Dim sr As New IO.StreamReader(bestand)
                Dim heet As String = "" : Dim copy As String = "" : Dim aut As String = ""

                Dim s(1) As String
                While sr.EndOfStream = False
                    Dim regel As String = sr.ReadLine()
                    ' Each line is key;value. A key starting with nm names the style in the
                    ' language whose code ends the key: with _taal "en", the line "nmen;Black" sets
                    ' the name to Black.
                    s = Split(regel, ";")
                    ' Only the first two lowercased characters mark a name line; the end of the
                    ' key is lowercased but _taal is not, so a match needs a lowercase language
                    ' code.
                    Select Case Left(LCase(s(0)), 2)
                        Case "nm" : If Right(LCase(s(0)), _taal.Length) = _taal Then heet = s(1)
                        Case Else
                            Select Case s(0)
                                Case "aut" : aut = s(1)
                                Case "cop"
                                    copy = Replace(s(1), "(c)", "©") : copy = Replace(copy, "(r)", "®")
                                Case Else : End Select
                    End Select
                End While
                ' Without a name for the current language, the folder name is shown instead.
                If heet = "" Then heet = IO.Path.GetFileName(item)
                sr.Close()

                Dim mapnaam As String = IO.Path.GetFileName(item)
                ' The text is the display name, but Tag holds the folder name, which is the value
                ' LaadImages(String) and the stijl setting expect.
                Dim li As New ListViewItem(heet) : li.SubItems.Add(aut) : li.SubItems.Add(copy) : li.Tag = mapnaam
                If My.Application.instel("stijl", "zwart").GetString() = mapnaam Then li.Font = New Font(li.Font, FontStyle.Bold)
                kol.Add(li)
            Next
            Return kol
        End Get
    End Property

    Public Sub ZetTaal(ByVal tl As String)
        _taal = tl
    End Sub
    ''' <summary>
    ''' The index counts from 0 in the latest scan, while the Collection from AlleStylen counts from
    ''' 1, so its item 1 matches index 0 here.
    ''' </summary>
    Public Sub LaadImages(ByVal index As Integer)
        Dim mapnaam As String = IO.Path.GetFileName(_mappen(index))
        LaadImages(mapnaam)
    End Sub
    Public Sub LaadImages(ByVal stijl As String)
        Dim map As String = _pad & "\" & stijl
        Dim bestand As String = map & "\style.renvobex"
        ' The check comes before anything is cleared, so an unknown style throws
        ' StijlBestaadNietExceptie and leaves the loaded name and images unchanged.
        If IO.Directory.Exists(map) AndAlso IO.File.Exists(bestand) Then
            Dim sr As New IO.StreamReader(bestand)
            ' Clearing first keeps keys from the previous style from mixing with this one.
            _naam = ""
            _data.Clear()
            _bestanden.Clear()
            Dim s(1) As String
            While sr.EndOfStream = False
                Dim regel As String = sr.ReadLine()
                s = Split(regel, ";")
                ' A line without a semicolon, such as a blank line, holds no key and value.
                If s.Length < 2 Then Continue While
                Select Case Left(LCase(s(0)), 2)
                    Case "nm" : If Right(LCase(s(0)), _taal.Length) = _taal Then _naam = s(1)
                    Case Else
                        Select Case s(0)
                            Case "aut", "cop"
                            Case Else
                                ' Keys are lowercased and paths are made relative to the style
                                ' folder: "Play;p.png" in zwart stores key play with path
                                ' _pad\zwart\p.png. With a duplicate key, IndexOf finds the first
                                ' one.
                                _data.Add(LCase(s(0)))
                                _bestanden.Add(map & "\" & s(1))
                        End Select
                End Select
            End While
            If _naam = "" Then _naam = stijl
            sr.Close()
            ' The images are replaced before the event is raised, so a handler already reads the
            ' new images.
            OpenAfbeeldingen()
            RaiseEvent NieuweStijl(Me, New NieuweStijlEventArgs(stijl))
        Else : Throw New StijlBestaadNietExceptie
        End If
    End Sub
    Private Sub OpenAfbeeldingen()
        ' The order is fixed as play, pause, stop, next, prev at indexes 0 to 4; TrayControl reads
        ' the images by these positions.
        _il.Images.Clear()
        _il.Images.Add(Image.FromStream(IO.File.OpenRead(_bestanden(_data.IndexOf("play")))))
        _il.Images.Add(Image.FromStream(IO.File.OpenRead(_bestanden(_data.IndexOf("pause")))))
        _il.Images.Add(Image.FromStream(IO.File.OpenRead(_bestanden(_data.IndexOf("stop")))))
        _il.Images.Add(Image.FromStream(IO.File.OpenRead(_bestanden(_data.IndexOf("next")))))
        _il.Images.Add(Image.FromStream(IO.File.OpenRead(_bestanden(_data.IndexOf("prev")))))
    End Sub
End Class
Public Class StijlBestaadNietExceptie : Inherits Exception : End Class
''' <summary>
''' Carries the folder name of the style just loaded.
''' </summary>
Public Class NieuweStijlEventArgs : Inherits EventArgs
    Private _stijl As String
    Public Sub New(ByVal stijl As String)
        _stijl = stijl
    End Sub
    Public ReadOnly Property Stijl()
        Get
            Return _stijl
        End Get
    End Property
End Class
End Namespace
