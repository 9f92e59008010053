' Shows an about dialog whose captions come from the Languages lookup passed to the constructor,
' so it must be set before the Load event reads it; the title line pairs the application title
' with the running executable's product version.
Imports BeldeRex.MLI
Imports System.Windows.Forms
Imports System.Diagnostics

Public Class FrmOver
    Dim _tl As Languages
    'de velden worden meegegeven vanaf het hoofdscherm
    Public Sub New(ByVal tl As Languages)

        'de declaraties maken het formulier klaar voor stap 2
        InitializeComponent()
        _tl = tl

    End Sub

    Private Sub FrmOver_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'de formulieronderdelen worden ingevuld
        Me.lblTVD.Text = _tl.Value("tvd")
        Me.knpSluit.Text = _tl.Value("slt")
        Me.Text = _tl.Value("over") & " " & My.Application.Info.Title

        ' Reads the version resource of the executable file on disk, not the assembly version.
        Dim FV As FileVersionInfo = FileVersionInfo.GetVersionInfo(System.Windows.Forms.Application.ExecutablePath)
        Me.lblRENVOBEXPl.Text = My.Application.Info.Title & " " & FV.ProductVersion
        FV = Nothing
    End Sub


    Private Sub LnlRENVOBEX_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LnlRENVOBEX.LinkClicked
        Process.Start(My.Application.mseweb)
    End Sub
End Class
