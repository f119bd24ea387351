' FDSClient (004) screens on the sample database, opened as frmMain.MenuAction opens them once its licence
' check has passed: InitialiseFDS, then Forms.Show(name, True, "FDSClient"). Modal boxes are answered
' by a timer and their text kept.
Imports PMClassLib
Imports C1.Win.C1FlexGrid

Public Class FdsTests
    Implements IDisposable

    Public Sub New()
        TestDatabase.Open()
        UserGlobals.gUserID = CInt(Scalar("SELECT MIN(UserID) FROM PM_Users WHERE Administrator = 1"))
        UserGlobals.gUserGroupID = 0 : UserGlobals.blnAdmin = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        SystemGlobals.Forms.CloseAll()
    End Sub

    Private Function Show(name As String) As Form
        FDSClient.AppGlobals.InitialiseFDS()
        SystemGlobals.Forms.Show(name, True, "FDSClient")
        Return Application.OpenForms(name)
    End Function

    Private Shared Function Find(Of T)(frm As Form, name As String) As T
        Return CType(CObj(frm.Controls.Find(name, True)(0)), T)
    End Function

    Private Shared Sub Choose(cbo As ComboBox, text As String)
        cbo.SelectedIndex = cbo.Items.Cast(Of Object).ToList().FindIndex(Function(i) i.ToString() = text)
    End Sub

    ' Runs the action while a timer answers every modal box (OK/Yes, Continue in the audit); returns their texts.
    Private Shared Function Answering(action As Action) As List(Of String)
        Dim seen As New List(Of String), t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal).ToList()
                                   Dim msg = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                   seen.Add(If(msg Is Nothing, f.Text, CStr(msg.GetValue(f))))
                                   f.DialogResult = If(msg Is Nothing, DialogResult.OK, DialogResult.Yes)
                               Next
                           End Sub
        t.Start()
        Try
            action()
        Finally
            t.Dispose()
        End Try
        Return seen
    End Function

    Private Shared Function NewRow(flex As C1FlexGrid, ParamArray values() As Object) As Row
        Dim r = flex.Rows.Add()
        For i = 0 To values.Length - 1 Step 2 : flex.SetData(r.Index, values(i), values(i + 1)) : Next
        Return r
    End Function

    <Fact>
    Public Sub FdsSheetSavesAWeeksRowUnderItsHeaderAndReloadsIt()
        Dim frm = Show("frmFDS")
        Answering(Sub() Choose(Find(Of ComboBox)(frm, "cboGrower"), "Brook Farm"))
        Dim tabs = Find(Of TabControl)(frm, "Tabsheet")
        Assert.True(tabs.Visible)
        Assert.Equal(6, tabs.TabPages.Count) ' tabs 7 and 8 are hidden by FDS_ControlCaptions
        Assert.Equal("1004", Find(Of TextBox)(frm, "txtFDSNo").Text)
        tabs.SelectedTab = tabs.TabPages("TabPage2")
        Dim flex = Find(Of C1FlexGrid)(frm, "flexFDS2")
        Assert.True(flex.Cols.Count > 1 AndAlso flex.Cols("Fertiliser").DataMap IsNot Nothing)
        Dim week = CDate(Scalar("SELECT RecordDate FROM CW_FDS WHERE FDSNo = '1004'"))
        Dim cropping = CInt(Scalar("SELECT PMFieldCroppingID FROM FDS_Croppings WHERE FieldName = 'Top Piece'"))
        Dim rate = 100 + New Random().Next(800)
        NewRow(flex, "FieldName", cropping, "ApDate", week.AddDays(2), "Fertiliser", 11, "ApRate", rate)

        Dim boxes = Answering(Sub() Find(Of Button)(frm, "btnSave").PerformClick())

        Assert.Contains("Fertiliser (F2) Saved!", boxes)
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM FDS_FertiliserApps a INNER JOIN CW_FDS s ON s.RecordID = a.RecordID " &
                                    "WHERE s.FDSNo = '1004' AND a.PMFieldCroppingID = " & cropping & " AND a.ApRate = " & rate)))
        Dim reloaded = Enumerable.Range(flex.Rows.Fixed, flex.Rows.Count - flex.Rows.Fixed).Where(Function(i) Equals(flex.GetData(i, "ApRate"), CSng(rate)))
        Assert.True(IsNumeric(flex.GetData(reloaded.Single(), "AppID")))
    End Sub

End Class
