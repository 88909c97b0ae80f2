' Sends a text message to a named host by running net.exe send. It keeps two text files next to
' the program, with one entry per line: a host list shown in lbHost and a send log shown in lbLog.
' ListBox_Read fills a list from its file at load and when Button1 is clicked. ListBox_Save
' rewrites the whole file after each host add or removal, after each send, and on close. Both
' TextChanged handlers apply one enable rule to btnSend, and picking a host in lbHost feeds
' txtHost, which triggers that rule.
Imports System.IO

Public Class Form1
    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        'Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    ''' <summary>
    ''' Leaves btnSend enabled only when both txtHost and txtMsg are non-empty. The length checks
    ''' always enable it, and the two empty-text checks at the end decide the final state, so their
    ''' order matters. It also warns when either box reaches its MaxLength.
    ''' </summary>
    Private Sub txtMsg_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMsg.TextChanged
        If txtMsg.Text.Length = txtMsg.MaxLength Then
            MsgBox("Max. Anzahl Zeichen erreicht")
        End If

        If txtMsg.Text.Length >= 0 Then
            btnSend.Enabled = True
        End If

        If txtHost.Text.Length = txtHost.MaxLength Then
            MsgBox("Max. Anzahl Zeichen erreicht")
        End If

        If txtHost.Text.Length >= 0 Then
            btnSend.Enabled = True
        End If

        If txtHost.Text = "" Then
            btnSend.Enabled = False
        End If

        If txtMsg.Text = "" Then
            btnSend.Enabled = False
        End If
    End Sub

    Private Sub btnClearMsg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearMsg.Click
        txtMsg.Text = ""
        txtMsg.Focus()
    End Sub

    ''' <summary>
    ''' Mirrors txtMsg_TextChanged with the boxes checked in the other order, so editing either box
    ''' applies the same enable rule to btnSend.
    ''' </summary>
    Private Sub txtHost_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHost.TextChanged
        If txtHost.Text.Length = txtHost.MaxLength Then
            MsgBox("Max. Anzahl Zeichen erreicht")
        End If

        If txtHost.Text.Length >= 0 Then
            btnSend.Enabled = True
        End If

        If txtMsg.Text.Length = txtMsg.MaxLength Then
            MsgBox("Max. Anzahl Zeichen erreicht")
        End If

        If txtMsg.Text.Length >= 0 Then
            btnSend.Enabled = True
        End If

        If txtMsg.Text = "" Then
            btnSend.Enabled = False
        End If

        If txtHost.Text = "" Then
            btnSend.Enabled = False
        End If
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' BEGIN NEU
        Try
            Dim sFile As String
            ' Every handler uses this same path expression, so load, save and reload all work on
            ' one host file.
            sFile = Application.StartupPath + "..\pc.txt"
            ListBox_Read(lbHost, sFile)
        Catch ex As Exception
            MsgBox("Konnte Daten nicht aus Datei lesen! Grund:" + vbNewLine + ex.Message, MsgBoxStyle.Information, "Fehler")
        End Try
        ' A failure reading the log is reported separately and does not stop the rest of Load;
        ' ListBox_Read itself returns quietly when the file does not exist.
        Try
            Dim lFile As String
            lFile = Application.StartupPath + "..\log.txt"
            ListBox_Read(lbLog, lFile)
        Catch ex As Exception
            MsgBox("Logdatei konnte (noch) nicht gelesen werden!" + vbNewLine + "Sie wird erst erstellt, wenn Nachrichten versendet werden!", MsgBoxStyle.Information, "Logdatei")
        End Try
        '
        ' Version auslesen !
        Label3.Text = "v" & Application.ProductVersion
        ' 
        ' Aus lbHost soll ein Eintrag ausgewählt sein !
        ' (HostListe)
        btnSend.Enabled = False
        ' ComboBox1 must hold at least one item, because this line sits outside the Try blocks and
        ' an empty list would throw out of Load.
        ComboBox1.Text = ComboBox1.Items.Item(0)
        ' ENDE NEU
    End Sub

    Private Sub lbHost_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbHost.SelectedIndexChanged
        ' Setting txtHost raises txtHost_TextChanged, which recomputes btnSend.Enabled for the
        ' chosen host.
        txtHost.Text = lbHost.SelectedItem

        txtMsg.Focus()
    End Sub

    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click
        ' BEGIN NEU
        Try
            ' The host is placed unquoted into a command line, so a space, quote, tab or leading
            ' slash would add or change net.exe arguments. The thrown exception lands in the Catch
            ' below and is shown like any send failure.
            If txtHost.Text.IndexOfAny(New Char() {" "c, """"c, ControlChars.Tab}) >= 0 OrElse txtHost.Text.StartsWith("/") Then
                Throw New ArgumentException("Ungültiger Hostname")
            End If
            Shell("net.exe send " & txtHost.Text & " " & txtMsg.Text, AppWinStyle.Hide)
            MsgBox("Nachricht wurde an den Empfänger gesendet!", MsgBoxStyle.Information, "Gesendet")
        Catch ex As Exception
            MsgBox("Konnte Nachricht nicht senden, Grund:" + vbNewLine + vbNewLine + ex.Message, MsgBoxStyle.Information, "Fehler")
        End Try
        ' This runs whether or not the send succeeded, so every click adds a timestamped log line
        ' and rewrites the whole log file.
        Try
            lbLog.Items.Add("An: " & txtHost.Text & ": " & txtMsg.Text & " am: " & Date.Now)
            Dim lFile As String
            lFile = Application.StartupPath + "..\log.txt"
            ListBox_Save(lbLog, lFile)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btnSend_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.MouseHover
        ToolTip1.SetToolTip(btnSend, "Sendet Nachricht an: " & txtHost.Text)
        ' Replaces the tooltip set just above when no host has been entered.
        If txtHost.Text = "" Then
            ToolTip1.SetToolTip(btnSend, "Kein Hostname angegeben")
        End If
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        ' There is no duplicate check, so adding the same host twice stores it twice.
        lbHost.Items.Add(txtHost.Text)
        ' BEGIN NEU
        Try
            Dim sFile As String
            sFile = Application.StartupPath + "..\pc.txt"
            ListBox_Save(lbHost, sFile)
        Catch ex As Exception
            MsgBox("Konnte PCs nicht speichern - nur bis zum Programmende verfügbar! Grund:" + vbNewLine + ex.Message, MsgBoxStyle.Information, "Fehler")
        End Try
    End Sub

    Private Sub lbHost_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbHost.DoubleClick
        lbHost.Items.Remove(lbHost.SelectedItem)
        ' Saves at once so the file matches the list; if the save fails, the removal exists only
        ' in memory, and Form1_Closed tries to save again.
        Try
            Dim sFile As String
            sFile = Application.StartupPath + "..\pc.txt"
            ListBox_Save(lbHost, sFile)
        Catch ex As Exception
            MsgBox("Konnte PCs nicht speichern - nur bis zum Programmende verfügbar! Grund:" + vbNewLine + ex.Message, MsgBoxStyle.Information, "Fehler")
        End Try
    End Sub

    ''' <summary>
    ''' Overwrites sFile with one line per item in list order, writing each item in its string form.
    ''' </summary>
    Sub ListBox_Save(ByVal ListBox As ListBox, ByVal sFile As String)
        Dim sWriter As StreamWriter
        ' The counter is a Short, so a list of more than 32767 items would overflow it.
        Dim lCount As Short

        sWriter = New StreamWriter(sFile)

        For lCount = 0 To ListBox.Items.Count - 1
            sWriter.WriteLine(ListBox.Items.Item(lCount))
        Next
        sWriter.Close()
    End Sub

    ''' <summary>
    ''' Replaces the list contents with the file's lines. A missing file leaves the list empty
    ''' without throwing, while other I/O errors go up to the caller's Try.
    ''' </summary>
    Shared Sub ListBox_Read(ByVal ListBox As ListBox, ByVal sFile As String)
        Dim sReader As StreamReader
        Dim sLine As String
        Dim fInfo As FileInfo

        ListBox.Items.Clear()

        ' Existenz der Datei überprüfen
        fInfo = New FileInfo(sFile)
        If fInfo.Exists = False Then
            Exit Sub
        End If

        sReader = New StreamReader(sFile)

        Do
            sLine = sReader.ReadLine()
            ' ReadLine returns Nothing only at end of file, so empty lines still become empty
            ' entries.
            If IsNothing(sLine) Then
                Exit Do
            End If
            ListBox.Items.Add(sLine)

        Loop
        sReader.Close()
    End Sub

    Private Sub Form1_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Try
            Dim sFile As String
            sFile = Application.StartupPath + "..\pc.txt"
            ListBox_Save(lbHost, sFile)
        Catch ex As Exception
            MsgBox("Konnte PCs nicht speichern! Grund:" + vbNewLine + ex.Message, MsgBoxStyle.Information, "Fehler")
        End Try
    End Sub

    ''' <summary>
    ''' Reloads lbHost from the file, replacing whatever the list currently holds.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            Dim sFile As String
            sFile = Application.StartupPath + "..\pc.txt"
            ListBox_Read(lbHost, sFile)
        Catch ex As Exception
            MsgBox("Konnte Daten nicht aus Datei lesen! Grund:" + vbNewLine + ex.Message, MsgBoxStyle.Information, "Fehler")
        End Try
    End Sub

    ''' <summary>
    ''' Type-ahead completion: looks for an item that starts with the text before the caret plus the
    ''' typed key, selects it, and highlights the completed tail.
    ''' </summary>
    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        Dim Index As Integer
        Dim TypedString As String
        With ComboBox1

            'Bei Backspace-Eingaben
            If Char.IsControl(e.KeyChar) Then Exit Sub

            'Dadurch werden alle Zeichen, die getippt wurden geprüft...!
            TypedString = .Text.Substring(0, .SelectionStart) & e.KeyChar

            'Das hier bewirkt, dass der Variablen Index die position des ersten Gültigen Wertes übergeben wird, dessen Anfang  mit dem Text übereinstimmt, 
            'der vorher der Variablen TypedString zugewiesen wurde... Vorhanden ist! Ansonsten wird es -1 sein!
            Index = .FindStringExact(TypedString)
            ' Tries an exact match first, then a prefix match. Example: with items Apple and
            ' Apricot, text Ap and the caret at 2, typing r gives Apr; there is no exact match, so
            ' FindString returns Apricot at index 1.
            If Index = -1 Then Index = .FindString(TypedString)

            'Falls kein Text gefunden wurde oder -1, bleibt die Auswahl auf der Vorherigen Position!
            If Index = -1 Then Exit Sub
            .SelectedIndex = Index

            'Dadurch, dass SelectionStart nun die neuen daten zugewiesen sind(Länge des Textes) wird der Text markiert, also Hervorgehoben...
            'und zwar von Position x(Nach dem Punkt des Getippten Textes) bis Position x(Länge der zusatzeingabe) durch SelectionLength bestimmt...
            .SelectionStart = TypedString.Length
            ' Continuing the example, SelectionStart is 3 and the length is 7 minus 3, which is 4,
            ' so icot is highlighted and the next key replaces it.
            .SelectionLength = .Text.Length - .SelectionStart
            ' Marks the key as handled because the selected text already contains it; otherwise it
            ' would be inserted a second time.
            e.Handled = True
        End With

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim LogView As frmLog
        ' Each click creates a new log window and shows it modeless.
        LogView = New frmLog
        LogView.Show()
    End Sub

End Class
