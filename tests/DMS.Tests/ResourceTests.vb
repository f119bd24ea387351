' Every form's InitializeComponent reads its layout, images and grid styles through
' ComponentResourceManager from <RootNamespace>.<Form>.resources; a missing resource set throws there.
' Some handlers run during InitializeComponent (settings, user log), so the program's globals are set first.
Public Class ResourceTests

    <Fact>
    Public Sub EveryFormOfTheFourPartsBuildsFromItsResources()
        TestDatabase.Open()
        Dim failed As New List(Of String)
        For Each part In {"DMSClient", "PMClassLib", "DataAnalyser", "FDSClient"}
            For Each t In Reflection.Assembly.Load(part).GetTypes()
                If t.IsSubclassOf(GetType(Form)) AndAlso t.GetConstructor(Type.EmptyTypes) IsNot Nothing Then
                    Try
                        Using frm = CType(Activator.CreateInstance(t), Form)
                        End Using
                    Catch ex As Exception
                        failed.Add(t.FullName & ": " & If(ex.InnerException, ex).ToString())
                    End Try
                End If
            Next
        Next
        Assert.True(failed.Count = 0, String.Join(vbLf, failed))
        ' Images and icons come back as real objects, and PMClassLib.Icons is found.
        Dim rm As New System.ComponentModel.ComponentResourceManager(Reflection.Assembly.Load("DMSClient").GetType("DMSClient.frmMain"))
        Assert.IsType(Of Drawing.Icon)(rm.GetObject("$this.Icon"))
        Assert.IsType(Of Drawing.Bitmap)(rm.GetObject("tsbExit.Image"))
        Assert.IsType(Of Drawing.Bitmap)(New Resources.ResourceManager("PMClassLib.Icons", Reflection.Assembly.Load("PMClassLib")).GetObject("printer_16x16"))
        ' The search screen marks major fields with the grid style "MajorRow" from flexSelect.StyleInfo.
        Using search = CType(Activator.CreateInstance(Reflection.Assembly.Load("DataAnalyser").GetType("DataAnalyser.frmSearch")), Form)
            Assert.NotNull(CType(search.Controls.Find("flexSelect", True)(0), C1.Win.C1FlexGrid.C1FlexGrid).Styles("MajorRow"))
        End Using
    End Sub

End Class
