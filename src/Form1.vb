' Exports flight records from a chosen SQLite database as one text line per flight, appended to a
' yearly file in a chosen folder, and keeps the three path and location boxes between runs.
' Form1_Load reads a three-line settings file next to the executable into TextBox1, TextBox2 and
' TextBox4, and Form1_FormClosed writes them back through BewaarInstellingen. Placeholder texts
' fill empty boxes on both load and save, and Button3 treats those same placeholders as unset. The
' radio buttons choose between exporting every flight and only flights whose start date falls in
' the two pickers' range.
Imports System
Imports System.IO
Imports System.Data.SQLite

Public Class Form1

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim OpenDialog As New OpenFileDialog
        OpenDialog.ShowDialog()
        TextBox1.Text = OpenDialog.FileName

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim Direct As New FolderBrowserDialog
        Direct.ShowDialog()

        TextBox2.Text = Direct.SelectedPath

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim conn As New SQLiteConnection()
        Dim cmd As SQLiteCommand
        ' The connection string is built before the checks below, but the connection is only
        ' opened once both boxes hold a real value.
        conn.ConnectionString = "Data Source=" & TextBox1.Text & ";"
        ' An empty box or the placeholder text from load or save both mean no database has been
        ' chosen.
        If Len(TextBox1.Text) = 0 Or TextBox1.Text = "Database location not set" Then
            MsgBox("You have to select the Basestation.sqb")
            TextBox1.Focus()
            Exit Sub
        End If
        If Len(TextBox2.Text) = 0 Or TextBox2.Text = "Map for logfiles not set" Then
            MsgBox("You have to select a map for the logfiles")
            TextBox2.Focus()
            Exit Sub
        End If

        conn.Open()
        cmd = conn.CreateCommand
        cmd.CommandText = "SELECT count(*) from Flights,Aircraft where Aircraft.AircraftID=Flights.AircraftID"
        Dim reader As SQLiteDataReader = cmd.ExecuteReader()
        Dim Number As Integer
        Dim ModeS, Datum, Tijd, CallSign, Location As String
        Dim TeLoggen As String
        Dim Year As String
        ' COUNT(*) yields a single row, so Number ends up as the total of joined flights and sizes
        ' the progress bar.
        While reader.Read()
            Number = CType(reader.Item(0), Integer)

        End While
        reader.Close()
        ProgressBar1.Minimum = 0
        ' In date-range mode only matching rows advance the bar, so it can stop short of Maximum.
        ProgressBar1.Maximum = Number
        ProgressBar1.Value = 0
        cmd.CommandText = "Select Aircraft.ModeS, Flights.StartTime, Flights.Callsign from Flights,Aircraft where Aircraft.AircraftID=Flights.AircraftID"
        Dim reader2 As SQLiteDataReader = cmd.ExecuteReader()
        Location = TextBox4.Text
        ' Both an empty box and the placeholder text saved by BewaarInstellingen become
        ' "Anonymous".
        If Len(Location) = 0 Then Location = "Anonymous"
        If Location = "Location is Anonymous" Then Location = "Anonymous"
        ' Single quotes are doubled so the value fits inside the quoted SQL literals written
        ' below, e.g. O'Hare becomes O''Hare.
        Location = Location.Replace("'", "''")

        If reader2.HasRows Then
            Me.Cursor = Cursors.WaitCursor
            Dim Teller As Integer = 0
            TextBox3.Text = Teller
            TextBox3.Refresh()
            While reader2.Read()
                ModeS = String.Format(reader2(0))
                ' StartTime is split into date and time text, e.g. 2015-06-01 14:03:22 gives
                ' "2015-06-01" and "14:03:22".
                Datum = Format(reader2(1), "yyyy-MM-dd")

                Tijd = Format(reader2(1), "HH:mm:ss")
                CallSign = String.Format("{0}", reader2(2))
                ' An empty or NULL callsign is written as "---" so the field is never blank.
                If Len(CallSign) = 0 Then CallSign = "---"
                ModeS = ModeS.Replace("'", "''")
                CallSign = CallSign.Replace("'", "''")
                If RadioButton1.Checked Then
                    ' Each exported flight becomes one INSERT IGNORE statement for the
                    ' liveidoffline table, written as text rather than run against this database.
                    TeLoggen = "INSERT IGNORE INTO liveidoffline VALUES ('" & ModeS & "','" & Datum & "','" & Tijd & "','" & CallSign & "','" & Location & "');"
                    TeLoggen = TeLoggen & vbCrLf
                    Year = Format(reader2(1), "yyyy")
                    ' Rows go to a file named after the start year, e.g. "<folder>\2015
                    ' OfflineSBSlog.csv", and AppendAllText creates it if missing, so a second
                    ' export adds to the earlier lines.
                    File.AppendAllText(TextBox2.Text + "\" & Year & " OfflineSBSlog.csv", TeLoggen)
                    Teller = Teller + 1
                    ProgressBar1.Value = ProgressBar1.Value + 1
                    TextBox3.Text = Teller
                    TextBox3.Refresh()
                End If
                If RadioButton2.Checked Then
                    ' The yyyy-MM-dd date and the pickers' Text values are compared as strings,
                    ' not as dates.
                    If Datum >= DateTimePicker1.Text And Datum <= DateTimePicker2.Text Then
                        TeLoggen = "INSERT IGNORE INTO liveidoffline VALUES ('" & ModeS & "','" & Datum & "','" & Tijd & "','" & CallSign & "','" & Location & "');"
                        TeLoggen = TeLoggen & vbCrLf
                        Year = Format(reader2(1), "yyyy")
                        File.AppendAllText(TextBox2.Text + "\" & Year & " OfflineSBSlog.csv", TeLoggen)
                        Teller = Teller + 1
                        ProgressBar1.Value = ProgressBar1.Value + 1
                        TextBox3.Text = Teller
                        TextBox3.Refresh()

                    End If

                End If


            End While
            reader2.Close()
            cmd.Dispose()
            conn.Close()
            Me.Cursor = Cursors.Arrow
            TextBox3.Text = Teller & " records are exported"
        Else
            reader2.Close()
            cmd.Dispose()
            conn.Close()
            MsgBox("No records are exported")
            TextBox3.Text = "No records are exported"
        End If
        MsgBox("Mail your log files to logs@mail.example." + vbCrLf + "Check the size of the files, maybe you have to zip them", vbExclamation)

    End Sub

    Private Sub Form1_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Dim strSettings As String
        Dim str As String
        ' Load reads the same path, so the order of lines written here must match the order Load
        ' assigns them.
        strSettings = Application.StartupPath + "\settings"
        Dim TextToFile As IO.StreamWriter
        TextToFile = IO.File.CreateText(strSettings)
        str = BewaarInstellingen()
        TextToFile.Write(str)
        TextToFile.Flush()
        TextToFile.Close()
        TextToFile = Nothing
    End Sub
    ''' <summary>
    ''' Empty boxes get their placeholder text before saving, so the file always has three lines and
    ''' the next load shows the placeholders.
    ''' </summary>
    Private Function BewaarInstellingen() As String
        BewaarInstellingen = ""
        If Len(TextBox1.Text) = 0 Then TextBox1.Text = "Database location not set"
        If Len(TextBox2.Text) = 0 Then TextBox2.Text = "Map for logfiles not set"
        If Len(TextBox4.Text) = 0 Then TextBox4.Text = "Location is Anonymous"
        BewaarInstellingen = TextBox1.Text & vbCrLf
        BewaarInstellingen = BewaarInstellingen & TextBox2.Text & vbCrLf
        BewaarInstellingen = BewaarInstellingen & TextBox4.Text & vbCrLf

    End Function

    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged
        ' Only the button that becomes checked acts, so the pair of handlers keeps the date
        ' pickers and their labels shown only in date-range mode.
        If (RadioButton1.Checked = True) Then
            DateTimePicker1.Visible = False
            DateTimePicker2.Visible = False
            Label3.Visible = False
            Label4.Visible = False
        End If
    End Sub

    Private Sub RadioButton2_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton2.CheckedChanged
        If (RadioButton2.Checked = True) Then
            DateTimePicker1.Visible = True
            DateTimePicker2.Visible = True
            Label3.Visible = True
            Label4.Visible = True
        End If
    End Sub

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        DateTimePicker1.Visible = False
        DateTimePicker2.Visible = False
        Label3.Visible = False
        Label4.Visible = False
        ' Checking RadioButton1 here starts every session in export-all mode, whatever was chosen
        ' before.
        RadioButton1.Checked = True
        Dim strSettings As String
        Dim Teller As Integer = 0
        strSettings = Application.StartupPath + "\settings"
        ' On first run an empty settings file is created and the boxes get placeholders; the file
        ' only gets content when the form closes.
        If Not IO.File.Exists(strSettings) Then

            Dim SettingsFile As IO.FileStream
            SettingsFile = IO.File.Create(strSettings)
            If Len(TextBox1.Text) = 0 Then TextBox1.Text = "Database location not set"
            If Len(TextBox2.Text) = 0 Then TextBox2.Text = "Map for logfiles not set"
            If Len(TextBox4.Text) = 0 Then TextBox4.Text = "Location is Anonymous"
            SettingsFile.Close()
        Else
            Dim read As IO.StreamReader
            read = IO.File.OpenText(strSettings)

            ' Lees elke Regel van het bestand tot het einde van het bestand.
            While read.Peek >= 0
                Dim line As String

                line = read.ReadLine
                If Teller = 0 Then
                    TextBox1.Text = line
                End If
                If Teller = 1 Then
                    TextBox2.Text = line
                End If
                If Teller = 2 Then
                    TextBox4.Text = line
                End If
                Teller = Teller + 1
            End While
            read.Close()
            read = Nothing
        End If
        MsgBox("Before you proceed with this program" + vbCrLf + "make a copy of your Basestation.sqb" + vbCrLf + vbCrLf + "To prevent a look-up of Basestation " + vbCrLf + "it is better to work with a copy", vbCritical)
    End Sub

    Private Sub Form1_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

    End Sub
End Class
