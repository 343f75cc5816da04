Imports System.Data.SQLite
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Drives the real Form1 through its own controls. MsgBox and the file dialogs are modal: the timer
' closes each one, noting a message box's text in Said and answering any other window, once the
' start's warning is seen, with the next Answer.
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' Ticks every 50 ms because MsgBox and the file dialogs block the test in their own message
    ''' loop. A WinForms timer still ticks inside that loop, so it can close them and let the
    ''' blocked call return.
    ''' </summary>
    Private WithEvents Closer As New Timer With {.Interval = 50}
    ''' <summary>
    ''' Holds the texts of closed message boxes in the order they were closed. Tests clear it before
    ''' a step when they check only that step's messages.
    ''' </summary>
    Private Said As New List(Of String)
    ''' <summary>
    ''' Holds one handler per expected non-message-box window, used first in, first out. A tick that
    ''' meets such a window with the queue empty throws from Dequeue.
    ''' </summary>
    Private Answers As New Queue(Of Action(Of Form))
    Private Window As Form1
    ''' <summary>
    ''' The constructor keeps any existing file's bytes in SettingsBefore and deletes the file, so
    ''' each test starts with no saved settings. Dispose restores it.
    ''' </summary>
    Private SettingsFile As String = Path.Combine(Application.StartupPath, "settings")
    Private SettingsBefore As Byte()
    ''' <summary>
    ''' xUnit builds a new class instance per test, so each test gets its own random temp folder.
    ''' </summary>
    Private Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

    ''' <summary>
    ''' Settings must be gone before any Form1 opens, so the placeholders are what the window shows.
    ''' </summary>
    Public Sub New()
        If File.Exists(SettingsFile) Then SettingsBefore = File.ReadAllBytes(SettingsFile)
        File.Delete(SettingsFile)
        Directory.CreateDirectory(Folder)
        Closer.Start()
    End Sub

    ''' <summary>
    ''' Closing the window saves its boxes to the settings file, as ClosingKeepsSettingsForNextStart
    ''' checks. The delete and restore must therefore come after the close.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If Window IsNot Nothing AndAlso Not Window.IsDisposed Then Window.Close()
        Closer.Stop()
        File.Delete(SettingsFile)
        If SettingsBefore IsNot Nothing Then File.WriteAllBytes(SettingsFile, SettingsBefore)
        Directory.Delete(Folder, True)
    End Sub

    Private Sub Closer_Tick(sender As Object, e As EventArgs) Handles Closer.Tick
        ' The forms are copied to a list because closing one inside the loop changes OpenForms. A
        ' form with a private msgbox_text field counts as a message box: its text is recorded and
        ' it is closed. Any other form except Window gets the next Answer, but only once a message
        ' has been seen. So the main window started through Main is left alone until the start
        ' warning is gone.
        For Each Dialog As Form In Application.OpenForms.Cast(Of Form)().ToList()
            Dim Text As FieldInfo = Dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            If Text IsNot Nothing Then
                Said.Add(Text.GetValue(Dialog))
                Dialog.Close()
            ElseIf Dialog IsNot Window AndAlso Said.Any() Then
                Answers.Dequeue()(Dialog)
            End If
        Next
    End Sub

    Private Sub Open()
        Window = New Form1
        Window.Show()
    End Sub

    ''' <summary>
    ''' Finds only top-level controls and returns Nothing for an unknown name. Returning Object lets
    ''' callers use Text, Checked or PerformClick through late binding.
    ''' </summary>
    Private Function Find(Name As String) As Object
        Return Window.Controls(Name)
    End Function

    ''' <summary>
    ''' First throws when no button has exactly this text, failing the test.
    ''' </summary>
    Private Shared Function Button(Dialog As Form, Text As String) As Button
        Return Dialog.Controls.OfType(Of Button)().First(Function(b) b.Text = Text)
    End Function

    ''' <summary>
    ''' Always targets Folder\Basestation.sqb, which SQLite creates on open. The whole script runs
    ''' as one command.
    ''' </summary>
    Private Function MakeDatabase(Script As String) As String
        Dim Database As String = Path.Combine(Folder, "Basestation.sqb")
        Using conn As New SQLiteConnection("Data Source=" & Database & ";")
            conn.Open()
            Using cmd As SQLiteCommand = conn.CreateCommand()
                cmd.CommandText = Script
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Return Database
    End Function

    ''' <summary>
    ''' Fills the three boxes export reads. The location carries an apostrophe so the output shows
    ''' it doubled.
    ''' </summary>
    Private Function Export(Database As String) As String
        Dim Logs As String = Path.Combine(Folder, "logs")
        Directory.CreateDirectory(Logs)
        Open()
        Find("TextBox1").Text = Database
        Find("TextBox2").Text = Logs
        Find("TextBox4").Text = "My 'Spot"
        Return Logs
    End Function

    <Fact>
    Public Sub StartShowsWarningThenWindowWithPlaceholders()
        Dim Seen As New List(Of Object)
        ' Main hands this answer the form it created. Setting Window makes Find work and stops the
        ' tick answering it again. Closing it lets Main return.
        Answers.Enqueue(Sub(Started)
                            Window = Started
                            Seen.AddRange({Started.Text, Started.Icon IsNot Nothing, File.ReadAllText(SettingsFile),
                                           Find("TextBox1").Text, Find("TextBox2").Text, Find("TextBox4").Text,
                                           Find("RadioButton1").Checked, Find("DateTimePicker1").Visible, Find("DateTimePicker2").Visible})
                            Started.Close()
                        End Sub)
        ' Main blocks until the started window closes. The warning must be the only message box.
        GetType(Form1).Assembly.GetType("SBSMillog_OffLine.My.MyApplication").GetMethod("Main", BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, {New String() {}})
        Assert.Contains("make a copy of your Basestation.sqb", Said.Single())
        ' The settings file exists but is empty while the first window is open. Export-all is
        ' selected and both date pickers are hidden.
        Assert.Equal({"Off line SBSMillog Beta 0.2", True, "", "Database location not set", "Map for logfiles not set", "Location is Anonymous", True, False, False}, Seen)
    End Sub

    <Fact>
    Public Sub ClosingKeepsSettingsForNextStart()
        Open()
        Find("TextBox1").Text = "/data/Basestation.sqb"
        Find("TextBox2").Text = ""
        Find("TextBox4").Text = "Home"
        Window.Close()
        ' The file holds one line per box, ending in CRLF, hence the fourth empty element. The
        ' empty TextBox2 comes back as its placeholder text.
        Assert.Equal({"/data/Basestation.sqb", "Map for logfiles not set", "Home", ""}, File.ReadAllText(SettingsFile).Split({vbCrLf}, StringSplitOptions.None))
        Open()
        Assert.Equal("/data/Basestation.sqb", Find("TextBox1").Text)
        Assert.Equal("Map for logfiles not set", Find("TextBox2").Text)
        Assert.Equal("Home", Find("TextBox4").Text)
    End Sub

    <Fact>
    Public Sub BrowseFillsBoxesAndCancelClearsThem()
        Dim Chosen As String = Path.Combine(Folder, "Basestation.sqb")
        File.WriteAllText(Chosen, "")
        Open()
        Answers.Enqueue(Sub(Dialog)
                            ' The file-name box is taken to be the ComboBox whose Top matches the
                            ' "File name:" label's Top.
                            Dim Label As Label = Dialog.Controls.OfType(Of Label)().First(Function(l) l.Text = "File name:")
                            Dialog.Controls.OfType(Of ComboBox)().First(Function(c) c.Top = Label.Top).Text = Chosen
                            Button(Dialog, "Open").PerformClick()
                        End Sub)
        Find("Button1").PerformClick()
        Assert.Equal(Chosen, Find("TextBox1").Text)
        Answers.Enqueue(Sub(Dialog)
                            Dim Tree As TreeView = Dialog.Controls.OfType(Of TreeView)().Single()
                            ' Picks "Personal" under the first root node. The expected path is
                            ' that special folder.
                            Tree.SelectedNode = Tree.Nodes(0).Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = "Personal")
                            Button(Dialog, "OK").PerformClick()
                        End Sub)
        Find("Button2").PerformClick()
        Assert.Equal(Environment.GetFolderPath(Environment.SpecialFolder.Personal), Find("TextBox2").Text)
        ' Cancel empties the box rather than keeping the earlier choice.
        Answers.Enqueue(Sub(Dialog) Button(Dialog, "Cancel").PerformClick())
        Find("Button1").PerformClick()
        Assert.Equal("", Find("TextBox1").Text)
        Answers.Enqueue(Sub(Dialog) Button(Dialog, "Cancel").PerformClick())
        Find("Button2").PerformClick()
        Assert.Equal("", Find("TextBox2").Text)
    End Sub

    <Fact>
    Public Sub SelectDataShowsDatePickersAndExportAllHidesThem()
        Open()
        Find("RadioButton2").PerformClick()
        Assert.True(Find("DateTimePicker1").Visible And Find("DateTimePicker2").Visible And Find("Label3").Visible And Find("Label4").Visible)
        Find("RadioButton1").PerformClick()
        Assert.False(Find("DateTimePicker1").Visible Or Find("DateTimePicker2").Visible Or Find("Label3").Visible Or Find("Label4").Visible)
    End Sub

    <Fact>
    Public Sub ExportAllWritesOneLinePerFlightIntoItsYearsFile()
        ' The fixture script is read from the test run's working directory.
        Dim Logs As String = Export(MakeDatabase(File.ReadAllText("Basestation.sql")))
        Find("Button3").PerformClick()
        ' Each flight becomes one INSERT line in the file named after its year. A missing callsign
        ' is written as '---', and apostrophes in callsign and location are doubled. Lines within
        ' a file run in date order.
        Assert.Equal("INSERT IGNORE INTO liveidoffline VALUES ('484C5A','2014-12-31','23:55:10','KLM1234','My ''Spot');" & vbCrLf,
                     File.ReadAllText(Path.Combine(Logs, "2014 OfflineSBSlog.csv")))
        Assert.Equal("INSERT IGNORE INTO liveidoffline VALUES ('3C6586','2015-01-01','00:10:00','DLH9X','My ''Spot');" & vbCrLf &
                     "INSERT IGNORE INTO liveidoffline VALUES ('406F1A','2015-03-15','08:30:45','---','My ''Spot');" & vbCrLf &
                     "INSERT IGNORE INTO liveidoffline VALUES ('484C5A','2015-06-20','14:02:03','KLM56''7','My ''Spot');" & vbCrLf &
                     "INSERT IGNORE INTO liveidoffline VALUES ('3C6586','2015-07-01','10:00:00','---','My ''Spot');" & vbCrLf,
                     File.ReadAllText(Path.Combine(Logs, "2015 OfflineSBSlog.csv")))
        ' 1 flight in 2014 plus 4 in 2015 gives 5, and the progress bar ends at that count.
        Assert.Equal("5 records are exported", Find("TextBox3").Text)
        Assert.Equal(5, Find("ProgressBar1").Value)
        Assert.StartsWith("Mail your log files", Said.Last())
    End Sub

    <Fact>
    Public Sub ExportDateRangeWritesOnlyFlightsBetweenBothBounds()
        Dim Logs As String = Export(MakeDatabase(File.ReadAllText("Basestation.sql")))
        Find("TextBox4").Text = "Location is Anonymous"
        Find("RadioButton2").PerformClick()
        Find("DateTimePicker1").Value = New Date(2014, 12, 31)
        Find("DateTimePicker2").Value = New Date(2015, 3, 15)
        Find("Button3").PerformClick()
        Dim Written As String = File.ReadAllText(Path.Combine(Logs, "2014 OfflineSBSlog.csv")) & File.ReadAllText(Path.Combine(Logs, "2015 OfflineSBSlog.csv"))
        ' Splitting on apostrophes puts the date at index 3: "…VALUES (", "484C5A", ",",
        ' "2014-12-31". Both bounds are inclusive, so 2014-12-31 and 2015-03-15 are kept and the
        ' June and July flights are dropped.
        Assert.Equal({"2014-12-31", "2015-01-01", "2015-03-15"}, Written.Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries).Select(Function(l) l.Split("'"c)(3)))
        ' With the placeholder location selected, the row's location is "Anonymous".
        Assert.EndsWith("'Anonymous');" & vbCrLf, Written)
        Assert.Equal("3 records are exported", Find("TextBox3").Text)
    End Sub

    <Fact>
    Public Sub ExportRefusesMissingBoxesAndReportsAnEmptyDatabase()
        ' Both tables exist but hold no rows.
        Dim Logs As String = Export(MakeDatabase("CREATE TABLE Aircraft (AircraftID INTEGER, ModeS TEXT); CREATE TABLE Flights (AircraftID INTEGER, StartTime DATETIME, Callsign TEXT);"))
        ' Each case gives the box, the value to put in it and the single message expected. Both
        ' empty text and the placeholder count as not set.
        For Each Box As String() In {({"TextBox1", "", "You have to select the Basestation.sqb"}),
                                      ({"TextBox1", "Database location not set", "You have to select the Basestation.sqb"}),
                                      ({"TextBox2", "", "You have to select a map for the logfiles"}),
                                      ({"TextBox2", "Map for logfiles not set", "You have to select a map for the logfiles"})}
            Dim Before As String = Find(Box(0)).Text
            Find(Box(0)).Text = Box(1)
            Said.Clear()
            Find("Button3").PerformClick()
            Assert.Equal({Box(2)}, Said)
            ' The box is restored so the next case has only one missing box.
            Find(Box(0)).Text = Before
        Next
        ' None of the refused exports wrote a file.
        Assert.Empty(Directory.GetFiles(Logs))
        Said.Clear()
        Find("Button3").PerformClick()
        ' An empty database is reported both by message and in TextBox3, and still no year file is
        ' created.
        Assert.Equal("No records are exported", Said.First())
        Assert.Equal("No records are exported", Find("TextBox3").Text)
        Assert.Empty(Directory.GetFiles(Logs))
    End Sub
End Class
