Imports PMDAL
Imports PMValue
Imports System.Xml
Imports AppCrypt2.cryptlib
Imports CryptoTextNET

Public Class clsRecentItems
    Public dsItems As New DataSet
    Public sXmlFile As String
    Private rowItem As DataRow
    Private iRow As Integer

    ''' <summary>
    ''' Builds a single table, Recent, whose auto-incrementing RecentID is the key OpenItem looks
    ''' up. The empty set is written to disk at once, so the file exists after the first run.
    ''' </summary>
    Public Sub CreateDataset()
        Try
            Dim dtRecent As DataTable
            Dim dcItem As DataColumn

            dsItems = New DataSet("RecentItems")
            dtRecent = New DataTable("Recent")

            dcItem = New DataColumn("RecentID", Type.GetType("System.Int32"))
            dcItem.AutoIncrement = True
            dtRecent.Columns.Add(dcItem)

            dcItem = New DataColumn("UserID", Type.GetType("System.Int32"))
            dtRecent.Columns.Add(dcItem)
            dcItem = New DataColumn("FormName", Type.GetType("System.String"))
            dtRecent.Columns.Add(dcItem)
            dcItem = New DataColumn("MDIChild", Type.GetType("System.Boolean"))
            dtRecent.Columns.Add(dcItem)
            dcItem = New DataColumn("Assembly", Type.GetType("System.String"))
            dtRecent.Columns.Add(dcItem)
            dcItem = New DataColumn("FormTitle", Type.GetType("System.String"))
            dtRecent.Columns.Add(dcItem)
            dcItem = New DataColumn("LastAccessed", Type.GetType("System.DateTime"))
            dtRecent.Columns.Add(dcItem)

            dsItems.Tables.Add(dtRecent)
            SaveNow()
        Catch ex As System.Exception
            ErrLog.WriteToErrLog(ex, "clsRecentForms CreateDataset", eErrorLevel.Low, "", False)
        End Try
    End Sub

    Public Sub New()
        Try
            ' Sets the shared AppPath to the assembly folder and adds a trailing backslash when
            ' one is missing, so the file name can be appended directly.
            AppPath = IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
            If AppPath.EndsWith("\") = False Then AppPath = AppPath & "\"
            sXmlFile = AppPath & "RecentItems.xml"

            If IO.File.Exists(sXmlFile) = False Then
                blnNewSettings = True
                CreateDataset()
            Else
                ' Reading into the existing dsItems restores the table with the column types from
                ' the schema that SaveNow writes.
                dsItems.ReadXml(sXmlFile)
            End If

        Catch ex As System.Exception
            ErrLog.WriteToErrLog(ex, "clsRecentForms.New", eErrorLevel.Medium, "", False)
        End Try
    End Sub

    Public Sub Close()
        Try
            SaveNow()
            Finalize()
        Catch ex As System.Exception
            ErrLog.WriteToErrLog(ex, "clsRecentForms.Close")
        End Try
    End Sub

    Public Sub SaveNow()
        ' WriteSchema stores the table definition inline, so the column types and the RecentID
        ' auto-increment survive a reload. The whole file is rewritten on every call.
        dsItems.WriteXml(sXmlFile, XmlWriteMode.WriteSchema)
    End Sub

    Public Sub AddForm(ByVal pFormName As String, ByVal pMDIChild As Boolean, ByVal pFormTitle As String, ByVal pAssembly As String)
        Dim blnAdded As Boolean

        Try
            blnAdded = False
            ' Looks for an existing row with the same user and form name. On a match, rowItem is
            ' left pointing at that row.
            For iRow = 0 To dsItems.Tables(0).Rows.Count - 1
                rowItem = dsItems.Tables(0).Rows(iRow)

                If CInt(rowItem("UserID")) = gUserID And rowItem("FormName") = pFormName Then
                    blnAdded = True
                    Exit For
                End If
            Next

            If blnAdded = False Then
                ' A new row only gets UserID here. RecentID is filled in by auto-increment when
                ' the row is added below.
                rowItem = dsItems.Tables(0).NewRow
                rowItem("UserID") = gUserID
            End If

            With rowItem
                .Item("FormName") = pFormName
                .Item("MDIChild") = pMDIChild
                .Item("Assembly") = pAssembly

                ' An empty title does not overwrite a stored one, so a revisit that passes ""
                ' keeps the earlier title. A new row with no title keeps FormTitle null.
                If pFormTitle <> "" Then
                    .Item("FormTitle") = pFormTitle
                End If

                .Item("LastAccessed") = Now()
            End With

            If blnAdded = False Then
                dsItems.Tables(0).Rows.Add(rowItem)
            Else
                ' An existing row is only marked unchanged after its edit. The file written next
                ' holds the new values either way.
                rowItem.AcceptChanges()
            End If
            SaveNow()

        Catch ex As System.Exception
            ErrLog.WriteToErrLog(ex, "clsRecentItems.AddForm", eErrorLevel.Low, "", False)
        End Try
    End Sub

    Public Function DataRowRecentItems() As DataRow()
        Dim drRows() As DataRow = Nothing

        Try
            If dsItems.Tables.Count > 0 Then
                ' Returns the current gUserID's rows with the latest LastAccessed first. The
                ' result stays Nothing when there is no table or the select fails.
                drRows = dsItems.Tables(0).Select("UserID=" & gUserID, "LastAccessed DESC")
            End If
        Catch ex As System.Exception
            ErrLog.WriteToErrLog(ex, "clsRecentItems.DataRowRecentItems", eErrorLevel.Low, "", False)
        End Try
        Return drRows
    End Function

    Public Sub OpenItem(ByVal pRecentID As Int32)
        Dim blnFound As Boolean

        Try
            blnFound = False
            ' Finds the row by RecentID. If no row matches, nothing is opened.
            For iRow = 0 To dsItems.Tables(0).Rows.Count - 1
                rowItem = dsItems.Tables(0).Rows(iRow)
                If CInt(rowItem("RecentID")) = pRecentID Then
                    blnFound = True
                    Exit For
                End If
            Next

            If blnFound = True Then
                ' Form name, MDI flag and assembly are passed back exactly as AddForm stored them.
                Forms.Show(rowItem("FormName"), rowItem("MDIChild"), rowItem("Assembly"), "")
            End If

        Catch ex As System.Exception
            ErrLog.WriteToErrLog(ex, "clsRecentItems.OpenItem", eErrorLevel.Low, "", False)
        End Try
    End Sub


End Class
