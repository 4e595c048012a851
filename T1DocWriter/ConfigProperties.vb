' Shows the selected configuration's settings as name/value rows in a grid, with some risky values
' highlighted. On load, the form sets its title and rebuilds a shared property table. It fills
' that table from the general configuration rows and then from the ECM configuration rows whose ID
' matches gSelectedConfig. The environment code read during that pass is kept in cEnv for the
' cell-drawing handler, so drawing depends on subProperties having run first.
Imports DevExpress.Skins
Imports DevExpress.XtraEditors
Imports DevExpress.LookAndFeel
Imports DevExpress.Utils
Imports System.ComponentModel
Imports DevExpress.XtraSplashScreen
Imports T1DocWriter.VariableClasses
Imports DevExpress.Data
Imports System.IO.Directory
Imports System.Net.Mail
Imports T1DocWriterLib.Domain
Imports DevExpress.XtraGrid.Views.Base

Public Class ConfigProperties

	''' <summary>
	''' Environment code of the selected configuration, which the draw handler uses to apply
	''' production-only highlighting.
	''' </summary>
	Private cEnv As String

	Public Sub New()

		' This call is required by the designer.
		InitializeComponent()

		' Add any initialization after the InitializeComponent() call.
		AddHandler gvConfigProperties.CustomDrawCell, AddressOf gvConfigProperties_CustomDrawCell

	End Sub

	Private Sub subProperties()

		' Clearing first prevents duplicate rows when the form is opened again for another
		' configuration.
		DataSets.dsProperties.Clear()

		gcConfigProperties.DataSource = DataSets.dsProperties.Tables(0)

		For Each drConfig As DataRow In DataSets.dsConfigs.Tables(0).Rows
			' Only the row matching the selected configuration adds properties, and a second
			' matching row would add its set again.
			If CInt(drConfig("SEC_ID")) = gSelectedConfig Then


				cEnv = drConfig("SEC_Env").ToString


				subAddProperties("Configuration Name", drConfig("SEC_ConfigName").ToString, "S")
				subAddProperties("Has Multiple Databases", drConfig("SEC_HasMultipleDBs").ToString, "B")
				subAddProperties("Show Domain Combo", drConfig("SEC_ShowDomainCombo").ToString, "B")
				subAddProperties("Schema Version Check Mode", drConfig("SEC_SchemaVersionCheckMode").ToString, "S")
				subAddProperties("Allow DB Utilities Auto Logon", drConfig("SEC_AllowDBUtilitiesAutoLogon").ToString, "B")

				' Some rows appear only conditionally, so the grid's row count varies by
				' configuration.
				If gIsCPR Then subAddProperties("CPR Product Set", drConfig("SEC_ProductSet").ToString, "S")
				subAddProperties("N-Tier", drConfig("SEC_NTier").ToString, "B")
				' The URL row is shown only when the N-Tier flag text converts to True.
				If CBool(drConfig("SEC_NTier").ToString) Then subAddProperties("N-Tier URL", drConfig("SEC_NTierURL").ToString, "S")
				' The selected suite's own flag is omitted; for suite "PR", the CES and ECR rows
				' appear and the PR row does not.
				If gSelectedSuiteName <> "CES" Then subAddProperties("CPR CES", drConfig("SEC_CPR_CES").ToString, "B")
				If gSelectedSuiteName <> "PR" Then subAddProperties("CPR PR", drConfig("SEC_CPR_PR").ToString, "B")
				If gSelectedSuiteName <> "ECR" Then subAddProperties("CPR ECR", drConfig("SEC_CPR_ECR").ToString, "B")

				If drConfig("SEC_CiAURL").ToString.Length > 0 Then
					subAddProperties("CiAnywhere URL", drConfig("SEC_CiAURL").ToString, "S")
				End If

			End If
		Next

		' ECM properties are appended after the general ones, so they always appear below them in
		' the grid.
		For Each drConfig As DataRow In DataSets.dsECMConfigs.Tables(0).Rows
			If CInt(drConfig("ECM_CONF_ID")) = gSelectedConfig Then
				subAddProperties("DAS Server Password", drConfig("ECM_DASServerPassword").ToString, "S")
				subAddProperties("DAS Server URL", drConfig("ECM_DASServerURL").ToString, "S")
				subAddProperties("ECM Proxy Home", drConfig("ECM_ECMProxyHome").ToString, "S")
				subAddProperties("Zope Home", drConfig("ECM_ECMZopeHome").ToString, "S")
				subAddProperties("Zope Service Account", drConfig("ECM_ECMZopeServiceUser").ToString, "S")
				subAddProperties("URL for Master Spelling Server", drConfig("ECM_URLForMasterSpellingServer").ToString, "S")
				subAddProperties("Network server Drive", drConfig("ECM_NetworkServerDrive").ToString, "S")

				' An empty rendering URL is skipped, but the rendering locale row is added even
				' when empty.
				If drConfig("ECM_RenderingURL").ToString <> "" Then
					subAddProperties("ECM Rendering URL", drConfig("ECM_RenderingURL").ToString, "S")
				End If
				subAddProperties("ECM Rendering Locale", drConfig("ECM_TempRenderingLocation").ToString, "S")

			End If
		Next

	End Sub

	Private Sub subAddProperties(ByRef lPropertyName As String, ByRef lPropertyValue As String, ByRef lPropertyType As String)

		Dim drProperty As DataRow = DataSets.dsProperties.Tables(0).NewRow
		drProperty("PropertyName") = lPropertyName
		' Type "B" stores a real Boolean, which the draw handler later reads back with
		' Convert.ToBoolean; any other type stores the text unchanged.
		If lPropertyType = "B" Then
			drProperty("PropertyValue") = CBool(lPropertyValue)
		Else
			drProperty("PropertyValue") = lPropertyValue
		End If
		DataSets.dsProperties.Tables(0).Rows.Add(drProperty)

		Me.gcConfigProperties.Refresh()

	End Sub

	Private Sub ConfigProperties_Load(sender As Object, e As EventArgs) Handles MyBase.Load
		Me.Text = $"Properties - {gSelectedSuiteName} {gSelectedEnvName}"

		subProperties()

	End Sub

	Private Sub gvConfigProperties_CustomDrawCell(ByVal sender As Object, ByVal e As RowCellCustomDrawEventArgs)
		If e.Column.FieldName = "PropertyValue" Then
			' A check mode other than FULL is flagged, compared case-insensitively, so "Partial"
			' is highlighted and "full" is not.
			If Convert.ToString(e.Column.View.GetRowCellValue(e.RowHandle, "PropertyName")) = "Schema Version Check Mode" Then
				If Convert.ToString(e.Column.View.GetRowCellValue(e.RowHandle, "PropertyValue")).ToUpper <> "FULL" Then
					e.Appearance.BackColor = Color.LightSalmon
				End If
			End If
			' Auto logon is flagged only when it is True and the environment is PROD in any letter
			' case.
			If cEnv.ToUpper = "PROD" Then
				If Convert.ToString(e.Column.View.GetRowCellValue(e.RowHandle, "PropertyName")) = "Allow DB Utilities Auto Logon" Then
					If Convert.ToBoolean(e.Column.View.GetRowCellValue(e.RowHandle, "PropertyValue")) Then
						e.Appearance.BackColor = Color.LightSalmon
					End If
				End If
			End If
		End If
	End Sub

End Class
