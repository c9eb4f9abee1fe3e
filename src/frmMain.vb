''' <summary>
''' A form with three buttons. Each one creates a new Paradox reader pointed at country.db in the
''' application's startup folder and runs one operation. It then shows the reader's
''' LastErrorMessage, or a success message when that is empty. The load button imports into the
''' COUNTRY table over the form's OLE DB connection and refills the dataset. The other two buttons
''' write CSV or SQL files next to the executable. No reader state carries over between clicks.
''' </summary>
Public Class frmMain

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub btnLoadParadox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadParadox.Click

        Dim pr As New PdxViewA.TScalabiumParadoxReader

        ' The checked radio button chooses the import mode. If none is checked, Mode is never
        ' assigned.
        If rbAppend.Checked Then
            pr.Mode = PdxViewA.ImportModes.im_Append
        ElseIf rbUpdate.Checked Then
            pr.Mode = PdxViewA.ImportModes.im_Update
        ElseIf rbAppendUpdate.Checked Then
            pr.Mode = PdxViewA.ImportModes.im_AppendUpdate
        ElseIf rbDelete.Checked Then
            pr.Mode = PdxViewA.ImportModes.im_DeleteFromSQL
        ElseIf rbCopy.Checked Then
            pr.Mode = PdxViewA.ImportModes.im_CopySQL
        ElseIf rbAddNewOnly.Checked Then
            pr.Mode = PdxViewA.ImportModes.im_AddNewOnly
        End If

        pr.FileName = System.Windows.Forms.Application.StartupPath + "\\country.db"
        pr.UniqueFields = "NAME"
        pr.ConnectionString = OleDbConnection1.ConnectionString
        pr.TargetSQL = "COUNTRY"

        pr.Execute()

        ' The table is cleared before Fill so that it shows the database as it is after the
        ' import, rather than adding fresh rows to the ones already held.
        DsCountry1.COUNTRY.Clear()
        OleDbDataAdapter1.Fill(DsCountry1.COUNTRY)

        If pr.LastErrorMessage = "" Then
            MessageBox.Show("Data succesfully loaded")
        Else
            MessageBox.Show(pr.LastErrorMessage)
        End If

    End Sub

    Private Sub btnSaveToCSV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveToCSV.Click

        Dim pr As New PdxViewA.TScalabiumParadoxReader

        pr.FileName = System.Windows.Forms.Application.StartupPath + "\\country.db"
        pr.SaveToCSV(System.Windows.Forms.Application.StartupPath + "\\country.csv", ",", "'", 1)

        If pr.LastErrorMessage = "" Then
            MessageBox.Show("Data succesfully converted to CSV-file (" + _
                Application.StartupPath + "\\country.csv)")
        Else
            MessageBox.Show(pr.LastErrorMessage)
        End If

    End Sub

    Private Sub btnSaveToSQL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveToSQL.Click

        Dim pr As New PdxViewA.TScalabiumParadoxReader

        pr.FileName = System.Windows.Forms.Application.StartupPath + "\\country.db"
        pr.SaveToSQL(System.Windows.Forms.Application.StartupPath + "\\country.sql", "COUNTRY")

        If pr.LastErrorMessage = "" Then
            MessageBox.Show("Data succesfully converted to SQL-file (" + _
                Application.StartupPath + "\\country.sql)")
        Else
            MessageBox.Show(pr.LastErrorMessage)
        End If

    End Sub

    Private Sub DataGrid1_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles DataGrid1.Navigate

    End Sub
End Class
