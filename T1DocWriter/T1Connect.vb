''' <summary>
''' Fills a two-column property grid with the mail and connection settings of the T1Connect
''' environment picked elsewhere (gSelectedCiAEnv). On load the form sets its title and calls
''' subProperties. subProperties clears the shared dsProperties table, binds it to the grid and
''' scans dsT1Connect. It passes each setting as a name/value pair to subAddProperties, which
''' appends one row to that table.
''' </summary>
Public Class T1Connect

   ''' <summary>
   ''' Each matching source row adds a block of fourteen properties. Two rows with the same
   ''' environment and database therefore show both blocks one after the other, not one merged
   ''' block.
   ''' </summary>
   Private Sub subProperties()

      'Empty the properties dataset
      dsProperties.Clear()

      'Set the datasource on the grid to be the properties datatable in the properties dataset
      Me.gcConfigProperties.DataSource = DataSets.dsProperties.Tables(0)

      'Instansiate T1Connect table
      Dim ldtT1Connect As System.Data.DataTable
      ldtT1Connect = DataSets.dsT1Connect.Tables(0)

      Dim lDistinct As System.Data.DataRow
      Dim lT1Connect As System.Data.DataRow

      ' The outer loop over distinct environment/database pairs only sets the order of the output.
      ' The inner loop still visits every row that shares a pair, so each source row is handled
      ' once.
      For Each lDistinct In ldtT1Connect.DefaultView.ToTable(True, "T1_Env", "T1_Database").Rows
         For Each lT1Connect In DataSets.dsT1Connect.Tables(0).Rows
            If lDistinct.Item("T1_Env").ToString = lT1Connect.Item("T1_Env").ToString And lDistinct.Item("T1_Database").ToString = lT1Connect.Item("T1_Database").ToString Then
               ' Upper-casing both sides makes the environment match case-insensitive. For
               ' example, "prod" matches a selection of "PROD".
               If lT1Connect.Item("T1_Env").ToString.ToUpper = gSelectedCiAEnv.ToUpper Then
                  subAddProperties("Database", lT1Connect.Item("T1_Database").ToString, "S")
                  subAddProperties("Mailbox Username", lT1Connect.Item("T1_MailboxUsername").ToString, "S")
                  subAddProperties("Email Address", lT1Connect.Item("T1_MailboxAddress").ToString, "S")
                  subAddProperties("Display Name", lT1Connect.Item("T1_MailboxDisplayName").ToString, "S")
                  subAddProperties("SMTP Host", lT1Connect.Item("T1_SMTPHost").ToString, "S")
                  subAddProperties("SMTP Port", lT1Connect.Item("T1_SMTPPort").ToString, "S")
                  subAddProperties("Secure Channel - Send", funGetSendSecure(lT1Connect.Item("T1_EnableSSLSend").ToString), "S")
                  subAddProperties("Use Authentication - Send", lT1Connect.Item("T1_EnableAuthSend").ToString, "S")

                  subAddProperties("POP3 Host", lT1Connect.Item("T1_POP3Host").ToString, "S")
                  subAddProperties("POP3 Port", lT1Connect.Item("T1_POP3Port").ToString, "S")
                  subAddProperties("IMAP Host", lT1Connect.Item("T1_IMAPHost").ToString, "S")
                  subAddProperties("IMAP Port", lT1Connect.Item("T1_IMAPPort").ToString, "S")
                  subAddProperties("Secure Channel - Receive", funGetReceiveSecure(lT1Connect.Item("T1_EnableSSLReceive").ToString), "S")
                  subAddProperties("Use Authentication - Receive", lT1Connect.Item("T1_EnableAuthReceive").ToString, "S")
               End If
            End If
         Next
      Next

   End Sub

   Private Sub subAddProperties(ByRef lPropertyName As String, ByRef lPropertyValue As String, ByRef lPropertyType As String)

      'Create a new datarow
      Dim newRow As System.Data.DataRow = dsProperties.Tables(0).NewRow

      'Set the values on the new datarow
      newRow("PropertyName") = lPropertyName

      ' Only type "B" is turned into a Boolean, and CBool throws on text such as "yes". Every call
      ' here passes "S", so all values are stored as text.
      If lPropertyType = "B" Then
         newRow("PropertyValue") = CBool(lPropertyValue)
      Else
         newRow("PropertyValue") = lPropertyValue
      End If

      'Add the new datarow to the properties dataset
      Call dsProperties.Tables(0).Rows.Add(newRow)

      ' The grid is refreshed after every row, not once at the end.
      gcConfigProperties.Refresh()

   End Sub

   Private Sub T1Connect_Load(sender As Object, e As EventArgs) Handles MyBase.Load
      Me.Text = "T1Connect Properties - " & gSelectedCiAEnv

      subProperties()
   End Sub

End Class
