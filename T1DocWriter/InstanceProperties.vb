' Lists RDBMS instance details for the instance named in gTBInstance as a two-column name/value
' grid. On load the window title is set, and subProperties clears dsProperties and binds its first
' table to gcInstanceProperties. It then copies eight columns of the matching dsDBInstance row
' into that table through subAddProperties.
Imports System.Data

Imports System.Data.SqlClient
Imports System.Management
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid

Public Class InstanceProperties

    Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub subProperties()
        dsProperties.Clear()
        gcInstanceProperties.DataSource = dsProperties.Tables(0)

        For Each row As DataRow In dsDBInstance.Tables(0).Rows
            ' Matching trims and ignores case on both sides, and the Exit For below keeps only the
            ' first matching row, so duplicate rows add nothing.
            If row("InstanceOrAlias").ToString.Trim.ToUpper = gTBInstance.Trim.ToUpper Then
                ' Instance and server names are shown trimmed and uppercased; the other values
                ' appear as stored.
                subAddProperties("Instance Name", row("InstanceOrAlias").ToString.Trim.ToUpper, "S")
                subAddProperties("Server Name", row("PhysicalServer").ToString.Trim.ToUpper, "S")
                subAddProperties("Version", row("InstanceType").ToString, "S")
                subAddProperties("Service Pack", row("InstanceSP").ToString, "S")
                subAddProperties("Collation", row("InstanceCollation").ToString, "S")
                subAddProperties("Compatibility", row("Compatibility").ToString, "S")
                subAddProperties("Version Number", row("Version").ToString, "S")
                subAddProperties("Maximum Memory (MB)", row("MemoryInMB").ToString, "S")
                Exit For
            End If
        Next
    End Sub

    Private Sub subAddProperties(ByRef lPropertyName As String, ByRef lPropertyValue As String, ByRef lPropertyType As String)
        Dim row As DataRow
        row = dsProperties.Tables(0).NewRow()
        row("PropertyName") = lPropertyName
        ' Every caller here passes "S", so values are stored as text; "B" would run CBool, which
        ' throws on non-boolean text.
        If lPropertyType = "B" Then
            row("PropertyValue") = CBool(lPropertyValue)
        Else
            row("PropertyValue") = lPropertyValue
        End If
        dsProperties.Tables(0).Rows.Add(row)
        gcInstanceProperties.Refresh()
    End Sub

    ''' <summary>
    ''' When no row matches, the grid is left empty and only the title shows the instance name.
    ''' </summary>
    Private Sub InstanceProperties_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = "RDBMS Properties - " + gTBInstance

        subProperties()
    End Sub
End Class
