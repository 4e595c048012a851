' Lists the settings of one database on one instance in a two-column name/value grid, then
' highlights values that differ from expected settings. The instance and database are picked by
' the global selected names. On load, subProperties clears the shared properties dataset, binds
' the grid to it and adds one row per setting through subAddProperties. It also stores the
' instance name in lInstanceName, which getInstanceCompatibility reads while cells are drawn, so
' loading must come before drawing.
Imports DevExpress.XtraGrid.Views.Base
Imports System.Drawing

Public Class DatabaseProperties
    ''' <summary>
    ''' Set only when a matching database row is found. Otherwise it stays empty and the
    ''' compatibility lookup matches no instance row.
    ''' </summary>
    Dim lInstanceName As String = ""

    Private Sub subProperties()
        '-- first delete all data
        dsProperties.Clear()

        ' The grid is bound before any rows exist, so each row that subAddProperties appends
        ' appears in the grid.
        gcDatabaseProperties.DataSource = dsProperties.Tables(0)

        Dim lFileName As String = ""

        '-- this is needed for DBF size info
        Dim dtDBF As DataTable = dsDBFileSizeTB.Tables(0)

        '-- Database properties
        For Each row1 As DataRow In dsDBDatabase.Tables(0).Rows
            ' Instance, database and a SystemID of "TB" must all match. Each comparison ignores
            ' case.
            If row1("InstanceOrAlias").ToString().ToUpper() = gTBInstance.ToUpper() Then
                If row1("database").ToString().ToUpper() = gTBDBDatabase.ToUpper() Then
                    If row1("SystemID").ToString().ToUpper() = "TB" Then
                        '-- instance name
                        subAddProperties("Instance Name", row1("InstanceOrAlias").ToString(), "S")
                        lInstanceName = row1("InstanceOrAlias").ToString()

                        '-- database name
                        subAddProperties("Database", row1("database").ToString(), "S")

                        '-- Database File size
                        For Each rowDBF As DataRow In dtDBF.DefaultView.ToTable(True, "DBF_Database", "DBF_Name", "DBF_Type", "DBF_Size", "DBF_FileID").Rows
                            ' The distinct five-column projection shows duplicate rows for the
                            ' same file only once. Only files of the selected database are listed.
                            If rowDBF("DBF_Database").ToString().ToUpper() = gTBDBDatabase.ToUpper() Then
                                lFileName = rowDBF("DBF_Name").ToString()
                                ' FileID keeps each label distinct. The value keeps the text after
                                ' the last backslash, so "D:\Data\x.mdf" gives "x.mdf". With no
                                ' backslash, LastIndexOf returns -1 and the whole name is kept.
                                subAddProperties($"Database File Size ({rowDBF("DBF_FileID")})", $"{lFileName.Substring(lFileName.LastIndexOf("\") + 1)} ({rowDBF("DBF_Type")}) - {rowDBF("DBF_Size")} MB", "S")
                            End If
                        Next

                        '-- database compatibility
                        subAddProperties("Compatibility", row1("compat").ToString(), "S")

                        '-- collation
                        subAddProperties("Collation", row1("collation").ToString(), "S")

                        '-- snapshot isolation level
                        subAddProperties("Read Committed Snapshot", row1("snapshot").ToString(), "B")

                        '-- recovery mode
                        subAddProperties("Recovery Model", row1("recovery").ToString(), "S")

                        '-- db properties: auto create stats
                        subAddProperties("Auto Create Stats", row1("autocreatestats").ToString(), "B")

                        '-- db properties: auto update stats
                        subAddProperties("Auto Update Stats", row1("autoupdatestats").ToString(), "B")

                        '-- db properties: ANSI-NULL default
                        subAddProperties("Ansi-Null Default", row1("ansinull").ToString(), "B")

                        '-- db properties: Full-text enabled
                        subAddProperties("Full-text Enabled", row1("fulltext").ToString(), "B")

                        ' Stops after the first matching row, so a duplicate match adds no second
                        ' set of properties.
                        Exit For
                    End If
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Type "B" values go through CBool, which accepts "True" or "False" text and throws
    ''' InvalidCastException on empty or other text. All other values are stored as strings.
    ''' </summary>
    Private Sub subAddProperties(ByRef lPropertyName As String, ByRef lPropertyValue As String, ByRef lPropertyType As String)
        Dim lDataRow As DataRow = dsProperties.Tables(0).NewRow()

        lDataRow("PropertyName") = lPropertyName

        If lPropertyType = "B" Then
            lDataRow("PropertyValue") = CBool(lPropertyValue)
        Else
            lDataRow("PropertyValue") = lPropertyValue
        End If

        dsProperties.Tables(0).Rows.Add(lDataRow)
        gcDatabaseProperties.Refresh()
    End Sub

    Private Sub DatabaseProperties_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Text = "Database Properties - " & gTBDBDatabase
        '-- get the properties
        subProperties()
    End Sub

    Private Sub gvDatabaseProperties_CustomDrawCell(sender As Object, e As RowCellCustomDrawEventArgs) Handles gvDatabaseProperties.CustomDrawCell
        If e.Column.FieldName = "PropertyValue" Then
            If Convert.ToString(e.Column.View.GetRowCellValue(e.RowHandle, "PropertyName")) = "Compatibility" Then
                ' Shades the Compatibility value salmon when it differs from the instance level.
                ' Convert.ToInt16 throws if the value is not numeric.
                If Convert.ToInt16(e.Column.View.GetRowCellValue(e.RowHandle, "PropertyValue")) <> getInstanceCompatibility() Then e.Appearance.BackColor = Color.LightSalmon
            End If

            If Convert.ToString(e.Column.View.GetRowCellValue(e.RowHandle, "PropertyName")) = "Read Committed Snapshot" Then
                ' Read Committed Snapshot is shaded when it is off.
                If Not (Convert.ToBoolean(e.Column.View.GetRowCellValue(e.RowHandle, "PropertyValue"))) Then e.Appearance.BackColor = Color.LightSalmon
            End If

            ' Only in the environment named PROD, in any case, is a recovery model other than FULL
            ' shaded yellow.
            If gSelectedEnvName.ToUpper() = "PROD" Then
                If Convert.ToString(e.Column.View.GetRowCellValue(e.RowHandle, "PropertyName")) = "Recovery Model" Then
                    If Not (Convert.ToString(e.Column.View.GetRowCellValue(e.RowHandle, "PropertyValue")).ToUpper() = "FULL") Then e.Appearance.BackColor = Color.LightYellow
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Scans every instance row without stopping, so the last match wins. With no match the
    ''' function returns 0, its default value.
    ''' </summary>
    Private Function getInstanceCompatibility() As Integer

        '-- get instance compatibility
        For Each row1 As DataRow In dsDBInstance.Tables(0).Rows
            If row1("InstanceOrAlias").ToString().ToUpper() = lInstanceName.ToUpper() Then
                getInstanceCompatibility = CInt(row1("Compatibility").ToString())
            End If
        Next
    End Function

End Class
