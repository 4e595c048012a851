Imports DevExpress.XtraGrid.Views.Base
Public Class ArcDatabaseProperties

    ''' <summary>
    ''' Holds the instance name of the matched database row; subProperties sets it, and
    ''' getInstanceCompatibility reads it while cells are drawn, so it stays empty if no row
    ''' matched.
    ''' </summary>
    Dim lInstanceName As String = ""

    ''' <summary>
    ''' The cell-drawing handler is attached here with AddHandler instead of a Handles clause, so it
    ''' runs from the first paint of the grid.
    ''' </summary>
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        AddHandler gvArcDatabaseProperties.CustomDrawCell, AddressOf gvArcDatabaseProperties_CustomDrawCell
    End Sub


    ''' <summary>
    ''' Rebuilds the grid rows from the first database row whose instance, database and SystemID
    ''' "A1" match, ignoring case. Exit For stops after that match; with no match the grid stays
    ''' empty.
    ''' </summary>
    Private Sub subProperties()
        dsProperties.Clear()
        gcArcDatabaseProperties.DataSource = dsProperties.Tables(0)

        Dim lFileName As String = ""
        Dim dtA1DBFiles As DataTable = dsDBFileSizeTB.Tables(0)

        For Each dr As DataRow In dsDBDatabase.Tables(0).Rows
            If dr("InstanceOrAlias").ToString.ToUpper = gInstanceOrAliasName.ToUpper Then
                If dr("database").ToString.ToUpper = gA1DBDatabase.ToUpper Then
                    If dr("SystemID").ToString.ToUpper = "A1" Then
                        subAddProperties("Instance Name", dr("InstanceOrAlias").ToString, "S")
                        lInstanceName = dr("InstanceOrAlias").ToString
                        subAddProperties("Database", dr("database").ToString, "S")
                        ' The distinct view on these five columns makes repeated file rows appear
                        ' only once. The next test keeps only the files of the current database.
                        For Each drA1DBF As DataRow In dtA1DBFiles.DefaultView.ToTable(True, "DBF_Database", "DBF_Name", "DBF_Type", "DBF_Size", "DBF_FileID").Rows
                            If drA1DBF("DBF_Database").ToString.ToUpper = gA1DBDatabase.ToUpper Then
                                lFileName = drA1DBF("DBF_Name").ToString
                                ' For a name of "D:\Data\x.mdf", type "ROWS" and size 100 this
                                ' gives "x.mdf (ROWS) - 100 MB". A name with no backslash is kept
                                ' whole, because LastIndexOf returns -1 and -1 + 1 = 0.
                                subAddProperties(String.Format("Database File Size ({0})", drA1DBF("DBF_FileID")), String.Format("{0} ({1}) - {2} MB", lFileName.Substring(lFileName.LastIndexOf("\") + 1), drA1DBF("DBF_Type"), drA1DBF("DBF_Size")), "S")
                            End If
                        Next
                        subAddProperties("Compatibility", dr("compat").ToString, "S")
                        subAddProperties("Collation", dr("collation").ToString, "S")
                        ' "B" rows go through CBool, so the stored text must convert to Boolean,
                        ' for example "True" or "1", or the load throws.
                        subAddProperties("Read Committed Snapshot", dr("snapshot").ToString, "B")
                        subAddProperties("Recovery Model", dr("recovery").ToString, "S")
                        subAddProperties("Auto Create Stats", dr("autocreatestats").ToString, "B")
                        subAddProperties("Auto Update Stats", dr("autoupdatestats").ToString, "B")
                        subAddProperties("Ansi-Null Default", dr("ansinull").ToString, "B")
                        subAddProperties("Full-text Enabled", dr("fulltext").ToString, "B")
                        Exit For
                    End If
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Type "B" stores a Boolean value, and any other type stores the text unchanged.
    ''' </summary>
    Private Sub subAddProperties(ByRef lPropertyName As String, ByRef lPropertyValue As String, ByRef lPropertyType As String)
        Dim drProperty As DataRow = dsProperties.Tables(0).NewRow
        drProperty("PropertyName") = lPropertyName
        If lPropertyType = "B" Then
            drProperty("PropertyValue") = CBool(lPropertyValue)
        Else
            drProperty("PropertyValue") = lPropertyValue
        End If
        dsProperties.Tables(0).Rows.Add(drProperty)
        gcArcDatabaseProperties.Refresh()
    End Sub

    Private Sub ArcDatabaseProperties_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = "Database Properties - " & gA1DBDatabase
        subProperties()
    End Sub

    Private Sub gvArcDatabaseProperties_CustomDrawCell(sender As Object, e As RowCellCustomDrawEventArgs)
        If e.Column.FieldName = "PropertyValue" Then
            If Convert.ToString(e.Column.View.GetRowCellValue(e.RowHandle, "PropertyName")) = "Compatibility" Then
                ' Colours the Compatibility value LightSalmon when it differs from the instance
                ' level, for example 130 against 150. The instance is looked up again for each
                ' drawn cell.
                If Convert.ToInt16(e.Column.View.GetRowCellValue(e.RowHandle, "PropertyValue")) <> getInstanceCompatibility() Then
                    e.Appearance.BackColor = Color.LightSalmon
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Scans every instance row, so the last match wins. With no match the function returns the
    ''' Integer default of 0.
    ''' </summary>
    Private Function getInstanceCompatibility() As Integer
        For Each dr As DataRow In dsDBInstance.Tables(0).Rows
            If dr("InstanceOrAlias").ToString.ToUpper = lInstanceName.ToUpper Then
                getInstanceCompatibility = CInt(dr("Compatibility").ToString)
            End If
        Next
    End Function

End Class
