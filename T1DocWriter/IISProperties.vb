' Shows a two-column grid of IIS application-pool settings for the environment named in
' gSelectedCiAEnv, and tints any value that differs from an expected setting. On load, the rows of
' dsIISSettings whose I_Env matches become name/value rows of dsProperties through
' subAddProperties, and that table is bound to gcIISProperties. Highlighting happens at draw time
' in gvIISProperties_CustomDrawCell, which the constructor attaches. The checks therefore run on
' each repaint rather than once when rows are added.
Imports System.Data
Imports System.Management
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid

Public Class IISProperties

    Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        AddHandler gvIISProperties.CustomDrawCell, AddressOf gvIISProperties_CustomDrawCell
    End Sub

    Private Sub IISProperties_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Clearing first means a second load does not append another copy of the rows; the grid is
        ' then bound to the same first table that subAddProperties fills.
        dsProperties.Clear()
        gcIISProperties.DataSource = dsProperties.Tables(0)

        Me.Text = "IIS Properties - CiAnywhere - " + gSelectedCiAEnv

        For Each row As DataRow In dsIISSettings.Tables(0).Rows
            ' The environment match ignores case and the loop has no early exit, so every matching
            ' settings row adds its own five entries.
            If row("I_Env").ToString.ToUpper = gSelectedCiAEnv.ToUpper Then
                ' All five values are passed as type "S", so they are stored as text and the draw
                ' handler converts them back when checking.
                subAddProperties("IisApplicationPoolQueueLength", row("I_PoolQueueLength").ToString, "S")
                subAddProperties("IisApplicationPoolRecyclingRegularTimeInterval", row("I_PoolRecyclingRegularTimeInterval").ToString, "S")
                subAddProperties("IisApplicationPoolStartMode", row("I_PoolStartMode").ToString, "S")
                subAddProperties("IisApplicationPoolIdleTimeoutAction", row("I_PoolIdleTimeoutAction").ToString, "S")
                subAddProperties("IisApplicationPreloadEnabled", row("I_PreloadEnabled").ToString, "S")
            End If
        Next
    End Sub

    Private Sub subAddProperties(ByRef lPropertyName As String, ByRef lPropertyValue As String, ByRef lPropertyType As String)
        Dim row As DataRow
        row = dsProperties.Tables(0).NewRow()
        row("PropertyName") = lPropertyName
        ' Only type "B" is converted, with CBool, which throws on text that is neither a boolean
        ' nor a number; any other type code stores the string unchanged.
        If lPropertyType = "B" Then
            row("PropertyValue") = CBool(lPropertyValue)
        Else
            row("PropertyValue") = lPropertyValue
        End If
        dsProperties.Tables(0).Rows.Add(row)
        gcIISProperties.Refresh()
    End Sub

    ''' <summary>
    ''' Runs for each cell the grid paints. Each property name has one expected value: queue length
    ''' 10000, recycling interval 0, start mode AlwaysRunning, idle action Suspend and preload true.
    ''' A mismatch, such as a queue length of 5000, paints the value cell light salmon.
    ''' </summary>
    Private Sub gvIISProperties_CustomDrawCell(sender As Object, e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs)
        Dim allExpectedValues As Boolean = True
        ' Only the value column is tinted; the name column is left to draw normally.
        If e.Column.FieldName = "PropertyValue" Then
            If Convert.ToString(e.Column.View.GetRowCellValue(e.RowHandle, "PropertyName")) = "IisApplicationPoolQueueLength" Then
                ' Convert.ToInt32 throws on empty or non-numeric text; IIS allows lengths up to 65535.
                If Convert.ToInt32(e.Column.View.GetRowCellValue(e.RowHandle, "PropertyValue")) <> 10000 Then
                    e.Appearance.BackColor = Color.LightSalmon
                    allExpectedValues = False
                End If
            End If
            If Convert.ToString(e.Column.View.GetRowCellValue(e.RowHandle, "PropertyName")) = "IisApplicationPoolRecyclingRegularTimeInterval" Then
                ' Convert.ToInt16 throws on text that is empty, not a whole number, or outside
                ' -32768 to 32767.
                If Convert.ToInt16(e.Column.View.GetRowCellValue(e.RowHandle, "PropertyValue")) <> 0 Then
                    e.Appearance.BackColor = Color.LightSalmon
                    allExpectedValues = False
                End If
            End If
            If Convert.ToString(e.Column.View.GetRowCellValue(e.RowHandle, "PropertyName")) = "IisApplicationPoolStartMode" Then
                ' The string comparison is exact, so a value that differs only in case is still
                ' flagged.
                If Convert.ToString(e.Column.View.GetRowCellValue(e.RowHandle, "PropertyValue")) <> "AlwaysRunning" Then
                    e.Appearance.BackColor = Color.LightSalmon
                    allExpectedValues = False
                End If
            End If
            If Convert.ToString(e.Column.View.GetRowCellValue(e.RowHandle, "PropertyName")) = "IisApplicationPoolIdleTimeoutAction" Then
                If Convert.ToString(e.Column.View.GetRowCellValue(e.RowHandle, "PropertyValue")) <> "Suspend" Then
                    e.Appearance.BackColor = Color.LightSalmon
                    allExpectedValues = False
                End If
            End If
            If Convert.ToString(e.Column.View.GetRowCellValue(e.RowHandle, "PropertyName")) = "IisApplicationPreloadEnabled" Then
                ' Convert.ToBoolean on the stored text accepts True or False in any case and
                ' throws on anything else.
                If Convert.ToBoolean(e.Column.View.GetRowCellValue(e.RowHandle, "PropertyValue")) = False Then
                    e.Appearance.BackColor = Color.LightSalmon
                    allExpectedValues = False
                End If
            End If
        End If

    End Sub
End Class
