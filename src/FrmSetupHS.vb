' Builds a list of new HS codes from an Access database shipped inside the program's resources,
' and saves that list into the HS_Mst table of the main database. On load, the form unpacks the
' database into the install folder, opens cnn on it and fills the chapter and code-length filter
' boxes. Refresh (RetrieveFromMDB) queries that database through cnn, shows the rows in the grid
' and copies into ArrHSDetails only those serial numbers not already in HS_Mst. Save (SaveRecords)
' writes that array inside one transaction and resets it through InitializeForNew, so Refresh must
' run before Save for anything to be written.
Imports LogicADONET.LogicDataSet
Imports LogicADONET.LogicDataConnection
Imports System
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports Logic.NET.Shared.SharedMethods

Public Class FrmSetupHS

    Dim Actr As Integer
    Dim Nctr As Integer


    ''' <summary>
    ''' Jet connection string to the unpacked LHS.mdb, set once in Load.
    ''' </summary>
    Private MDBConnString_ As String
    ''' <summary>
    ''' Load fills it with the filter lists, and each refresh replaces it with a new DataSet holding
    ''' the grid's table.
    ''' </summary>
    Dim ds As DataSet
    ''' <summary>
    ''' Opened in Load and left open for every refresh; CmdClose and FormClosed close it.
    ''' </summary>
    Dim cnn As OleDbConnection

    ''' <summary>
    ''' One HS row as read from the source database and as written to HS_Mst; Code holds the HS_Mst
    ''' key, with 0 meaning "not yet in HS_Mst".
    ''' </summary>
    Private Structure HARMONIOUS
        Dim Code As Integer
        Dim HS_Serial_No As Integer
        Dim HSCode As String
        Dim HS_Description As String
        Dim Sion_Number As String
        Dim Sion_Rate As Decimal
        Dim HS_Short_Desc As String
        ''' <summary>
        ''' SaveRecords skips any entry with this flag or DoNotUpdate set.
        ''' </summary>
        Dim InvalidExcelRow As Boolean
        Dim DoNotUpdate As Boolean

    End Structure
    ''' <summary>
    ''' The last element is always a scratch slot that SaveRecords does not write: RetrieveFromMDB
    ''' fills it, then grows the array only when the row is new.
    ''' </summary>
    Private ArrHSDetails() As HARMONIOUS
    Private ArrCurrentProcess() As HARMONIOUS

    ''' <summary>
    ''' The order matters: the zip is written first, then any old LHS.mdb is removed, then the zip
    ''' is extracted over the folder, and only then is the database opened.
    ''' </summary>
    Private Sub FrmSetupHS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Logic.NET.Shared.SharedMethods.OpenConnections()

        Dim InstallDir As String
        Dim ZipPath As String
        InstallDir = Logic.NET.Shared.SharedMethods.ClsLOGICGlobal.InstallPath

        ZipPath = System.IO.Path.Combine(Logic.NET.Shared.SharedMethods.ClsLOGICGlobal.InstallPath, "LHS.zip")

        System.IO.File.WriteAllBytes(System.IO.Path.Combine(Logic.NET.Shared.SharedMethods.ClsLOGICGlobal.InstallPath, "LHS.zip"), My.Resources.LHS)

        ' The old copy is deleted so that the extraction below yields the copy packed in the
        ' resources.
        If IO.File.Exists(Logic.NET.Shared.SharedMethods.ClsLOGICGlobal.InstallPath & "\" & "LHS.mdb") = True Then
            IO.File.Delete(Logic.NET.Shared.SharedMethods.ClsLOGICGlobal.InstallPath & "\" & "LHS.mdb")
        End If


        ' Late-bound Windows shell object, used only to extract the zip through the shell's folder
        ' namespace.
        Dim objShellApp = CreateObject("Shell.Application")

        Dim objInstallFolder, objZipFolder

        objInstallFolder = objShellApp.NameSpace(InstallDir)
        objZipFolder = objShellApp.NameSpace(ZipPath)

        ' Flag 4 asks the shell to show no progress dialog; the call returns before the copy has
        ' finished.
        objInstallFolder.CopyHere(objZipFolder.Items, 4)

        ' The shell copies in the background: waits, at most 30 seconds, until LHS.mdb is written and let go.
        For nWait As Integer = 1 To 300
            Try
                ' Opening with FileShare.None fails with IOException while the shell still holds
                ' the file; if all 300 tries fail, the loop just ends and the connection below is
                ' tried anyway.
                IO.File.Open(InstallDir & "\" & "LHS.mdb", IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.None).Close()
                Exit For
            Catch ex As IO.IOException
                Threading.Thread.Sleep(100)
            End Try
        Next

        MDBConnString_ = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Logic.NET.Shared.SharedMethods.ClsLOGICGlobal.InstallPath & "\" & "LHS.mdb;"

        Dim cmd As OleDbCommand
        Dim da As OleDbDataAdapter
        Dim dt As DataTable
        Dim dr As Object

        ds = New DataSet
        cnn = New OleDbConnection(MDBConnString_)
        cnn.Open()

            ' Blank chapters are left out, so each item in the chapter box is a real value to
            ' filter by.
            cmd = New OleDbCommand("SELECT DISTINCT Chapter FROM HSN_Mst WHERE chapter<>'' Order By Chapter ", cnn)
            da = New OleDbDataAdapter(cmd)
            da.Fill(ds, "Tb")
            dt = ds.Tables("Tb")

            For Each dr In dt.Rows
                cmbChapter.AddItem(dr("Chapter"))

            Next
        ' No chapter is preselected, so a first refresh is not limited to one chapter.
        If cmbChapter.Items.Count > 0 Then cmbChapter.SelectedIndex = -1

        cmd = New OleDbCommand("SELECT DISTINCT HSN_Len FROM HSN_Mst WHERE HSN_Len > 0 Order By HSN_Len ", cnn)
        da = New OleDbDataAdapter(cmd)
        da.Fill(ds, "TA")
        dt = ds.Tables("TA")

        For Each dr In dt.Rows
            cmbHsCodeLength.AddItem(dr("HSN_Len"))

        Next
        ' Lengths come back in ascending order, so the box starts at the shortest code length.
        If cmbHsCodeLength.Items.Count > 0 Then cmbHsCodeLength.ListIndex = 0
    End Sub

    ''' <summary>
    ''' Writes every non-skipped entry of ArrHSDetails except the scratch slot, then fills NULL text
    ''' columns with a space. All of this runs in one transaction, which is rolled back on any
    ''' error.
    ''' </summary>
    Private Sub SaveRecords()

        Dim Rs As New LogicADONET.LogicDataSet
        Dim Sql As String
        Dim bDbTransactionBegun As Boolean = False
        Try
            Logic.NET.Shared.SharedMethods.ClsLOGICGlobal.PropLogicDBNET.BeginTrans()
            bDbTransactionBegun = True

            ' Makes sure a '(NIL)' row with Code 0 exists; on the IsADODBConnection path,
            ' IDENTITY_INSERT is turned on so that the explicit Code 0 can go into the key column.
            If Logic.NET.Shared.SharedMethods.DbLogicDb.IsADODBConnection Then
                Rs.OpenRecordset("Select * from HS_Mst where Code=0", LogicADONET.LogicDataSetOpenType.Snapshot, Logic.NET.Shared.SharedMethods.ClsLOGICGlobal.PropLogicDBNET)
                If Rs.RecordCount = 0 Then
                    Logic.NET.Shared.SharedMethods.DbLogicDb.Execute("SET IDENTITY_INSERT HS_Mst ON", Nothing)
                    Logic.NET.Shared.SharedMethods.DbLogicDb.Execute("insert into HS_Mst(Code,HS_Serial_No,HS_Code,HS_Description,Sion_Number,Sion_Rate,HS_Short_Desc) values(0,0,'(NIL)',' ',' ',0,' ')", Nothing)
                    Logic.NET.Shared.SharedMethods.DbLogicDb.Execute("SET IDENTITY_INSERT  HS_Mst OFF", Nothing)
                End If
            Else
                Rs.OpenRecordset("Select * from HS_Mst where Code=0", LogicADONET.LogicDataSetOpenType.Snapshot, Logic.NET.Shared.SharedMethods.ClsLOGICGlobal.PropLogicDBNET)
                If Rs.RecordCount = 0 Then
                    Logic.NET.Shared.SharedMethods.DbLogicDb.Execute("insert into HS_Mst(Code,HS_Serial_No,HS_Code,HS_Description,Sion_Number,Sion_Rate,HS_Short_Desc) values(0,0,'(NIL)',' ',' ',0,' ')", Nothing)

                End If
            End If

            Dim Ictr As Integer
            Me.Cursor = Cursors.WaitCursor
            ProgressBar1.Visible = True
            ' The loop advances the bar once per element except the scratch slot, so it stops one
            ' short of this maximum.
            ProgressBar1.Maximum = UBound(ArrHSDetails) + 1

            For Ictr = 0 To UBound(ArrHSDetails) - 1

                If ArrHSDetails(Ictr).InvalidExcelRow = False And ArrHSDetails(Ictr).DoNotUpdate = False Then
                    ' Code 0 would match the '(NIL)' row and overwrite it; -1 matches no row, so
                    ' the entry is inserted instead.
                    If ArrHSDetails(Ictr).Code = 0 Then
                        ArrHSDetails(Ictr).Code = -1
                    End If
                    Sql = " Select * FROM HS_Mst WHERE Code = " & ArrHSDetails(Ictr).Code
                    Rs.OpenRecordset(Sql, LogicADONET.LogicDataSetOpenType.Dynamic, Logic.NET.Shared.SharedMethods.ClsLOGICGlobal.PropLogicDBNET)

                    With Rs
                        ' An existing row with this Code is edited; no match means a new row.
                        If Rs.RecordCount <> 0 Then
                            Rs.Edit()
                        Else
                            Rs.AddNew()
                        End If
                        Rs.SetFieldValue("Hs_Code", ArrHSDetails(Ictr).HSCode)

                        Rs.SetFieldValue("HS_Serial_No", ArrHSDetails(Ictr).HS_Serial_No)
                        ' Mid keeps at most the first 200 characters of the description.
                        Rs.SetFieldValue("HS_Description", Mid(ArrHSDetails(Ictr).HS_Description, 1, 200))

                        Rs.SetFieldValue("Sion_Number", ArrHSDetails(Ictr).Sion_Number)

                        Rs.SetFieldValue("Sion_Rate", ArrHSDetails(Ictr).Sion_Rate)
                        Rs.SetFieldValue("HS_Short_Desc", ArrHSDetails(Ictr).HS_Short_Desc)
                        Rs.Update(True)
                    End With
                End If
                ProgressBar1.Value = ProgressBar1.Value + 1
            Next

            ' Each pair below does the same thing in two SQL dialects: IS NULL on the
            ' IsADODBConnection path, IsNull(...)=True otherwise.
            If Logic.NET.Shared.SharedMethods.ClsLOGICGlobal.PropLogicDBNET.IsADODBConnection Then
                Logic.NET.Shared.SharedMethods.ClsLOGICGlobal.PropLogicDBNET.ExecuteQuery("UPDATE HS_Mst SET HS_Code=' ' WHERE HS_Code IS NULL ")

            Else
                Logic.NET.Shared.SharedMethods.ClsLOGICGlobal.PropLogicDBNET.ExecuteQuery("UPDATE HS_Mst SET HS_Code=' ' WHERE IsNull(HS_Code)=True ")
            End If

            If Logic.NET.Shared.SharedMethods.ClsLOGICGlobal.PropLogicDBNET.IsADODBConnection Then
                Logic.NET.Shared.SharedMethods.ClsLOGICGlobal.PropLogicDBNET.ExecuteQuery("UPDATE HS_Mst SET HS_Description=' ' WHERE HS_Description IS NULL ")

            Else
                Logic.NET.Shared.SharedMethods.ClsLOGICGlobal.PropLogicDBNET.ExecuteQuery("UPDATE HS_Mst SET HS_Description=' ' WHERE IsNull(HS_Description)=True ")
            End If


            If Logic.NET.Shared.SharedMethods.ClsLOGICGlobal.PropLogicDBNET.IsADODBConnection Then
                Logic.NET.Shared.SharedMethods.ClsLOGICGlobal.PropLogicDBNET.ExecuteQuery("UPDATE HS_Mst SET Sion_Number=' ' WHERE Sion_Number IS NULL ")

            Else
                Logic.NET.Shared.SharedMethods.ClsLOGICGlobal.PropLogicDBNET.ExecuteQuery("UPDATE HS_Mst SET Sion_Number=' ' WHERE IsNull(Sion_Number)=True ")
            End If

            If Logic.NET.Shared.SharedMethods.ClsLOGICGlobal.PropLogicDBNET.IsADODBConnection Then
                Logic.NET.Shared.SharedMethods.ClsLOGICGlobal.PropLogicDBNET.ExecuteQuery("UPDATE HS_Mst SET HS_Short_Desc=' ' WHERE HS_Short_Desc IS NULL ")

            Else
                Logic.NET.Shared.SharedMethods.ClsLOGICGlobal.PropLogicDBNET.ExecuteQuery("UPDATE HS_Mst SET HS_Short_Desc=' ' WHERE IsNull(HS_Short_Desc)=True ")
            End If

            Logic.NET.Shared.SharedMethods.ClsLOGICGlobal.PropLogicDBNET.CommitTrans()
            bDbTransactionBegun = False
            ProgressBar1.Visible = False
            MsgBox("Done...")

            ' Empties the array after the commit, so pressing Save again writes nothing until
            ' another refresh.
            InitializeForNew()

        Catch ex As Exception

            ' The rollback runs only if BeginTrans succeeded, so a failure in BeginTrans itself is
            ' not followed by a rollback.
            If bDbTransactionBegun Then Logic.NET.Shared.SharedMethods.ClsLOGICGlobal.PropLogicDBNET.RollBack()
            Logic.NET.Shared.SharedMethods.DisplayError(ex)

        Finally
            Me.Cursor = Cursors.Default
            ProgressBar1.Value = 0
            Rs.CloseRecordset()
            Rs = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Leaves ArrHSDetails with a single empty scratch slot, the state that RetrieveFromMDB and
    ''' SaveRecords expect.
    ''' </summary>
    Private Sub InitializeForNew()

        Actr = 0
        Nctr = 0
        ReDim ArrHSDetails(0)

    End Sub

    ''' <summary>
    ''' Rebuilds the grid and ArrHSDetails from the unpacked database, using the two filter boxes.
    ''' </summary>
    Private Sub RetrieveFromMDB()

        Try

            DataGridView1.DataSource = Nothing
            DataGridView1.Rows.Clear()
            DataGridView1.Refresh()

            ReDim ArrHSDetails(0)


            Dim cmd As OleDbCommand
            Dim da As OleDbDataAdapter
            Dim dt As DataTable
            Dim dr As DataRow

            Dim sSql As String
            Dim sTable As String

            sTable = "Table1"
            sSql = "SELECT * FROM HSN_MST WHERE HSN_Len>0 "
            ' Val of a non-numeric or blank entry is 0, which drops the length filter; choosing 4
            ' keeps rows where 0 < HSN_Len <= 4.
            If Val(Trim(cmbHsCodeLength.Text)) > 0 Then
                sSql = sSql & " AND HSN_Len <=" & Val(cmbHsCodeLength.Text)
            End If

            If Len(Trim(cmbChapter.Text)) > 0 Then
                sSql = sSql & " AND Chapter = ?"
            End If
            sSql = sSql & " ORDER BY Chapter,Hsn_Len"

            cmd = New OleDbCommand(sSql, cnn)
            ' The chapter is passed as a positional OLE DB parameter matching the single ?, so its
            ' text is never spliced into the SQL.
            If Len(Trim(cmbChapter.Text)) > 0 Then
                cmd.Parameters.AddWithValue("@Chapter", Trim(cmbChapter.Text))
            End If
            da = New OleDbDataAdapter(cmd)

            ds = New DataSet
            da.Fill(ds, sTable)

            dt = ds.Tables(sTable)

            Me.Cursor = Cursors.WaitCursor
            ProgressBar1.Visible = True
            ProgressBar1.Maximum = dt.Rows.Count + 1


            DataGridView1.DataSource = dt
            ' The third column is widened for reading long text; this assumes the table has at
            ' least three columns.
            DataGridView1.Columns(2).Width = 1000

            DataGridView1.Refresh()

            For Each dr In dt.Rows
                ProgressBar1.Value = ProgressBar1.Value + 1
                System.Windows.Forms.Application.DoEvents()

                ' Val keeps only the leading number, so "0101" becomes 101 and leading zeros are
                ' lost from the serial number.
                ArrHSDetails(UBound(ArrHSDetails)).HS_Serial_No = Val(dr("HSN_CODE") & "")

                ArrHSDetails(UBound(ArrHSDetails)).HSCode = dr("HSN_CODE") & ""

                ArrHSDetails(UBound(ArrHSDetails)).Code = 0

                ' When the serial number is already in HS_Mst, the slot is not grown, so the next
                ' row overwrites it and existing codes never reach SaveRecords.
                If CheckHSNoAlreadyExists(ArrHSDetails(UBound(ArrHSDetails)).HS_Serial_No, UBound(ArrHSDetails)) = True Then
                Else
                    ArrHSDetails(UBound(ArrHSDetails)).HS_Description = Trim(dr("Desc") & "")

                    ' The slot is new at this point, so its short description is always blank and
                    ' becomes the first 30 characters of the description; a 45-character
                    ' description gives a 30-character short form.
                    If Trim(ArrHSDetails(UBound(ArrHSDetails)).HS_Short_Desc) = "" Then
                        If Trim(ArrHSDetails(UBound(ArrHSDetails)).HS_Description) <> "" Then

                            ArrHSDetails(UBound(ArrHSDetails)).HS_Short_Desc = Mid(ArrHSDetails(UBound(ArrHSDetails)).HS_Description, 1, 30)

                        End If
                    End If

                    ' Keeps the filled entry and adds a fresh scratch slot after it.
                    ReDim Preserve ArrHSDetails(UBound(ArrHSDetails) + 1)
                End If
            Next
            ProgressBar1.Value = 0

            ProgressBar1.Visible = False

        Catch ex As Exception
            ' OperationCanceledException is passed over silently; any other error is shown.
            If Not TypeOf ex Is OperationCanceledException Then
                Logic.NET.Shared.SharedMethods.DisplayError(ex)
            End If
        Finally
            Me.Cursor = Cursors.Default
            ProgressBar1.Value = 0
            ProgressBar1.Visible = False
        End Try

    End Sub

    ''' <summary>
    ''' Returns True when HS_Mst already holds this serial number, and records that row's Code into
    ''' the given array slot.
    ''' </summary>
    Private Function CheckHSNoAlreadyExists(ByVal ParaSerialNo As Integer, ByVal ParaIndex As Integer) As Boolean

        Dim Rst As New LogicADONET.LogicDataSet
        CheckHSNoAlreadyExists = False
        Try

            Rst.OpenRecordset("SELECT CODE FROM HS_MST WHERE HS_Serial_No=" & ParaSerialNo, LogicADONET.LogicDataSetOpenType.Snapshot, Logic.NET.Shared.SharedMethods.ClsLOGICGlobal.PropLogicDBNET)
            If Rst.RecordCount > 0 Then
                ArrHSDetails(ParaIndex).Code = Rst.GetFieldValue("Code")
                CheckHSNoAlreadyExists = True
            End If

        Catch Exp As Exception
            ' After an error the function still returns False, so the row is treated as new.
            Logic.NET.Shared.SharedMethods.DisplayError(Exp)
        Finally

            Rst.CloseRecordset()
            Rst = Nothing
        End Try
    End Function


    Private Sub CmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdClose.Click

        ' Me.Close raises FormClosed, which closes cnn again; closing an already closed
        ' OleDbConnection raises no error.
        cnn.Close()
        Me.Close()

    End Sub

    Private Sub FrmSetupHS_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' The window's own close button does not go through CmdClose.
        If cnn IsNot Nothing Then cnn.Close()

    End Sub

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click

        ' Answering No leaves the array untouched, so Save can be pressed again later.
        If MsgBox("Are you sure you want to save changes", vbQuestion + vbYesNo, "Save") = vbNo Then
            Exit Sub
        End If

        SaveRecords()
    End Sub

    Private Sub CmdRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdRefresh.Click

        RetrieveFromMDB()

    End Sub

    Private Sub cmbChapter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbChapter.KeyDown

        If e.KeyCode = Keys.Delete Then
            ' Delete clears the chosen chapter, and RetrieveFromMDB filters by chapter only when
            ' the box text is not blank.
            cmbChapter.ListIndex = -1
        End If

    End Sub

    Private Sub cmbHsCodeLength_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbHsCodeLength.KeyDown

        If e.KeyCode = Keys.Delete Then
            cmbHsCodeLength.ListIndex = -1
        End If

    End Sub

    Private Sub UnZip(ByVal ParaPath As String, ByVal ParaZipFile As String)

    End Sub

End Class
