' Shows server folder rows in a DevExpress grid, limited to the environment, suite and database
' held in global selections. Load binds the grid to the first table of dsServerFolders and applies
' that base filter. Each change to viewCombo's checked items rebuilds the filter in
' subCreateQuery, which starts from lEnvSuiteFilter, so Load must run before any change event.
Imports DevExpress.XtraEditors
Public Class frmServerFolders
    Dim lEnvSuiteFilter As String = ""

    Private Sub frmServerFolders_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Text = String.Format("Server Folders - {0} {1}", gSelectedSuiteName, gSelectedEnvName)
        ' Kept in a field so every rebuild starts from this base text rather than from the grid's
        ' current filter.
        lEnvSuiteFilter = String.Format("[SF_Env] = '{0}' and [SF_Suite] = '{1}' and [SF_Database] = '{2}'", gSelectedEnvName, gSelectedSuiteName, gTBDBDatabase)
        gcServerFolders.DataSource = dsServerFolders.Tables(0)
        gvServerFolders.ActiveFilterString = lEnvSuiteFilter

    End Sub

    Private Sub subCreateQuery()
        Dim vFilter As String = lEnvSuiteFilter & " "
        Dim hasAddedFirst As Boolean = False

        For Each item As Controls.CheckedListBoxItem In viewCombo.Properties.Items
            If item.CheckState = CheckState.Checked Then
                ' The first checked item resets vFilter to the base plus "and ( ". Later items are
                ' prefixed with OR, giving for example base and ( [SF_DirCode] like '$%' OR
                ' [SF_DirPath] like '%:%' ).
                If hasAddedFirst = False Then vFilter = lEnvSuiteFilter & "and ( "
                ' Only values 1 to 5 add a condition. A checked item with any other value adds
                ' nothing and leaves hasAddedFirst unchanged.
                If CInt(item.Value) = 1 Then
                    If hasAddedFirst = False Then
                        vFilter = vFilter & "[SF_DirCode] like '$%' "
                    Else
                        vFilter = vFilter & "OR [SF_DirCode] like '$%' "
                    End If
                    hasAddedFirst = True
                ElseIf CInt(item.Value) = 2 Then
                    If hasAddedFirst = False Then
                        vFilter = vFilter & "[SF_DirCode] not like '$%' "
                    Else
                        vFilter = vFilter & "OR [SF_DirCode] not like '$%' "
                    End If
                    hasAddedFirst = True
                ElseIf CInt(item.Value) = 3 Then
                    If hasAddedFirst = False Then
                        vFilter = vFilter & "[SF_DirPath] like '%:%' "
                    Else
                        vFilter = vFilter & "OR [SF_DirPath] like '%:%' "
                    End If
                    hasAddedFirst = True
                ElseIf CInt(item.Value) = 4 Then
                    If hasAddedFirst = False Then
                        vFilter = vFilter & "[SF_DirPath] like '\\%' "
                    Else
                        vFilter = vFilter & "OR [SF_DirPath] like '\\%' "
                    End If
                    hasAddedFirst = True
                ElseIf CInt(item.Value) = 5 Then
                    If hasAddedFirst = False Then
                        vFilter = vFilter & "[SF_DirPath] like '%..%' "
                    Else
                        vFilter = vFilter & "OR [SF_DirPath] like '%..%' "
                    End If
                    hasAddedFirst = True
                End If
            End If
        Next

        ' With nothing checked, "1 = 2" is never true, so the grid shows no rows rather than the
        ' whole base set.
        If hasAddedFirst = False Then
            vFilter = lEnvSuiteFilter & " and ( 1 = 2 )"
        Else
            vFilter = vFilter & ")"
        End If

        If vFilter.Trim() <> "" Then
            gvServerFolders.ActiveFilterString = vFilter
        End If
    End Sub

    Private Sub viewCombo_EditValueChanged(sender As Object, e As EventArgs) Handles viewCombo.EditValueChanged
        subCreateQuery()
    End Sub
End Class
