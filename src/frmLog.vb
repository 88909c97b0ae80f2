Public Class frmLog
    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

    Private Sub frmLog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Dieselbe Logdatei, die Form1 beim Senden schreibt; fehlt sie, bleibt die Liste leer.
        Form1.ListBox_Read(lbLogView, Application.StartupPath + "..\log.txt")
    End Sub
End Class
