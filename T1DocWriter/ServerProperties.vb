''' <summary>
''' Read-only list of the server named by gSelectedServer, shown as Property/Value rows from the
''' shared properties table.
''' </summary>
Public Class ServerProperties

   Private Sub subProperties()

      Dim row As System.Data.DataRow

      'Empty the properties dataset
      dsProperties.Clear()

      'Set the datasource on the grid to be the properties datatable in the properties dataset
      Me.gcServerProperties.DataSource = DataSets.dsProperties.Tables(0)

      For Each row In DataSets.dsServers.Tables(0).Rows
         ' The name match ignores case. Every matching row adds its six entries, so a duplicated
         ' server name lists them twice, and no match leaves the grid empty.
         If row.Item("S_Name").ToString.ToUpper = gSelectedServer.ToUpper Then
            subAddProperties("Operating System", row.Item("S_OS").ToString, "S")
            subAddProperties("Model", row.Item("S_Model").ToString, "S")
            ' A value of 16 shows as "16 GB"; a null value shows as " GB".
            subAddProperties("RAM", row.Item("S_RAM").ToString & " GB", "S")
            subAddProperties("CPU", row.Item("S_CPU").ToString, "S")
            subAddProperties("CPU Core Count", row.Item("S_CPUCount").ToString, "S")
            subAddProperties("IP Address", row.Item("S_IP").ToString, "S")
         End If
      Next

   End Sub

   Private Sub subAddProperties(ByRef lPropertyName As String, ByRef lPropertyValue As String, ByRef lPropertyType As String)

      'Create a new datarow
      Dim newRow As System.Data.DataRow = dsProperties.Tables(0).NewRow

      'Set the values on the new datarow
      newRow("PropertyName") = lPropertyName

      ' Only type "B" converts the text with CBool; the "S" callers here store it unchanged.
      If lPropertyType = "B" Then
         newRow("PropertyValue") = CBool(lPropertyValue)
      Else
         newRow("PropertyValue") = lPropertyValue
      End If

      'Add the new datarow to the properties dataset
      Call dsProperties.Tables(0).Rows.Add(newRow)

      gcServerProperties.Refresh()

   End Sub

   Private Sub ServerProperties_Load(sender As Object, e As EventArgs) Handles MyBase.Load
      Me.Text = "Properties - " & gSelectedServer

      subProperties()
   End Sub

End Class
