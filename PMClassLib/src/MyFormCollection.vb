''' <summary>
''' Keeps a list of the application's open forms and uses it to open, find, focus and close them.
''' Show finds a form type by name in an assembly through reflection and creates it. It lists the
''' form and records it in RecentItems, then either attaches it to the MDI form of the global Forms
''' collection or shows it modally. Add does the same for a form the caller has already built.
''' Remove and CloseAll take forms out of the list before closing them. IsLoaded and GetLoadedForm
''' search the list by form Name, and the status bar, when assigned, shows the caption of the
''' current docked child.
''' </summary>
Public Class MyFormCollection
    Inherits CollectionBase

    ''' <summary>
    ''' The MDI parent form, assigned through SetMDIForm rather than by the constructor.
    ''' </summary>
    Public AppMDIForm As Form
    Public AppToolStrip As ToolStrip

    ''' <summary>
    ''' Optional; each use checks it for Nothing before writing its fifth panel (index 4).
    ''' </summary>
    Public AppStatusBar As StatusBar

    ''' <summary>
    ''' Created in the constructor so that Show can record forms without a null check.
    ''' </summary>
    Public RecentItems As clsRecentItems

    ''' <summary>
    ''' Stores the MDI parent and gives the MdiClient area, the control that hosts child windows, a
    ''' fixed RGB background; other controls on the form keep their colours.
    ''' </summary>
    Public Sub SetMDIForm(ByVal frmMDI As Form)
        Dim oControl As Control

        AppMDIForm = frmMDI

        For Each oControl In frmMDI.Controls
            If TypeOf oControl Is MdiClient Then
                oControl.BackColor = Color.FromArgb(179, 200, 232)
            End If
        Next

    End Sub

    Public Sub New()
        MyBase.New()
        RecentItems = New clsRecentItems
    End Sub

    ''' <summary>
    ''' A form whose Name matches a listed form is not added, but it is still shown, so name lookups
    ''' keep returning the earlier form. With a parent, a borderless child fills it and a bordered
    ''' one is centred. Errors, such as frm being Nothing, are logged at Medium level and not
    ''' rethrown.
    ''' </summary>
    Public Sub Add(ByVal frm As Form, ByVal frmParent As Form)

        Try

            If IsLoaded(frm.Name) = False Then
                List.Add(frm)
            End If

            If Not frmParent Is Nothing Then
                frm.MdiParent = frmParent
                If frm.FormBorderStyle = FormBorderStyle.None Then
                    frm.Dock = DockStyle.Fill
                Else
                    frm.StartPosition = FormStartPosition.CenterScreen
                End If
            End If

            frm.Show()

        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "MyFormCollection.Add", eErrorLevel.Medium)
        End Try

    End Sub

    ''' <summary>
    ''' Matches by reference, not by Name. A form that is not in the list is still closed. The
    ''' hourglass is cleared in Finally, so it is cleared even when closing throws.
    ''' </summary>
    Public Sub Remove(ByVal frm As Form)
        Dim iCount As Integer
        Dim frmTemp As Form
        Dim blnFound As Boolean = False
        Dim ex As Exception

        Try

            Call SystemFunctions.Hourglass(True)

            '27/01/09
            If Not AppStatusBar Is Nothing Then AppStatusBar.Panels(4).Text = ""

            ' The loop exits straight after the removal, so the index shift caused by List.Remove
            ' never affects it.
            For iCount = 0 To List.Count - 1
                frmTemp = CType(List(iCount), Form)

                If frmTemp Is frm Then
                    List.Remove(frmTemp)
                    blnFound = True

                    frmTemp.Close()

                    Exit For
                End If
            Next iCount

            If blnFound = False Then frm.Close()


        Catch ex
            ErrLog.WriteToErrLog(ex, "clsForms Remove " & frm.Name, eErrorLevel.Low)
        Finally
            Call SystemFunctions.Hourglass(False)
        End Try

    End Sub

    ''' <summary>
    ''' Closes and disposes every listed form that is not an MDI container, so the MDI parent stays
    ''' listed.
    ''' </summary>
    Public Sub CloseAll()
        Dim iCount As Integer
        Dim frmTemp As Form

        Call SystemFunctions.Hourglass(True)

        Try

            '27/01/09
            If Not AppStatusBar Is Nothing Then AppStatusBar.Panels(4).Text = ""

' The For bound is fixed when the loop starts, so after each removal the scan restarts at index 0.
' Example: [MDI, A, B] removes A and restarts, removes B and restarts, then makes a full pass that
' finds only MDI and ends.
Again:

            For iCount = 0 To List.Count - 1
                frmTemp = DirectCast(List(iCount), Form)

                If frmTemp.IsMdiContainer = False Then
                    List.Remove(frmTemp)
                    frmTemp.Close()
                    frmTemp.Dispose()

                    GoTo Again
                End If

            Next iCount

        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "clsForms CloseAll", eErrorLevel.Low)
        End Try

        Call SystemFunctions.Hourglass(False)

    End Sub

    ''' <summary>
    ''' Linear search that stops at the first form with this Name; an empty list gives False.
    ''' </summary>
    Public Function IsLoaded(ByVal frm As String) As Boolean
        Dim frmForm As Form
        Dim iIndex As Integer

        IsLoaded = False


        For iIndex = 0 To List.Count - 1
            frmForm = DirectCast(List(iIndex), Form)

            If frmForm.Name = frm Then
                IsLoaded = True
                Exit For
            End If
        Next

    End Function

    ''' <summary>
    ''' Same search as IsLoaded, but returns the first matching form, or Nothing.
    ''' </summary>
    Public Function GetLoadedForm(ByVal frm As String) As Form
        Dim frmForm As Form
        Dim iIndex As Integer

        GetLoadedForm = Nothing

        For iIndex = 0 To List.Count - 1
            frmForm = DirectCast(List(iIndex), Form)

            If frmForm.Name = frm Then
                GetLoadedForm = frmForm
                Exit For
            End If
        Next

    End Function

    ''' <summary>
    ''' If no listed form has Name frmName, Show creates one from a type with that simple name;
    ''' otherwise it focuses every listed form with that Name. The type comes from AppPath plus
    ''' SubClass and ".dll" when SubClass is given. Without SubClass it comes from AppExe plus
    ''' ".exe", or from a default executable when AppExe is empty.
    ''' </summary>
    Public Sub Show(ByVal frmName As String, ByVal MdiChild As Boolean, Optional ByVal SubClass As String = "", Optional ByVal AppExe As String = "")
        Dim oAsm As Reflection.Assembly = Nothing
        Dim tiItem As Type
        Dim tiArray() As Type
        Dim sDLLName As String
        Dim ex As Exception
        Dim exTemp As Exception
        Dim frmForm As Form
        Dim iIndex As Integer

        If (IsLoaded(frmName) = False) Then

            If SubClass <> "" Then

                Try

                    'Check for subclass
                    sDLLName = AppPath & SubClass & ".dll"

                    ' A missing DLL shows a message, is logged at High level and returns without
                    ' creating a form.
                    If System.IO.File.Exists(sDLLName) Then
                        oAsm = Reflection.Assembly.LoadFrom(AppPath & SubClass & ".dll")
                    Else
                        MsgBox(myCaptions.ReadCaption("MSG_0010") & " " & SubClass, MsgBoxStyle.Critical, Nothing)
                        ErrLog.WriteToErrLog(Nothing, "FormsCollection.Show SubClass", eErrorLevel.High, sDLLName & " not found!")
                        Exit Sub
                    End If

                Catch ex
                    ErrLog.WriteToErrLog(ex, "FormsCollection.Show SubClass", eErrorLevel.Low)
                    Exit Sub
                End Try

            Else

                If AppExe = "" Then
                    AppExe = "ProduceManager.exe"
                Else
                    AppExe = AppExe & ".exe"
                End If

                ' This load has no Try of its own, so a failure here propagates to the caller.
                oAsm = Reflection.Assembly.LoadFrom(AppPath & AppExe)

            End If

            'Work through each class in the library
            tiArray = oAsm.GetTypes()
            For Each tiItem In tiArray
                ' Types are matched on Name without namespace, but CreateInstance uses FullName.
                ' If creating or showing throws, the Catch logs it and the loop goes on to the
                ' next type with the same name. Exit For stops at the first success.
                If tiItem.Name = frmName Then
                    Try

                        Dim frmNewForm As Form = New Form
                        frmNewForm = oAsm.CreateInstance(tiItem.FullName)

                        ' The form is listed before any caption lookup or Show, so IsLoaded
                        ' already counts it.
                        List.Add(frmNewForm)

                        If blnDebug Then GetTextValues(frmNewForm)

                        ' RecentItems receives the caption before LookupFormCaptions can replace
                        ' it.
                        RecentItems.AddForm(frmName, MdiChild, frmNewForm.Text, SubClass)

                        'Look up alternate captions
                        Call myCaptions.LookupFormCaptions(SubClass, frmNewForm)

                        If MdiChild Then

                            frmNewForm.MdiParent = Forms.AppMDIForm
                            ' A borderless child fills the MDI client, and its caption is copied
                            ' to the status bar.
                            If frmNewForm.FormBorderStyle = FormBorderStyle.None Then
                                frmNewForm.Dock = DockStyle.Fill

                                '27/01/09 - Add form details
                                If Not AppStatusBar Is Nothing Then AppStatusBar.Panels(4).Text = frmNewForm.Text

                            Else
                                frmNewForm.StartPosition = FormStartPosition.CenterScreen
                            End If
                            frmNewForm.Show()

                        Else
                            ' A form that is not an MDI child blocks here until the user closes
                            ' it.
                            frmNewForm.ShowDialog()
                        End If

                        Exit For

                    Catch exTemp
                        ErrLog.WriteToErrLog(exTemp, "FormsCollection.Show", eErrorLevel.High)
                    End Try
                End If
            Next


        Else
            ' Focuses every listed form with the name, not just the first.
            For iIndex = 0 To List.Count - 1
                frmForm = DirectCast(List(iIndex), Form)

                If frmForm.Name = frmName Then
                    frmForm.Focus()
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Walks the control tree depth-first, descending into each control that has children.
    ''' </summary>
    Private Sub GetTextValues(ByVal con As Object)
        Dim ctl As Control

        For Each ctl In con.Controls
            If ctl.Controls.Count > 0 Then
                GetTextValues(ctl)
            ElseIf ctl.Text <> vbNullString Then
                'Do nothing
            End If
        Next ctl
    End Sub

End Class
