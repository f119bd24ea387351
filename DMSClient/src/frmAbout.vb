Imports System.Reflection
Imports PMClassLib
Imports PMClassLib.SystemGlobals

Public Class frmAbout

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub frmAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        Text &= " " & MyApp
        'Get assembly info object
        Dim asm As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim AssemblyDescription As AssemblyDescriptionAttribute = Nothing
        Dim AssemblyCopyright As AssemblyCopyrightAttribute = Nothing
        'loop through and cast it as an attribute to get the description
        For Each Attribute As Object In asm.GetCustomAttributes(True)
            If TypeOf Attribute Is AssemblyDescriptionAttribute Then
                AssemblyDescription = CType(Attribute, AssemblyDescriptionAttribute)
            ElseIf TypeOf Attribute Is AssemblyCopyrightAttribute Then
                AssemblyCopyright = CType(Attribute, AssemblyCopyrightAttribute)
            End If
        Next
        lblApp.Text = CType(AssemblyDescription, AssemblyDescriptionAttribute).Description
        Dim ver As Version = My.Application.Info.Version

        'set labels
        lblVersion.Text = "Version: " & ver.Major & "." & ver.Minor & "." & ver.Build & ", rev: " & ver.Revision
        lblCopyrite.Text = CType(AssemblyCopyright, AssemblyCopyrightAttribute).Copyright
        lblMachine.Text = "Machine name: " & System.Environment.MachineName
        lblOSVersion.Text = "OS Version: " & System.Environment.OSVersion.ToString


        'Format flexModules
        PMClassLib.GridFunctions.FormatGrid(flexModules, False, False, True)
        FillModuleGrid()

    End Sub
    ''' <summary>
    ''' Rebuilds the grid from scratch with one fixed header row, then one row per entry in
    ''' myModules.
    ''' </summary>
    Private Sub FillModuleGrid()

        Dim theRow As C1.Win.C1FlexGrid.Row
        Dim oModule As PMClassLib.PMModule

        Try
            PMClassLib.SystemFunctions.Hourglass(True)
            With flexModules
                ' Stops repainting while rows are added. The Finally block turns it back on, even
                ' after an error.
                .Redraw = False
                .Clear()
                .Rows.Count = 0
                .Cols.Count = 5
                theRow = flexModules.Rows.Add
                theRow.Item(0) = "Module name"
                theRow.Item(1) = "License No"
                theRow.Item(2) = "Licensed to"
                theRow.Item(3) = "Expiry date"
                theRow.Item(4) = "No of import users"

                ' This marks the header row added above as fixed.
                .Rows.Fixed = 1
                .Cols.Fixed = 1

                If myModules.Count > 0 Then
                    For Each oModule In myModules
                        theRow = flexModules.Rows.Add
                        theRow.Item(0) = oModule.ModuleName
                        theRow.Item(1) = oModule.LicenseNo
                        theRow.Item(2) = oModule.LicenseName
                        theRow.Item(3) = oModule.ExpiryDate
                        ' A count of zero or less leaves the cell empty.
                        theRow.Item(4) = IIf(oModule.ImportUsers > 0, oModule.ImportUsers, Nothing)
                    Next
                End If

                flexModules.AutoSizeCols()
            End With

        Catch SqlEx As SqlClient.SqlException
            ' Errors are logged rather than rethrown, so the form still opens with whatever rows
            ' were added.
            ErrLog.WriteToErrLog(SqlEx, "frmAbout FillModuleGrid SqlException", eErrorLevel.termination, "", False)
        Catch Ex As Exception
            ErrLog.WriteToErrLog(Ex, "frmAbout FillModuleGrid", eErrorLevel.termination, "", False)
        Finally
            flexModules.Redraw = True
            PMClassLib.SystemFunctions.Hourglass(False)
        End Try

    End Sub
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' The form is only removed from the shared Forms collection here; Close is not called.
        SystemGlobals.Forms.Remove(Me)

    End Sub

End Class
