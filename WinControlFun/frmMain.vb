' Looks up a customer's Region through OleDb and shows both the raw result and a CheckNull-cleaned
' copy. The form also has buttons that widen a text box, set check box states and copy text
' between boxes. Selecting a code in ListBox1 drives the lookup, and the selected code or any
' error is written to StatusBar1. RunSQLWithDataSet is a separate helper that fills a DataSet
' through SqlClient using the module-level localConnectionString, not this form's
' ConnectionString.
Imports System.Data.SqlClient
Imports System.Data.OleDb

Public Class frmMain
    ''' <summary>
    ''' Read from the config entry named ConnectionString when the form is created; in this class
    ''' only GetCustomerRegion uses it.
    ''' </summary>
    Private ConnectionString As String = System.Configuration.ConfigurationManager.ConnectionStrings("ConnectionString").ConnectionString

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

    ''' <summary>
    ''' Runs the SQL text exactly as given and returns a DataSet whose result table is named Table1.
    ''' Any failure is rethrown with the original exception kept as InnerException.
    ''' </summary>
    Public Function RunSQLWithDataSet(ByVal SQL As String) As DataSet
        Dim dsData As DataSet = New DataSet                    'Initialise a new dataset

        Dim objTestData As SqlDataAdapter


        Try
            objTestData = New SqlDataAdapter(SQL, localConnectionString)      'Instantiate the SqlDataAdapter object with the SQL and connection

            objTestData.Fill(dsData, "Table1")
            'Fill the SQLDataAdapter object objTestData basing it on the SQL specified
            ' and calling it Table1 when transiting it

            Return dsData
        Catch ex As Exception
            Throw New Exception("An exception occured in RunSQLWithDataSet", ex)
        Finally

        End Try
    End Function
    ''' <summary>
    ''' With no return type the result is Object: Nothing when no customer matches, DBNull when the
    ''' Region column is null, so callers should pass it through CheckNull.
    ''' </summary>
    Public Function GetCustomerRegion(ByVal CustomerID As String)

        Dim thisconnection As New OleDbConnection(ConnectionString)
        Dim RegionR As Object
        Dim thisSQL As String = "Select Region from Customers where CustomerID = ?"

        Dim thiscommand As New OleDbCommand(thisSQL, thisconnection)
        ' OleDb binds ? placeholders by position, so the parameter name is ignored. A Nothing ID
        ' is sent as an empty string.
        thiscommand.Parameters.AddWithValue("@CustomerID", If(CustomerID, ""))
        thiscommand.Connection.Open()
        Try
            RegionR = thiscommand.ExecuteScalar
        Finally
            ' Closing in Finally releases the connection even when ExecuteScalar throws.
            thisconnection.Close()
        End Try
        thisconnection = Nothing
        Return RegionR

    End Function

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ListBox1.Items.Add("ALFKI")
        ListBox1.Items.Add("BSBEV")
        ListBox1.Items.Add("BOTTM")
        txtRegionNoNull.text = "No value"

    End Sub

    Private Sub ListBox1_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedValueChanged
        Dim ItemIndex As Integer
        ' Only the first selected index is used.
        ItemIndex = ListBox1.SelectedIndices(0)
        StatusBar1.Text = ListBox1.Items(ItemIndex).ToString
        Try
            ' The raw value goes to txtRegionNoNull while txtRegion gets the cleaned string, so a
            ' null Region appears as an empty txtRegion.
            txtRegionNoNull.text = GetCustomerRegion(ListBox1.Items(ItemIndex).ToString)
            txtRegion.Text = CheckNull(GetCustomerRegion(ListBox1.Items(ItemIndex).ToString))
        Catch ex As Exception
            ' Lookup failures are shown in the status bar instead of being raised from the event.
            StatusBar1.Text = "Error " & ex.Message
        End Try
    End Sub

    Private Sub txtRegion_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRegion.TextChanged
        txtRegion.Text = CheckNull(txtRegion.Text)

    End Sub

    Private Sub cmdResizeText_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdResizeText.Click
        txtRegionNoNull.Width += 30
    End Sub

    Private Sub cmdSetChecksToNull_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSetChecksToNull.Click
        CheckNoNull1.Checked = DBNull.Value
        ' Flipping CheckNoNull2 raises its CheckedChanged, which writes the new state to the
        ' status bar.
        If CheckNoNull2.Checked = True Then
            CheckNoNull2.Checked = False
        Else
            CheckNoNull2.Checked = True
        End If
    End Sub

    Private Sub CheckNoNull1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckNoNull1.CheckedChanged
        StatusBar1.Text = "Checknonull1 = " & CheckNoNull1.Checked.ToString
    End Sub

    Private Sub CheckNoNull2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckNoNull2.CheckedChanged
        StatusBar1.Text = "Checknonull2 = " & CheckNoNull2.Checked.ToString
    End Sub

    Private Sub cmdGetResults_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGetResults.Click
        txtResults.Text = txtRegionNoNull.text.ToString
    End Sub
End Class
