' Loads a semicolon-separated file into a DataTable, shows a filtered and sorted view of it in the
' lstImport grid, and writes that view out as one text line per StNr. Datenimport is the one
' routine that builds dtImport and dvImport. It runs on form load and on any filter checkbox
' change, both times reading SiusTmp.csv in the startup folder. It also runs on cmdAktu, which
' reads the file named in SiusFile. cmdUmwandeln only reads these shared fields, so an export
' before any import writes nothing. The Aktion flag keeps checkbox events from importing until
' Load has finished.
Option Explicit On

Imports System.Data.OleDb
Imports System.IO
Imports System.Text

Public Class frmMain

    ''' <summary>
    ''' Stays False until Form1_Load ends, so CheckedChanged events raised while the form's controls
    ''' are set up do not start an import.
    ''' </summary>
    Private Aktion As Boolean = False
    ''' <summary>
    ''' Full table of the last import; replaced on every Datenimport call and read by cmdUmwandeln
    ''' to build its own view.
    ''' </summary>
    Dim dtImport As DataTable
    Dim drvImport As DataRowView
    ''' <summary>
    ''' Filtered, sorted view of dtImport that is bound to the grid; its RowFilter is copied for the
    ''' export.
    ''' </summary>
    Dim dvImport As DataView

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Both path boxes start at the startup folder, so the dialogs open there until a file is
        ' picked.
        SiusFile.Text = Application.StartupPath
        ExportFile.Text = Application.StartupPath
        Dim TmpFile As String = String.Format("{0}\{1}", Application.StartupPath, "SiusTmp.csv")

        ' Only the temp file is loaded automatically; without it the grid stays empty until
        ' cmdAktu is used.
        If File.Exists(TmpFile) Then
            Call Datenimport(TmpFile)
        End If
        Aktion = True

    End Sub

    Private Sub cmdImport_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImport.Click
        Dim Dlg As New OpenFileDialog

        With Dlg
            .InitialDirectory = SiusFile.Text
            .FileName = ""
            .Title = "Siusfile auswählen"
            .Filter = "*.csv|*.csv"
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                SiusFile.Text = .FileName
            End If
        End With
    End Sub

    Private Sub cmdExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExport.Click
        Dim Dlg As New SaveFileDialog

        With Dlg
            ' Opens in the folder shown in SiusFile, not in ExportFile.
            .InitialDirectory = SiusFile.Text
            .FileName = ""
            .Title = "Exportfile auswählen"
            .Filter = "*.txt|*.txt"
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                ExportFile.Text = .FileName
            End If
        End With
    End Sub
    Private Sub cmdUmwandeln_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUmwandeln.Click

        ' EndsWith is case-sensitive here, so a name ending in .TXT is also rejected.
        If Not ExportFile.Text.EndsWith(".txt") Then
            MessageBox.Show("Keine Gültige Datei!", "Sius Import", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' WriteAllText below appends, so an old file must be removed first or the new lines would
        ' follow its content. The deletion happens even when there turns out to be nothing to
        ' export.
        If File.Exists(ExportFile.Text) Then
            File.Delete(ExportFile.Text)
        End If

        ' Guards dv(0) below: with no rows in the filtered view, nothing is written and no message
        ' appears.
        If dvImport IsNot Nothing AndAlso dvImport.Count > 0 Then
            ' A second view over the same table with the same filter yields the grid's rows
            ' without touching the bound view. The sort keeps each StNr's rows together in Zeit
            ' order, compared as text because Zeit is a String column.
            Dim dv As New DataView(dtImport)
            dv.RowFilter = dvImport.RowFilter
            dv.Sort = "StNr, Zeit ASC"
            Dim OldStnr As Integer = CType(dv(0)("StNr"), Integer)
            Dim TmpStr As String = ""
            Dim CntZeh As Integer = 0
            ' Rows are grouped by runs of equal StNr: when the number changes, the line collected
            ' for the previous number is written and the counters reset. Example: StNr 12 with
            ' PriWtg 10 and 9 and SecWtg 101 and 93 gives 12;1;10;9 with chkZehner checked, and
            ' 12;10;9 without it.
            For Each drv As DataRowView In dv
                If drv("StNr") <> OldStnr Then
                    If chkZehner.Checked Then
                        TmpStr = String.Format("{0};{1}{2}", OldStnr, CntZeh, TmpStr)
                    Else
                        TmpStr = String.Format("{0}{1}", OldStnr, TmpStr)
                    End If
                    My.Computer.FileSystem.WriteAllText(ExportFile.Text, TmpStr & vbCrLf, True)
                    OldStnr = CType(drv("StNr"), Integer)
                    TmpStr = ""
                    CntZeh = 0
                End If

                ' CntZeh counts the current StNr's rows whose SecWtg is at least 96; it only
                ' reaches the file when chkZehner is checked.
                If drv("SecWtg") >= 96 Then
                    CntZeh += 1
                End If

                ' Each value is prefixed with ';', so TmpStr always starts with a separator and
                ' the Format calls only need to put the number, and the count, in front.
                TmpStr = TmpStr & ";" & drv("PriWtg")
            Next
            ' The last group never sees a change of StNr inside the loop, so its line is built and
            ' written here.
            If chkZehner.Checked Then
                TmpStr = String.Format("{0};{1}{2}", OldStnr, CntZeh, TmpStr)
            Else
                TmpStr = String.Format("{0}{1}", OldStnr, TmpStr)
            End If

            My.Computer.FileSystem.WriteAllText(ExportFile.Text, TmpStr & vbCrLf, True)
            MessageBox.Show("Datenexport abgeschlossen!", "SiusData-Export", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

    Private Sub cmdAktu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAktu.Click

        ' The only path that imports the file picked in SiusFile; load and the filter boxes use
        ' the temp file instead.
        If File.Exists(SiusFile.Text) Then
            Call Datenimport(SiusFile.Text)
        Else
            MessageBox.Show("Die Datei >> " & SiusFile.Text & " << ist nicht vorhanden!", "SiusData-Import/Export", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Sub


    ''' <summary>
    ''' Rebuilds dtImport from a ';'-separated file, applies the checkbox filters to a new dvImport
    ''' and binds it to lstImport. The first line is read as a header. Only its field count is used:
    ''' fields 1 to 28 map by position to fixed column names and types, and the header is not added
    ''' as a row. The grid setup further down needs at least 27 header fields, and a data line with
    ''' more fields than the header makes Rows.Add throw.
    ''' </summary>
    Private Sub Datenimport(ByVal ImportDatei As String)

        Dim ImportZeile As String
        ' FileShare.ReadWrite lets the file be read while another process still has it open for
        ' writing.
        Dim FileInput As FileStream = New FileStream(ImportDatei, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
        Dim sr As StreamReader = New StreamReader(FileInput, System.Text.Encoding.Default)
        Dim Wert() As String
        Dim Trenner As String = ";"
        Dim SchussArten As String
        Dim FeuerArten As String
        Dim LogTypArten As String
        Dim Manual As String

        ' An empty file makes ReadLine return Nothing, and the Split call then throws.
        ImportZeile = sr.ReadLine()
        Wert = ImportZeile.Split(New Char() {CChar(Trenner)})

        dtImport = New DataTable("Import")
        Dim i As Integer = 1
        For Each Spalte As String In Wert
            Select Case i
                Case 1
                    dtImport.Columns.Add("StNr", GetType(Integer))
                Case 2
                    dtImport.Columns.Add("PriWtg", GetType(Decimal))
                Case 3
                    dtImport.Columns.Add("Schussart", GetType(Integer))
                Case 4
                    dtImport.Columns.Add("Bahn", GetType(Integer))
                Case 5
                    dtImport.Columns.Add("SecWtg", GetType(Decimal))
                Case 6
                    dtImport.Columns.Add("Teiler", GetType(Integer))
                Case 7
                    dtImport.Columns.Add("Zeit", GetType(String))
                Case 8
                    dtImport.Columns.Add("Mouche", GetType(Integer))
                Case 9
                    dtImport.Columns.Add("X", GetType(Decimal))
                Case 10
                    dtImport.Columns.Add("Y", GetType(Decimal))
                Case 11
                    dtImport.Columns.Add("InTime", GetType(Long))
                Case 12
                    dtImport.Columns.Add("TSC", GetType(Decimal))
                Case 13
                    dtImport.Columns.Add("SwDir", GetType(Long))
                Case 14
                    dtImport.Columns.Add("Demo", GetType(Long))
                Case 15
                    dtImport.Columns.Add("Match", GetType(Integer))
                Case 16
                    dtImport.Columns.Add("Stich", GetType(Integer))
                Case 17
                    dtImport.Columns.Add("Manual", GetType(Integer))
                Case 18
                    dtImport.Columns.Add("TotalArt", GetType(Integer))
                Case 19
                    dtImport.Columns.Add("Gruppe", GetType(Integer))
                Case 20
                    dtImport.Columns.Add("Feuerart", GetType(Integer))
                Case 21
                    dtImport.Columns.Add("LogEvent", GetType(Integer))
                Case 22
                    dtImport.Columns.Add("LogType", GetType(Integer))
                Case 23
                    dtImport.Columns.Add("ZeitHundert", GetType(Long))
                Case 24
                    dtImport.Columns.Add("Durchgang", GetType(Integer))
                Case 25
                    dtImport.Columns.Add("Waffentyp", GetType(Integer))
                Case 26
                    dtImport.Columns.Add("Position", GetType(Integer))
                Case 27
                    dtImport.Columns.Add("TargetID", GetType(Integer))
                Case 28
                    dtImport.Columns.Add("ExtNr", GetType(Integer))
            End Select
            i += 1
        Next

        Try
            ' Peek returns -1 at end of file, which ends the loop. Rows.Add converts each field
            ' string to its column's type, so a field that does not parse throws; the Finally
            ' still closes the file.
            While sr.Peek() > 0
                ImportZeile = sr.ReadLine()
                Wert = ImportZeile.Split(New Char() {CChar(Trenner)})

                dtImport.Rows.Add(Wert)
            End While
        Finally
            ' Closing the reader closes FileInput too, also when Rows.Add throws.
            sr.Close()
        End Try

        ' Replacing dvImport here means cmdUmwandeln always exports the latest import with the
        ' filter set below.
        dvImport = New DataView(dtImport)

        ' Each group of three checkboxes becomes an IN list of fixed codes; for example, sa1 and
        ' sa3 checked give Schussart IN(0,8). When no box of a group is checked, a single fixed
        ' code is used instead, so the list is never empty.
        SchussArten = ""
        If sa1.Checked Then SchussArten = "0"
        If sa2.Checked Then SchussArten = SchussArten & IIf(SchussArten.Length = 0, "1", ",1")
        If sa3.Checked Then SchussArten = SchussArten & IIf(SchussArten.Length = 0, "8", ",8")

        If SchussArten.Length > 0 Then
            SchussArten = "IN(" & SchussArten & ")"
        Else
            SchussArten = "IN(5)"
        End If
        FeuerArten = ""
        If fa1.Checked Then FeuerArten = "0"
        If fa2.Checked Then FeuerArten = FeuerArten & IIf(FeuerArten.Length = 0, "1", ",1")
        If fa3.Checked Then FeuerArten = FeuerArten & IIf(FeuerArten.Length = 0, "2", ",2")

        If FeuerArten.Length > 0 Then
            FeuerArten = "IN(" & FeuerArten & ")"
        Else
            FeuerArten = "IN(3)"
        End If

        LogTypArten = ""
        If lt1.Checked Then LogTypArten = "3"
        If lt2.Checked Then LogTypArten = LogTypArten & IIf(LogTypArten.Length = 0, "10", ",10")
        If lt3.Checked Then LogTypArten = LogTypArten & IIf(LogTypArten.Length = 0, "12", ",12")

        If LogTypArten.Length > 0 Then
            LogTypArten = "IN(" & LogTypArten & ")"
        Else
            LogTypArten = "IN(0)"
        End If

        Manual = ""
        If Ds1.Checked Then Manual = "0"
        If Ds2.Checked Then Manual = Manual & IIf(Manual.Length = 0, "1", ",1")
        If Ds3.Checked Then Manual = Manual & IIf(Manual.Length = 0, "2", ",2")

        If Manual.Length > 0 Then
            Manual = "IN(" & Manual & ")"
        Else
            Manual = "IN(3)"
        End If

        ' The four clauses are joined with and, so a row must match one checked code in every
        ' group to be shown.
        dvImport.RowFilter = "Schussart " & SchussArten & " and Feuerart " & FeuerArten & " and LogType  " & LogTypArten & " and Manual  " & Manual & ""
        dvImport.Sort = "StNr, Zeit ASC"

        ' Columns below are addressed by the DataTable names. All of these settings are applied
        ' again after every rebind, because each import sets a new DataSource.
        With lstImport
            .DataSource = dvImport

            .Columns("StNr").Visible = True
            .Columns("StNr").Width = 50
            .Columns("StNr").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .Columns("PriWtg").Visible = True
            .Columns("PriWtg").Width = 50
            .Columns("PriWtg").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .Columns("Schussart").Visible = True
            .Columns("Schussart").Width = 70
            .Columns("Schussart").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .Columns("Bahn").Visible = True
            .Columns("Bahn").Width = 50
            .Columns("Bahn").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .Columns("SecWtg").Visible = True
            .Columns("SecWtg").Width = 50
            .Columns("SecWtg").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .Columns("Teiler").Visible = False

            .Columns("Zeit").Visible = True
            .Columns("Zeit").Width = 70
            .Columns("Zeit").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("Zeit").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("Mouche").Visible = False
            .Columns("X").Visible = False
            .Columns("Y").Visible = False
            .Columns("InTime").Visible = False
            .Columns("TSC").Visible = False
            .Columns("SwDir").Visible = False
            .Columns("Demo").Visible = False
            .Columns("Match").Visible = False
            .Columns("Stich").Visible = False

            .Columns("Manual").Visible = True
            .Columns("Manual").Width = 50
            .Columns("Manual").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .Columns("TotalArt").Visible = False
            .Columns("Gruppe").Visible = False

            .Columns("Feuerart").Visible = True
            .Columns("Feuerart").Width = 50
            .Columns("Feuerart").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .Columns("LogEvent").Visible = False

            .Columns("LogType").Visible = True
            .Columns("LogType").Width = 50
            .Columns("LogType").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .Columns("ZeitHundert").Visible = False

            .Columns("Durchgang").Visible = True
            .Columns("Durchgang").Width = 70
            .Columns("Durchgang").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .Columns("Waffentyp").Visible = False
            .Columns("Position").Visible = False
            .Columns("TargetID").Visible = False
            ' ExtNr only exists when the header had 28 fields, hence the count check before
            ' touching it.
            If .Columns.Count = 28 Then
                .Columns("ExtNr").Visible = False
            End If

            ' DisplayIndex only changes the order on screen; dtImport keeps its file order of
            ' columns.
            .Columns("StNr").DisplayIndex = 0
            .Columns("Durchgang").DisplayIndex = 1
            .Columns("Bahn").DisplayIndex = 2
            .Columns("PriWtg").DisplayIndex = 3
            .Columns("SecWtg").DisplayIndex = 4
            .Columns("Zeit").DisplayIndex = 5
            .Columns("Schussart").DisplayIndex = 6
            .Columns("Feuerart").DisplayIndex = 7
            .Columns("LogType").DisplayIndex = 8
            .Columns("Manual").DisplayIndex = 9

        End With
    End Sub

    ''' <summary>
    ''' Any filter box change rebuilds the table and the filter from SiusTmp.csv in the startup
    ''' folder, whatever file is named in SiusFile. Without that file the grid stays as it is.
    ''' </summary>
    Private Sub sa1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sa1.CheckedChanged, lt1.CheckedChanged, Ds1.CheckedChanged, fa1.CheckedChanged, sa2.CheckedChanged, fa2.CheckedChanged, lt2.CheckedChanged, Ds2.CheckedChanged, fa3.CheckedChanged, sa3.CheckedChanged, lt3.CheckedChanged, Ds3.CheckedChanged
        Dim TmpFile As String = String.Format("{0}\{1}", Application.StartupPath, "SiusTmp.csv")
        ' Aktion blocks this during startup, before Form1_Load has run its own import.
        If Aktion AndAlso File.Exists(TmpFile) Then
            Call Datenimport(TmpFile)
        End If
    End Sub

    ''' <summary>
    ''' The caption shows the grid's row count. DataBindingComplete also covers a full rebind, and
    ''' RowsRemoved below keeps the count current when rows disappear.
    ''' </summary>
    Private Sub lstImport_RowsAdded(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstImport.RowsAdded, lstImport.DataBindingComplete
        Me.Text = "SiusData-Import (" & lstImport.RowCount.ToString() & ")"
    End Sub

    Private Sub lstImport_RowsRemoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles lstImport.RowsRemoved
        Me.Text = "SiusData-Import (" & lstImport.RowCount.ToString() & ")"
    End Sub


End Class
