Imports System.Reflection
Imports MySqlConnector
Imports UPDATE_HSN_COdes
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the real FrmSetupHS on the bundled data and the company database hsn_test, answering
''' its message boxes as a user does.
''' </summary>
Public Class FrmSetupHSTests
    Implements IDisposable

    ''' <summary>
    ''' Query and Form connect to the same test database through this string. The form's copy gets
    ''' IgnoreCommandTransaction added, so that MySqlConnector does not check the commands made by
    ''' the stub's data adapter and command builder against the transaction the form has open.
    ''' </summary>
    Private Const CompanyDb As String = "Server=127.0.0.1;Port=3307;Database=hsn_test;User ID=root"
    Private Form As FrmSetupHS

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts from the table that
    ''' HS_Mst.sql creates. The assertions below expect that table to be empty. The setting only
    ''' matters when the shared connection is first made: OpenConnections reuses PropLogicDBNET once
    ''' it is set.
    ''' </summary>
    Public Sub New()
        Global.UPDATE_HSN_COdes.My.MySettings.Default("CompanyDb") = CompanyDb & ";IgnoreCommandTransaction=true"
        Query("DROP TABLE IF EXISTS HS_Mst")
        Query(IO.File.ReadAllText(IO.Path.Combine(Logic.NET.Shared.SharedMethods.ClsLOGICGlobal.InstallPath, "HS_Mst.sql")))
    End Sub

    ''' <summary>
    ''' Form stays Nothing in the test that starts the program through its entry point, so there is
    ''' nothing to dispose there.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If Form IsNot Nothing Then Form.Dispose()
    End Sub

    ''' <summary>
    ''' Query uses a connection of its own, outside the form's transaction. It also runs statements
    ''' that return no rows, such as DROP and the creation script, and gives an empty table for
    ''' them.
    ''' </summary>
    Private Shared Function Query(ByVal sql As String) As DataTable
        Dim Table As New DataTable()
        Using Adapter As New MySqlDataAdapter(sql, CompanyDb)
            Adapter.Fill(Table)
        End Using
        Return Table
    End Function

    ''' <summary>
    ''' Show rather than ShowDialog, so the form's Load runs and control comes back to the test.
    ''' </summary>
    Private Sub Open()
        Form = New FrmSetupHS()
        Form.Show()
    End Sub

    ' Runs the action, answering each message box it shows with the next of the given buttons;
    ' returns what the boxes said.
    Private Shared Function Answering(ByVal buttons As String(), ByVal action As Action) As List(Of String)
        Dim Said As New List(Of String)
        Dim Answer As EventHandler =
            Sub()
                ' The list is copied first, because clicking a button closes its box and so
                ' changes OpenForms.
                For Each Box As Form In Application.OpenForms.Cast(Of Form)().ToList()
                    ' A box that was already answered but is still visible has a DialogResult
                    ' other than None, so it is not answered twice.
                    If Box.GetType().Name = "MessageBoxForm" AndAlso Box.Visible AndAlso Box.DialogResult = DialogResult.None Then
                        ' Mono's message box keeps its text in this field.
                        Said.Add(CStr(Box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Box)))
                        ' The nth box gets the nth answer: Said.Count - 1 points at the text just
                        ' added.
                        DirectCast(Box.Controls.Cast(Of Control)().First(Function(b) b.Text = buttons(Said.Count - 1)), Button).PerformClick()
                    End If
                Next
            End Sub
        ' Idle keeps firing while a message box's modal loop waits, so the handler runs during
        ' action(). It is removed afterwards so that later tests are not answered.
        AddHandler Application.Idle, Answer
        Try
            action()
        Finally
            RemoveHandler Application.Idle, Answer
        End Try
        Return Said
    End Function

    ''' <summary>
    ''' The index -1 leaves a combo with no selection. For example, Refresh(1, 1) picks chapter "84"
    ''' and length 4 from the lengths {2, 4, 6, 8}.
    ''' </summary>
    Private Sub Refresh(ByVal chapterIndex As Integer, ByVal lengthIndex As Integer)
        Form.cmbChapter.ListIndex = chapterIndex
        Form.cmbHsCodeLength.ListIndex = lengthIndex
        Form.CmdRefresh.PerformClick()
    End Sub

    Private Function Save(ByVal ParamArray buttons As String()) As List(Of String)
        Return Answering(buttons, Sub() Form.CmdSave.PerformClick())
    End Function

    ''' <summary>
    ''' The grid's empty new-row line has no code, so it is left out.
    ''' </summary>
    Private Function GridCodes() As String()
        Return Form.DataGridView1.Rows.Cast(Of DataGridViewRow)() _
            .Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells("HSN_CODE").Value)).ToArray()
    End Function

    <Fact>
    Public Sub StartOpensTheFormAsMainFormAndCloseEndsTheProgram()
        Dim MainForm As FrmSetupHS = Nothing
        Dim CloseIt As EventHandler =
            Sub()
                If MainForm Is Nothing AndAlso Application.OpenForms.Count > 0 Then
                    MainForm = DirectCast(Application.OpenForms(0), FrmSetupHS)
                    Assert.True(MainForm.Visible)
                    MainForm.CmdClose.PerformClick()
                End If
            End Sub
        AddHandler Application.Idle, CloseIt
        Try
            ' Running the entry point blocks until the main form closes, which is why the Idle
            ' handler clicks Close.
            GetType(FrmSetupHS).Assembly.EntryPoint.Invoke(Nothing, New Object() {New String() {}})
        Finally
            RemoveHandler Application.Idle, CloseIt
        End Try
        Assert.NotNull(MainForm)
        Assert.True(MainForm.IsDisposed)
    End Sub

    <Fact>
    Public Sub ClosingTheWindowClosesTheBundledDatabase()
        Open()
        ' These are private fields: cnn on the form, then Sqlite on the OleDb stub's connection.
        Dim Cnn As Object = GetType(FrmSetupHS).GetField("cnn", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Form)
        Dim Sqlite As Object = Cnn.GetType().GetField("Sqlite", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Cnn)
        Form.Close()
        Assert.Equal(ConnectionState.Closed, CType(Sqlite.State, ConnectionState))
    End Sub

    <Fact>
    Public Sub LoadReplacesTheOldDatabaseAndFillsTheLists()
        Dim Mdb As String = IO.Path.Combine(Logic.NET.Shared.SharedMethods.ClsLOGICGlobal.InstallPath, "LHS.mdb")
        ' The form should replace this text file with its bundled SQLite copy when it loads. The
        ' lengths come back as Long because SQLite returns integers as Int64.
        IO.File.WriteAllText(Mdb, "an older copy")
        Open()
        Assert.StartsWith("SQLite format", IO.File.ReadAllText(Mdb))
        Assert.Equal(New Object() {"09", "84"}, Form.cmbChapter.Items.Cast(Of Object)().ToArray())
        Assert.Equal(-1, Form.cmbChapter.ListIndex)
        Assert.Equal(New Object() {2L, 4L, 6L, 8L}, Form.cmbHsCodeLength.Items.Cast(Of Object)().ToArray())
        Assert.Equal(0, Form.cmbHsCodeLength.ListIndex)
    End Sub

    <Fact>
    Public Sub RefreshShowsTheCodesUpToTheLengthInTheChapter()
        Open()
        Refresh(1, 1)
        Assert.Equal({"84", "8471"}, GridCodes())
    End Sub

    <Fact>
    Public Sub DeleteClearsTheChapterAndTheLength()
        Open()
        Refresh(1, 0)
        ' OnKeyDown is protected, so it is called through reflection to press Delete without
        ' giving the combo focus. Clearing the chapter with length 2 shows "09" and "84"; clearing
        ' the length as well shows all 11 codes.
        Dim PressDelete = Sub(combo As Control) GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance) _
            .Invoke(combo, New Object() {New KeyEventArgs(Keys.Delete)})
        PressDelete(Form.cmbChapter)
        Form.CmdRefresh.PerformClick()
        Assert.Equal({"09", "84"}, GridCodes())
        PressDelete(Form.cmbHsCodeLength)
        Form.CmdRefresh.PerformClick()
        Assert.Equal(11, GridCodes().Length)
    End Sub

    <Fact>
    Public Sub SaveWritesEachPendingCodeOnceThenNothing()
        Open()
        ' With no chapter and length 8 (index 3), all 11 codes are pending. The answers are Yes to
        ' the confirmation and OK to "Done...".
        Refresh(-1, 3)
        Assert.Equal({"Are you sure you want to save changes", "Done..."}, Save("Yes", "OK"))
        ' Code <> 0 leaves out the (NIL) placeholder row.
        Dim Saved As DataTable = Query("SELECT * FROM HS_Mst WHERE Code <> 0 ORDER BY HS_Serial_No")
        Assert.Equal(11, Saved.Rows.Count)
        Assert.Equal(11, Saved.DefaultView.ToTable(True, "HS_Code").Rows.Count)
        Dim Computer As DataRow = Saved.Select("HS_Code = '8471'").Single()
        ' The serial number is the code read as a number, so '09011111' loses its leading zero.
        ' The description is stored at 200 characters and the short description at its first 30.
        Assert.Equal(8471, Computer("HS_Serial_No"))
        Assert.Equal(200, CStr(Computer("HS_Description")).Length)
        Assert.Equal("Automatic data processing mach", Computer("HS_Short_Desc"))
        Assert.Equal(" ", Computer("Sion_Number"))
        Assert.Equal(9011111, Saved.Select("HS_Code = '09011111'").Single()("HS_Serial_No"))
        Dim Nil As DataTable = Query("SELECT * FROM HS_Mst WHERE HS_Code = '(NIL)'")
        Assert.Equal(1, Nil.Rows.Count)
        ' The placeholder keeps Code 0 because the stub's session adds NO_AUTO_VALUE_ON_ZERO.
        Assert.Equal(0, Nil.Rows(0)("Code"))

        Save("Yes", "OK")
        ' A second save adds nothing: 11 codes plus the (NIL) row is still 12.
        Assert.Equal(12, Query("SELECT * FROM HS_Mst").Rows.Count)
    End Sub

    <Fact>
    Public Sub SaveAnsweredNoWritesNothing()
        Open()
        Refresh(-1, 3)
        Assert.Equal({"Are you sure you want to save changes"}, Save("No"))
        Assert.Equal(0, Query("SELECT * FROM HS_Mst").Rows.Count)
    End Sub

    <Fact>
    Public Sub RefreshAfterASaveFindsEveryCodeSaved()
        Open()
        Refresh(-1, 3)
        Save("Yes", "OK")
        Dim Said As List(Of String) = Answering({"OK"}, Sub() Form.CmdRefresh.PerformClick())
        Assert.Empty(Said)
        Save("Yes", "OK")
        Assert.Equal(12, Query("SELECT * FROM HS_Mst").Rows.Count)
    End Sub

    <Fact>
    Public Sub DatabaseErrorInSaveRollsBackAndShowsTheError()
        Open()
        Refresh(0, 1)
        ' The column is narrowed after a refresh with chapter 09 and length 4, so inserting
        ' 4-character codes fails. Said(1) is the error box that follows the confirmation, and the
        ' empty table shows the rollback.
        Query("ALTER TABLE HS_Mst MODIFY HS_Code VARCHAR(2)")
        Dim Said As List(Of String) = Save("Yes", "OK")
        Assert.StartsWith("Data too long for column 'HS_Code'", Said(1))
        Assert.Equal(0, Query("SELECT * FROM HS_Mst").Rows.Count)
    End Sub

End Class
