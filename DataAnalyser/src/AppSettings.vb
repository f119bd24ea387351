''' <summary>
''' Keeps application options as title/value pairs in the first table of a DataSet, which is loaded
''' from and saved to AppSettings.xml in the application folder. The constructor builds that path
''' from AppPath, so AppPath must be set before an instance is made. If the file is missing,
''' CreateSettings writes a new one holding a single Server option asked of the user, and the
''' constructor then reads the file into Options. The default indexer finds or adds rows in memory
''' only; nothing reaches the file until SaveNow or Close writes it.
''' </summary>
Public Class AppSettings

    Dim sXmlFile As String
    ''' <summary>
    ''' Row and index shared by the indexer's getter and setter as their loop variables, so they
    ''' hold whatever the last lookup left.
    ''' </summary>
    Dim rowOption As System.Data.DataRow
    Dim iRow As Long
    Public Options As New System.Data.DataSet

    Public Sub CreateSettings()
        'Create a new settings file
        Dim column As System.Data.DataColumn
        Dim ImporterSettings As New System.Data.DataSet("ImporterSettings")
        ' This local table shadows the Options field; only the file written below keeps it, and
        ' the constructor reads it back from there.
        Dim Options As New System.Data.DataTable("Options")

        Try
            ImporterSettings.Tables.Add(Options)

            column = New System.Data.DataColumn("OptionTitle")
            ImporterSettings.Tables(0).Columns.Add(column)

            column = New System.Data.DataColumn("OptionValue")
            ImporterSettings.Tables(0).Columns.Add(column)

            'add in some defaults
            rowOption = ImporterSettings.Tables(0).NewRow()
            rowOption("OptionTitle") = "Server"
            Dim pServer As String
            'ask for the server
            Do
                ' Cancel returns an empty string, so the prompt repeats until some text is given;
                ' the answer is stored upper-cased.
                pServer = UCase(InputBox(myCaptions.ReadCaption(25), MyApp, "(Local)"))
            Loop While pServer = ""
            rowOption("OptionValue") = pServer
            ImporterSettings.Tables(0).Rows.Add(rowOption)

            ImporterSettings.WriteXml(sXmlFile)

        Catch ex As Exception
            ' A failure before the write leaves no file, so the ReadXml call in the constructor
            ' then throws to whoever created the object.
            MsgBox(myCaptions.ReadCaption("Err_CreateSettings"), MsgBoxStyle.Critical, MyApp)
            WriteToErrLog(ex, "AppSettings CreateSettings")
        End Try


    End Sub

    Public Sub New()
        'read in the settings
        Dim bNew As Boolean = False
        sXmlFile = AppPath & "AppSettings.xml"
        If Not IO.File.Exists(Me.sXmlFile) Then
            'create defaults
            CreateSettings()
            bNew = True
        End If

        Options.ReadXml(Me.sXmlFile)

    End Sub

    Public Sub Close()
        Options.WriteXml(sXmlFile, System.Data.XmlWriteMode.IgnoreSchema)
        Finalize()
    End Sub

    Public Sub SaveNow()
        Options.WriteXml(sXmlFile)
    End Sub

    Default Property OptionValue(ByVal sOptionTitle As String) As String
        Get
            Dim sReturn As String = ""

            ' Linear scan matching column 0 against the title; the first match wins, and an
            ' unknown title gives an empty string.
            For iRow = 0 To Options.Tables(0).Rows.Count - 1
                rowOption = Options.Tables(0).Rows(iRow)
                If rowOption(0) = sOptionTitle Then
                    sReturn = "" & rowOption(1)
                    Exit For
                End If
            Next

            Return sReturn
        End Get
        Set(ByVal Value As String)
            'store it in the dataset
            Dim bFound As Boolean = False

            For iRow = 0 To Options.Tables(0).Rows.Count - 1
                rowOption = Options.Tables(0).Rows(iRow)
                If rowOption(0) = sOptionTitle Then
                    rowOption(1) = Value
                    rowOption.AcceptChanges()
                    bFound = True
                    Exit For
                End If
            Next
            'not seen before
            If bFound = False Then
                ' A title not yet stored is appended as a new row, so the next read of that title
                ' finds it.
                rowOption = Options.Tables(0).NewRow()
                rowOption("OptionTitle") = sOptionTitle
                rowOption("OptionValue") = Value
                Options.Tables(0).Rows.Add(rowOption)
            End If

        End Set


    End Property

    ''' <summary>The same option as OptionValue.</summary>
    Property Item(ByVal sOptionTitle As String) As String
        Get
            Return OptionValue(sOptionTitle)
        End Get
        Set(ByVal Value As String)
            OptionValue(sOptionTitle) = Value
        End Set
    End Property

End Class
