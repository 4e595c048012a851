' Shows the settings of the currently selected suite environment as a two-column name/value grid.
' On load, the form sets its caption, empties the property dataset and binds the grid to its first
' table. It then finds the dsSuiteEnvs row whose SE_ID equals gSelectedEnv and appends one row per
' setting through subAddProperties. The CustomDrawCell handler, attached in the constructor, then
' tints chosen value cells light salmon based on each row's name and value. gSelectedEnv,
' gSelectedSuiteName, gSelectedEnvName and dsSuiteEnvs must hold the selected environment's data
' before the form loads.
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Public Class EnvProperties
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        AddHandler gvEnvProperties.CustomDrawCell, AddressOf Me.gvEnvProperties_CustomDrawCell
    End Sub

    Private Sub EnvProperties_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The suite and environment names are joined with a space, so suite "A" and environment
        ' "Test" give the caption "Properties - A Test".
        Text = String.Format("Properties - {0} {1}", gSelectedSuiteName, gSelectedEnvName)
        subEnvProperties()
    End Sub

    Private Sub subEnvProperties()
        Dim lSuiteProperty As String
        Dim lSuiteValue As String
        Dim lPropertyType As String

        ' Clearing first keeps rows from a previous fill from piling up, and the grid is bound to
        ' the emptied table before any rows are added.
        dsProperties.Clear()
        gcEnvProperties.DataSource = dsProperties.Tables(0)

        ' Every row is scanned, so duplicate SE_ID matches repeat the whole property list and no
        ' match leaves the grid empty; CInt throws if SE_ID is DBNull.
        For Each lDataRow As DataRow In dsSuiteEnvs.Tables(0).Rows
            If CInt(lDataRow("SE_ID")) = gSelectedEnv Then
                lSuiteProperty = "Suite"
                lSuiteValue = lDataRow("SE_Suite").ToString
                lPropertyType = "S"
                subAddProperties(lSuiteProperty, lSuiteValue, lPropertyType)

                lSuiteProperty = "Environment"
                lSuiteValue = lDataRow("SE_Env").ToString
                lPropertyType = "S"
                subAddProperties(lSuiteProperty, lSuiteValue, lPropertyType)

                lSuiteProperty = "Software Version"
                lSuiteValue = lDataRow("SE_SoftwareVersion").ToString
                lPropertyType = "S"
                subAddProperties(lSuiteProperty, lSuiteValue, lPropertyType)

                lSuiteProperty = "Path"
                lSuiteValue = lDataRow("SE_Path").ToString
                lPropertyType = "S"
                subAddProperties(lSuiteProperty, lSuiteValue, lPropertyType)

                lSuiteProperty = "Data Folder"
                lSuiteValue = lDataRow("SE_DataFolder").ToString
                lPropertyType = "S"
                subAddProperties(lSuiteProperty, lSuiteValue, lPropertyType)

                lSuiteProperty = "Custom Folder"
                lSuiteValue = lDataRow("SE_CustomFolder").ToString
                lPropertyType = "S"
                subAddProperties(lSuiteProperty, lSuiteValue, lPropertyType)

                lSuiteProperty = "System Folder"
                lSuiteValue = lDataRow("SE_SystemFolder").ToString
                lPropertyType = "S"
                subAddProperties(lSuiteProperty, lSuiteValue, lPropertyType)

                lSuiteProperty = "Smart Client URI Folder"
                lSuiteValue = lDataRow("SE_SmartClientURI").ToString
                lPropertyType = "S"
                subAddProperties(lSuiteProperty, lSuiteValue, lPropertyType)

                lSuiteProperty = "SmartClient Mail Transport"
                lSuiteValue = lDataRow("SE_MailTransport").ToString
                lPropertyType = "S"
                subAddProperties(lSuiteProperty, lSuiteValue, lPropertyType)

                lSuiteProperty = "SmartClient SMTP Server"
                lSuiteValue = lDataRow("SE_MailSMTPServer").ToString
                lPropertyType = "S"
                subAddProperties(lSuiteProperty, lSuiteValue, lPropertyType)

                lSuiteProperty = "Server Mail Transport"
                lSuiteValue = lDataRow("SE_DPMailTransport").ToString
                lPropertyType = "S"
                subAddProperties(lSuiteProperty, lSuiteValue, lPropertyType)

                lSuiteProperty = "Server SMTP Server"
                lSuiteValue = lDataRow("SE_DPMailSMTPServer").ToString
                lPropertyType = "S"
                subAddProperties(lSuiteProperty, lSuiteValue, lPropertyType)

                ' Type "B" makes subAddProperties convert the text to a Boolean, so the column
                ' text must be "True" or "False"; an empty value from DBNull would make CBool
                ' throw.
                lSuiteProperty = "Integrated Windows Authentication"
                lSuiteValue = lDataRow("SE_SingleSignOn").ToString
                lPropertyType = "B"
                subAddProperties(lSuiteProperty, lSuiteValue, lPropertyType)

                lSuiteProperty = "Valid Domains"
                lSuiteValue = lDataRow("SE_ValidDomains").ToString
                lPropertyType = "S"
                subAddProperties(lSuiteProperty, lSuiteValue, lPropertyType)

                lSuiteProperty = "Enable Direct Upgrade"
                lSuiteValue = lDataRow("SE_EnableDirectUpgrade").ToString
                lPropertyType = "B"
                subAddProperties(lSuiteProperty, lSuiteValue, lPropertyType)

                lSuiteProperty = "Enable Package Finalise Schema Update"
                lSuiteValue = lDataRow("SE_EnablePackageFinalise").ToString
                lPropertyType = "B"
                subAddProperties(lSuiteProperty, lSuiteValue, lPropertyType)

                ' The two CPR rows are added only when the URI is non-blank after trimming, so a
                ' value of "   " skips both the URI and the timeout.
                If lDataRow("SE_CPRProductSetURI").ToString.Trim() <> "" Then
                    lSuiteProperty = "CPR Uri"
                    lSuiteValue = lDataRow("SE_CPRProductSetURI").ToString
                    lPropertyType = "S"
                    subAddProperties(lSuiteProperty, lSuiteValue, lPropertyType)

                    lSuiteProperty = "CPR Timeout"
                    lSuiteValue = lDataRow("SE_CPRTimeout").ToString
                    lPropertyType = "S"
                    subAddProperties(lSuiteProperty, lSuiteValue, lPropertyType)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' The new row takes the name and, for type "B", the value converted by CBool (for example
    ''' "False" becomes False); every other type is stored as the plain string. The grid is
    ''' refreshed after each add, so it repaints once per property.
    ''' </summary>
    Private Sub subAddProperties(ByRef lPropertyName As String, ByRef lPropertyValue As String, ByRef lPropertyType As String)
        Dim lPropertiesRow As DataRow

        lPropertiesRow = dsProperties.Tables(0).NewRow()
        lPropertiesRow.Item("PropertyName") = lPropertyName
        If lPropertyType = "B" Then
            lPropertiesRow.Item("PropertyValue") = CBool(lPropertyValue)
        Else
            lPropertiesRow.Item("PropertyValue") = lPropertyValue
        End If
        dsProperties.Tables(0).Rows.Add(lPropertiesRow)
        gcEnvProperties.Refresh()
    End Sub

    ''' <summary>
    ''' The handler runs for every painted cell, but only cells in the PropertyValue column are
    ''' tinted. The four cases are a MAPI server mail transport, a false Enable Direct Upgrade, a
    ''' false Enable Package Finalise Schema Update and an empty Smart Client URI Folder.
    ''' </summary>
    Private Sub gvEnvProperties_CustomDrawCell(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs)
        If (e.Column.FieldName = "PropertyValue" AndAlso isServerEmailTransport(gvEnvProperties, e.RowHandle)) Then
            e.Appearance.BackColor = Color.LightSalmon
        End If
        If (e.Column.FieldName = "PropertyValue") Then
            If (Convert.ToString(e.Column.View.GetRowCellValue(e.RowHandle, "PropertyName")) = "Enable Direct Upgrade") Then
                ' The value here is the Boolean stored by subAddProperties, so Convert.ToBoolean
                ' reads it back unchanged.
                If Not Convert.ToBoolean(e.Column.View.GetRowCellValue(e.RowHandle, "PropertyValue")) Then
                    e.Appearance.BackColor = Color.LightSalmon
                End If
            End If
            If (Convert.ToString(e.Column.View.GetRowCellValue(e.RowHandle, "PropertyName")) = "Enable Package Finalise Schema Update") Then
                If Not Convert.ToBoolean(e.Column.View.GetRowCellValue(e.RowHandle, "PropertyValue")) Then
                    e.Appearance.BackColor = Color.LightSalmon
                End If
            End If

            If (Convert.ToString(e.Column.View.GetRowCellValue(e.RowHandle, "PropertyName")) = "Smart Client URI Folder") Then
                ' Convert.ToString turns a null cell into an empty string, so a missing value is
                ' tinted the same as a blank one.
                If (Convert.ToString(e.Column.View.GetRowCellValue(e.RowHandle, "PropertyValue")) = "") Then
                    e.Appearance.BackColor = Color.LightSalmon
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' The value is upper-cased before comparing, so "mapi" or "Mapi" also return True. Any
    ''' exception while reading the cells is caught and treated as False, so a failed read never
    ''' stops the painting.
    ''' </summary>
    Private Function isServerEmailTransport(ByVal view As GridView, ByVal row As Integer) As Boolean
        Try
            Dim propertyName As String = Convert.ToString(view.GetRowCellValue(row, "PropertyName"))
            Dim propertyValue As String = Convert.ToString(view.GetRowCellValue(row, "PropertyValue"))

            If propertyName = "Server Mail Transport" And propertyValue.ToUpper() = "MAPI" Then
                Return True
            End If
            Return False
        Catch
            Return False
        End Try
    End Function
End Class
