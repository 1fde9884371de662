Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports SiusImport

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Each test drives frmMain as a user would: it sets its fields, clicks its buttons and boxes, and
' answers the form's own message boxes and file dialogs from a Windows Forms timer.
Public Class FormTests
    Implements IDisposable

    ''' <summary>
    ''' Twenty-eight field names; Shot fills exactly these 28 positions in order, and the 27-field
    ''' case in the import test is made by cutting the last field (ExtNr) from the header and from
    ''' every line.
    ''' </summary>
    Private Const Header As String = "StNr;PriWtg;Schussart;Bahn;SecWtg;Teiler;Zeit;Mouche;X;Y;InTime;TSC;SwDir;Demo;Match;Stich;Manual;TotalArt;Gruppe;Feuerart;LogEvent;LogType;ZeitHundert;Durchgang;Waffentyp;Position;TargetID;ExtNr"

    ' Four of these pass the default filter, five with both "Sighting (0)" boxes checked. The last
    ' one carries each group's fallback code (Schussart 5, Feuerart 3, LogType 0, Manual 3).
    Private Shared ReadOnly Shots As String() = {
        Shot(12, 10, 1, 97, "10:00:02", 1), Shot(7, 9, 1, 90, "10:00:01", 1), Shot(12, 9, 1, 92, "10:00:01", 1),
        Shot(7, 8, 8, 96, "10:00:03", 2), Shot(7, 5, 0, 50, "09:00:00", 0), Shot(3, 4, 5, 10, "08:00:00", 3, 0, 3)}

    ''' <summary>
    ''' The form imports SiusTmp.csv from the startup folder when it loads and when a filter box
    ''' changes. Every test shares this one file and Application.OpenForms, so the tests cannot run
    ''' in parallel, and Dispose deletes the file.
    ''' </summary>
    Private ReadOnly TmpFile As String = Path.Combine(Application.StartupPath, "SiusTmp.csv")
    ''' <summary>
    ''' A new random directory for each test instance. Dispose removes it together with its
    ''' contents.
    ''' </summary>
    Private ReadOnly Folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    ''' <summary>
    ''' Set by ShowForm, or in the start test by that test's timer; Dispose disposes it if it was
    ''' set.
    ''' </summary>
    Private Form As frmMain
    ''' <summary>
    ''' The text of the last message box that Click answered, or Nothing if the click showed none.
    ''' </summary>
    Private Shown As String

    ''' <summary>
    ''' Fields not passed in are fixed (Bahn 1, Durchgang 1, the rest 0). For example, Shot(7, 9, 1,
    ''' 90, "10:00:01", 1) starts "7;9;1;1;90;0;10:00:01" and has Feuerart 1, LogType 3 and Manual
    ''' 0.
    ''' </summary>
    Private Shared Function Shot(StNr As Integer, PriWtg As Integer, Schussart As Integer, SecWtg As Integer, Zeit As String, Feuerart As Integer, Optional LogType As Integer = 3, Optional Manual As Integer = 0) As String
        Return String.Format("{0};{1};{2};1;{3};0;{4};0;0;0;0;0;0;0;0;0;{7};0;0;{5};0;{6};0;1;0;0;0;0", StNr, PriWtg, Schussart, SecWtg, Zeit, Feuerart, LogType, Manual)
    End Function

    Private Shared Sub WriteCsv(File As String, Lines As IEnumerable(Of String))
        ' The header always comes first, and any existing file is overwritten.
        IO.File.WriteAllLines(File, {Header}.Concat(Lines))
    End Sub

    Private Sub ShowForm()
        Form = New frmMain()
        Form.Show()
        ' Lets pending window messages run before the test reads the freshly loaded form.
        Application.DoEvents()
    End Sub

    Private Function Find(Of T As Control)(Name As String) As T
        ' Searches nested controls too; if no control has that name, the (0) index throws.
        Return CType(Form.Controls.Find(Name, True)(0), T)
    End Function

    ' Runs Action, answering the modal box or dialog that it opens with Answer.
    Private Sub Answering(Action As Action, Answer As Action(Of Form))
        ' A Windows Forms timer ticks only while a message loop runs. Here that loop is the modal
        ' loop of the box Action opens, because Action blocks until the box is closed.
        Dim Timer As New Timer With {.Interval = 200}
        AddHandler Timer.Tick, Sub()
                                   ' While only the main form is open this finds nothing, so the
                                   ' timer keeps polling every 200 ms.
                                   Dim Box As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f IsNot Form)
                                   If Box Is Nothing Then Return
                                   ' Stopped before answering, so a later tick cannot answer the
                                   ' same box a second time.
                                   Timer.Stop()
                                   Answer(Box)
                               End Sub
        Timer.Start()
        Action()
        ' If Action opened no box, stopping here keeps the timer from answering a box opened later
        ' by some other step.
        Timer.Stop()
    End Sub

    ' Clicks a button and reads and closes the message box that it shows.
    Private Sub Click(Name As String)
        ' Reset so that a click which shows no box does not leave an earlier step's text behind.
        Shown = Nothing
        Answering(AddressOf Find(Of Button)(Name).PerformClick,
                  Sub(Box)
                      ' Reads the box's text from its non-public msgbox_text field. If the box
                      ' type has no such field, GetField returns Nothing and GetValue throws.
                      Shown = CStr(Box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Box))
                      Box.Close()
                  End Sub)
    End Sub

    ' Clicks a browse button, types FileName into the dialog's "File name" box and confirms it.
    Private Sub Choose(Name As String, FileName As String, Confirm As String)
        Answering(AddressOf Find(Of Button)(Name).PerformClick,
                  Sub(Dialog)
                      ' Fills the first combo box whose type is exactly ComboBox and that is still
                      ' empty; First throws if none matches.
                      Dialog.Controls.OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.Text = "").Text = FileName
                      ' Confirm is the button caption, such as "Open" or "Save".
                      Dialog.Controls.OfType(Of Button)().First(Function(b) b.Text = Confirm).PerformClick()
                  End Sub)
    End Sub

    Private Function GridRows() As String
        ' Gives "StNr Zeit" for each row in display order, such as "7 10:00:01", joined by commas;
        ' an empty grid gives "".
        Return String.Join(",", Find(Of DataGridView)("lstImport").Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.Cells("StNr").Value & " " & r.Cells("Zeit").Value))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Form IsNot Nothing Then Form.Dispose()
        File.Delete(TmpFile)
        ' Runs after each test; File.Delete does not fail when SiusTmp.csv was never written.
        Directory.Delete(Folder, True)
    End Sub

    <Fact>
    Public Sub Start_OpensMainWindowWithSiusTmpImported_AndEndsWhenClosed()
        WriteCsv(TmpFile, Shots)
        Dim Seen As String = Nothing
        ' Ticks inside the application's own message loop. It stops on its first tick, so it reads
        ' the form once.
        Dim Timer As New Timer With {.Interval = 500}
        AddHandler Timer.Tick, Sub()
                                   Timer.Stop()
                                   ' Single also checks that exactly one main form is open.
                                   Form = Application.OpenForms.OfType(Of frmMain)().Single()
                                   Seen = String.Join("|", Form.Text, Find(Of TextBox)("SiusFile").Text, Find(Of TextBox)("ExportFile").Text, Form.Icon IsNot Nothing, GridRows())
                                   ' Closing the main form ends the application's run, so Invoke
                                   ' below returns.
                                   Form.Close()
                               End Sub
        Timer.Start()
        ' The compiler's Sub Main, which runs My.Application until the main form closes.
        GetType(frmMain).Assembly.GetType("SiusImport.My.MyApplication").GetMethod("Main", BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, {New String() {}})
        ' Four of the six shots pass the default filter. Both path fields default to the startup
        ' folder. Rows sort by StNr as a number, so 7 comes before 12, then by Zeit.
        Assert.Equal(String.Join("|", "SiusData-Import (4)", Application.StartupPath, Application.StartupPath, True, "7 10:00:01,7 10:00:03,12 10:00:01,12 10:00:02"), Seen)
    End Sub

    <Fact>
    Public Sub ChooseShotFile_PutsTheChosenPathInTheFirstField()
        Dim Shotfile As String = Path.Combine(Folder, "shots.csv")
        WriteCsv(Shotfile, Shots)
        ShowForm()
        ' Types the path into the open dialog and clicks "Open".
        Choose("cmdImport", Shotfile, "Open")
        Assert.Equal(Shotfile, Find(Of TextBox)("SiusFile").Text)
    End Sub

    <Fact>
    Public Sub ChooseExportFile_PutsTheChosenPathInTheSecondField()
        Dim Exportfile As String = Path.Combine(Folder, "export.txt")
        ShowForm()
        ' The same, through the save dialog.
        Choose("cmdExport", Exportfile, "Save")
        Assert.Equal(Exportfile, Find(Of TextBox)("ExportFile").Text)
    End Sub

    <Fact>
    Public Sub Import_ShowsFilteredRowsSortedWithTheSetColumns_AlsoFrom27Fields()
        Dim Shotfile As String = Path.Combine(Folder, "shots.csv")
        WriteCsv(Shotfile, Shots)
        ShowForm()
        Find(Of TextBox)("SiusFile").Text = Shotfile
        Click("cmdAktu")
        Dim Grid As DataGridView = Find(Of DataGridView)("lstImport")
        ' The fifth and sixth shots are filtered out, and the other four are sorted by StNr, then
        ' by Zeit.
        Assert.Equal("7 10:00:01,7 10:00:03,12 10:00:01,12 10:00:02", GridRows())
        ' Only which columns are shown: Mono's DisplayIndex does not keep the order that the form sets.
        Assert.Equal("StNr,PriWtg,Schussart,Bahn,SecWtg,Zeit,Manual,Feuerart,LogType,Durchgang",
                     String.Join(",", Grid.Columns.Cast(Of DataGridViewColumn)().Where(Function(c) c.Visible).Select(Function(c) c.Name)))

        ' A header without ExtNr: each line loses its last field too.
        File.WriteAllLines(Shotfile, {Header}.Concat(Shots).Select(Function(l) l.Substring(0, l.LastIndexOf(";"c))))
        ' The import takes its columns from the header, so the shortened lines still give the same
        ' rows.
        Click("cmdAktu")
        Assert.Equal("7 10:00:01,7 10:00:03,12 10:00:01,12 10:00:02", GridRows())
        Assert.False(Grid.Columns.Contains("ExtNr"))

        ' A line that does not parse stops the import; no import leaves the file open.
        File.AppendAllText(Shotfile, "x;1" & vbCrLf)
        ' No message box is shown here; the parse exception comes straight out of PerformClick.
        Assert.ThrowsAny(Of Exception)(Sub() Find(Of Button)("cmdAktu").PerformClick())
        ' FileShare.None fails while any other handle to the file is open, so this shows that the
        ' failed import closed the file.
        File.Open(Shotfile, FileMode.Open, FileAccess.ReadWrite, FileShare.None).Dispose()
    End Sub

    <Fact>
    Public Sub Import_OfAMissingFile_SaysSo()
        Dim Shotfile As String = Path.Combine(Folder, "none.csv")
        ShowForm()
        Find(Of TextBox)("SiusFile").Text = Shotfile
        Click("cmdAktu")
        ' The missing path is quoted between ">>" and "<<".
        Assert.Equal("Die Datei >> " & Shotfile & " << ist nicht vorhanden!", Shown)
    End Sub

    <Fact>
    Public Sub Filter_BoxChange_RereadsSiusTmp_AndAnEmptyGroupKeepsItsOwnCode()
        ShowForm()
        ' Without SiusTmp.csv a box change leaves the grid as it is.
        Find(Of CheckBox)("lt2").Checked = True
        ' No SiusTmp.csv exists yet, so the grid stays empty.
        Assert.Equal("", GridRows())
        WriteCsv(TmpFile, Shots)
        Find(Of CheckBox)("sa1").Checked = True
        ' Checking sa1 alone does not bring in the 09:00:00 shot, because its Feuerart 0 is still
        ' filtered out.
        Assert.Equal("7 10:00:01,7 10:00:03,12 10:00:01,12 10:00:02", GridRows())
        Find(Of CheckBox)("fa1").Checked = True
        ' With fa1 checked as well, that shot passes and sorts before 10:00:01 for StNr 7.
        Assert.Equal("7 09:00:00,7 10:00:01,7 10:00:03,12 10:00:01,12 10:00:02", GridRows())

        For Each Box As String In {"sa1", "sa2", "sa3", "fa1", "fa2", "fa3", "lt1", "lt2", "lt3", "Ds1", "Ds2", "Ds3"}
            Find(Of CheckBox)(Box).Checked = False
        Next
        ' With every box in all four groups cleared, only the shot carrying each group's fallback
        ' code remains.
        Assert.Equal("3 08:00:00", GridRows())
    End Sub

    <Fact>
    Public Sub Export_WritesOneLinePerShooter_WithInnerTensWhenChecked_ReplacingTheOldFile()
        Dim Shotfile As String = Path.Combine(Folder, "shots.csv")
        Dim Exportfile As String = Path.Combine(Folder, "export.txt")
        WriteCsv(Shotfile, Shots)
        File.WriteAllText(Exportfile, "old")
        ShowForm()
        Find(Of TextBox)("SiusFile").Text = Shotfile
        Find(Of TextBox)("ExportFile").Text = Exportfile
        Click("cmdAktu")
        ' The export keeps its StNr, Zeit order even when the grid is sorted by another column.
        Dim Grid As DataGridView = Find(Of DataGridView)("lstImport")
        ' Sorting only the view must not change the export order.
        Grid.Sort(Grid.Columns("PriWtg"), ListSortDirection.Descending)

        Click("cmdUmwandeln")
        Assert.Equal("Datenexport abgeschlossen!", Shown)
        ' Gives StNr followed by that shooter's PriWtg values in Zeit order: 12 has 9 at 10:00:01
        ' and 10 at 10:00:02. The old content "old" is gone.
        Assert.Equal("7;9;8" & vbCrLf & "12;9;10" & vbCrLf, File.ReadAllText(Exportfile))

        Find(Of CheckBox)("chkZehner").Checked = True
        Click("cmdUmwandeln")
        ' With chkZehner checked, a field is inserted right after StNr, and it is 1 for both
        ' shooters here.
        Assert.Equal("7;1;9;8" & vbCrLf & "12;1;9;10" & vbCrLf, File.ReadAllText(Exportfile))
    End Sub

    <Fact>
    Public Sub Export_RefusesANameNotEndingInTxt()
        Dim Exportfile As String = Path.Combine(Folder, "export.csv")
        ShowForm()
        Find(Of TextBox)("ExportFile").Text = Exportfile
        Click("cmdUmwandeln")
        Assert.Equal("Keine Gültige Datei!", Shown)
        ' The refusal comes before anything is written.
        Assert.False(File.Exists(Exportfile))
    End Sub

    <Fact>
    Public Sub RowCount_TitleFollowsTheGridAfterImportAndFilterChange()
        Dim Shotfile As String = Path.Combine(Folder, "shots.csv")
        ' Both of these shots pass the default filter.
        WriteCsv(Shotfile, Shots.Take(2))
        WriteCsv(TmpFile, Shots)
        ShowForm()
        ' On load the title counts the four rows imported from SiusTmp.csv.
        Assert.Equal("SiusData-Import (4)", Form.Text)
        Find(Of TextBox)("SiusFile").Text = Shotfile
        Click("cmdAktu")
        Assert.Equal("SiusData-Import (2)", Form.Text)
        Find(Of CheckBox)("sa1").Checked = True
        Find(Of CheckBox)("fa1").Checked = True
        ' A box change rereads SiusTmp.csv, not the chosen file. With sa1 and fa1 checked, five of
        ' its shots pass.
        Assert.Equal("SiusData-Import (5)", Form.Text)
    End Sub
End Class
