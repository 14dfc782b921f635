' Lets the user pick an .mdb file, checks that a connection to it can be opened through the OLE DB
' provider factory, and only then copies the provider name and connection string into the project.
' The browse button fills the path text box, and the connect button builds the connection string
' from that text box. The caller must set _project before connect is clicked. On success the form
' closes with DialogResult OK; on failure a warning is shown, the form stays open and the project
' settings are left unchanged.
Imports DevExpress.XtraEditors

Public Class frmOpenMSAccessDB
    Public providerName As String
    Public connectionString As String
    Public _project As MelraRex.clsProject
    Public Event DBConnected As DBConnectedEventHandler
    Private Sub QaButton2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QaButton2.Click
        Dim OpenFileDialog1 As New OpenFileDialog()
        With OpenFileDialog1
            .Filter = "Fichiers MDB(*.mdb)|*.mdb"
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                Me.TextBox3.Text = .FileName
            End If
        End With
    End Sub

    ''' <summary>
    ''' The connection is opened and closed at once only to test it. The public providerName and
    ''' connectionString fields are set before the test, so they hold the attempted values even when
    ''' it fails.
    ''' </summary>
    Private Sub QaButton1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QaButton1.Click
        Dim conn As System.Data.Common.DbConnection
        Dim providerFactory As System.Data.Common.DbProviderFactory
        providerName = "System.Data.OleDb"
        connectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & Me.TextBox3.Text & ";User Id=admin;Password=;"
        Try
            providerFactory = System.Data.Common.DbProviderFactories.GetFactory(providerName)
            conn = providerFactory.CreateConnection()
            conn.ConnectionString = connectionString
            conn.Open()
            conn.Close()
        Catch ex As Exception
            ' Exit Sub skips the project update, so a bad path never reaches the project's
            ' settings.
            XtraMessageBox.Show(frmMain, ex.Message, common.DW_GetText("DBConnexionError"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End Try
        ' ds.qadl and Database both receive the same two values, which keeps them in step.
        _project.ds.qadl.ProviderName = providerName
        _project.Database.ProviderName = providerName
        _project.ds.qadl.ConnectionString = connectionString
        _project.Database.ConnectionString = connectionString
        ' Setting DialogResult lets a ShowDialog caller tell success apart from Cancel, which
        ' closes without setting it.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub frmOpenMSAccessDB_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetTexts()
    End Sub

    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        Me.Close()
    End Sub

    Private Sub SetTexts()
        Me.Text = common.DW_GetText("frmOpenDB_Title")
        Me.Label3.Text = common.DW_GetText("frmOpenDB_DBName")
        Me.Label4.Text = common.DW_GetText("frmOpenDB_UserCode")
        Me.QaButton2.Text = common.DW_GetText("LoadButton")
        Me.CancelButton.Text = common.DW_GetText("CancelButton")
        Me.QaButton1.Text = common.DW_GetText("ConnectButton")
        Me.UcHelp1.HelpText = common.DW_GetText("frmOpenDB_Help")
    End Sub

    Public Delegate Sub DBConnectedEventHandler()

End Class
