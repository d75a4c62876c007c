Imports System.Reflection
Imports Mono.Data.Sqlite
Imports Outlook = Microsoft.Office.Interop.Outlook

' The add-in keeps its state in shared places (Globals.ThisAddIn, the registry, the settings of
' the stand-ins), so the tests run one after the other.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A sample database made from the schema and the sample data that ship with the add-in, and the
''' folders that the Outlook and Excel stand-ins write to.
''' </summary>
Public Module Sample

    Public ReadOnly Property Folder As String
        Get
            Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "addresskit-tests")
            Directory.CreateDirectory(path)
            Return path
        End Get
    End Property

    Public ReadOnly Property MailFolder As String = IO.Path.Combine(Folder, "mail")
    Public ReadOnly Property ExcelFolder As String = IO.Path.Combine(Folder, "excel")

    Private Function SourceFile(ByVal name As String) As String
        Dim dir As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While Not File.Exists(IO.Path.Combine(dir.FullName, "src", "Datenbank", name))
            dir = dir.Parent
        End While
        Return IO.Path.Combine(dir.FullName, "src", "Datenbank", name)
    End Function

    ''' <summary>A new database file with the sample data, and empty mail and Excel folders.</summary>
    Public Function NewDatabase() As String
        Dim file As String = IO.Path.Combine(Folder, "AddressKit_Test_db.accdb")
        If IO.File.Exists(file) Then IO.File.Delete(file)
        For Each folderPath In {MailFolder, ExcelFolder}
            If Directory.Exists(folderPath) Then Directory.Delete(folderPath, True)
        Next
        Environment.SetEnvironmentVariable("OUTLOOK_MAIL_FOLDER", MailFolder)
        Environment.SetEnvironmentVariable("EXCEL_FOLDER", ExcelFolder)
        Environment.SetEnvironmentVariable("OUTLOOK_ACCOUNT", "ich@test.example")
        Execute(file, IO.File.ReadAllText(SourceFile("AddressKit.sql")) & IO.File.ReadAllText(SourceFile("Beispieldaten.sql")))
        Return file
    End Function

    Public Sub Execute(ByVal database As String, ByVal sql As String)
        Using cn As New SqliteConnection("Data Source=" & database)
            cn.Open()
            Using cmd As New SqliteCommand(sql, cn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Public Function Query(ByVal database As String, ByVal sql As String) As DataTable
        Dim table As New DataTable
        Using cn As New SqliteConnection("Data Source=" & database)
            cn.Open()
            Using cmd As New SqliteCommand(sql, cn)
                Using reader = cmd.ExecuteReader()
                    table.Load(reader)
                End Using
            End Using
        End Using
        Return table
    End Function

    ''' <summary>The mails that the Outlook stand-in sent: To, Subject and the body text.</summary>
    Public Function SentMails() As List(Of String())
        Dim mails As New List(Of String())
        If Not Directory.Exists(MailFolder) Then Return mails
        For Each file In Directory.GetFiles(MailFolder, "*.eml").OrderBy(Function(f) f)
            Dim lines As String() = IO.File.ReadAllLines(file)
            mails.Add({lines(0).Substring(4), lines(1).Substring(9), String.Join(vbLf, lines.Skip(3))})
        Next
        Return mails
    End Function

    ''' <summary>The rows of a sheet that the Excel stand-in wrote, cells split at tabs.</summary>
    Public Function SheetRows(ByVal sheetName As String) As List(Of String())
        Dim file As String = Directory.GetFiles(ExcelFolder, "* - " & sheetName & ".tsv").OrderBy(Function(f) IO.File.GetLastWriteTime(f)).Last()
        Return IO.File.ReadAllLines(file).Select(Function(l) l.Split(CChar(vbTab))).ToList()
    End Function

End Module

''' <summary>
''' Starts the add-in as the host does, once, and opens compose windows for new mails.
''' </summary>
Public Module Host

    Private _outlook As Outlook.Application

    Public ReadOnly Property Outlook As Outlook.Application
        Get
            If _outlook Is Nothing Then
                _outlook = New Outlook.Application
                Dim addIn = CType(Activator.CreateInstance(GetType(ThisAddIn).Assembly.GetType("AddressKit_Outlook.ThisAddIn")), Microsoft.Office.Tools.Outlook.OutlookAddInBase)
                addIn.Start(_outlook)
            End If
            Return _outlook
        End Get
    End Property

    ''' <summary>A new mail in a compose window; returns the window's AddressKit command bar.</summary>
    Public Function Compose(ByVal [to] As String, ByVal subject As String, ByVal body As String, ByRef mail As Outlook.MailItem) As Microsoft.Office.Core.CommandBar
        mail = CType(Host.Outlook.CreateItem(Microsoft.Office.Interop.Outlook.OlItemType.olMailItem), Outlook.MailItem)
        mail.To = [to]
        mail.Subject = subject
        mail.Body = body
        mail.Display()
        Return Host.Outlook.ActiveInspector().CommandBars.Single(Function(b) b.Name = "AddressKit")
    End Function

    Public Sub Click(ByVal bar As Microsoft.Office.Core.CommandBar, ByVal caption As String)
        bar.Controls.Single(Function(c) c.Caption = caption).Execute()
    End Sub

End Module

''' <summary>
''' Drives modal windows: while an action runs, each window that opens is handed to the next step.
''' A message box is answered by setting its DialogResult.
''' </summary>
Public Module Ui

    Private failure As Exception

    Public Sub Drive(ByVal action As Action, ByVal ParamArray steps() As Action(Of Form))
        Dim queue As New Queue(Of Action(Of Form))(steps)
        Dim seen As New HashSet(Of Form)(Application.OpenForms.Cast(Of Form))
        failure = Nothing
        Dim started As DateTime = DateTime.Now
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                Dim open = Application.OpenForms.Cast(Of Form).Where(Function(f) f.Visible AndAlso Not seen.Contains(f)).ToList()
                If DateTime.Now - started > TimeSpan.FromSeconds(60) Then
                    failure = If(failure, New TimeoutException("Ein Fenster blieb offen."))
                    For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) Not seen.Contains(x) OrElse x.Modal).ToList()
                        f.Close()
                    Next
                    Return
                End If
                If open.Count = 0 Then Return
                Dim window As Form = open.Last()
                seen.Add(window)
                If queue.Count = 0 Then
                    failure = If(failure, New InvalidOperationException("Unerwartetes Fenster: " & window.Text & " " & MessageText(window)))
                    window.Close()
                    Return
                End If
                Dim stepAction As Action(Of Form) = queue.Dequeue()
                window.BeginInvoke(New MethodInvoker(
                    Sub()
                        Try
                            stepAction(window)
                        Catch ex As Exception
                            failure = If(failure, ex)
                            window.Close()
                        End Try
                    End Sub))
            End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Stop()
            timer.Dispose()
        End Try
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
        Assert.True(queue.Count = 0, queue.Count & " erwartete Fenster wurden nicht geöffnet.")
    End Sub

    ''' <summary>Runs a step on a window once the dialog has closed and the code that showed it has returned.</summary>
    Public Sub After(Of T As Form)(ByVal dialog As Form, ByVal window As T, ByVal action As Action(Of T))
        Dim timer As New Timer With {.Interval = 20}
        AddHandler timer.Tick,
            Sub()
                If Application.OpenForms.Cast(Of Form).Contains(dialog) Then Return
                timer.Stop()
                timer.Dispose()
                Try
                    action(window)
                Catch ex As Exception
                    failure = If(failure, ex)
                    window.Close()
                End Try
            End Sub
        timer.Start()
    End Sub

    ''' <summary>The text of a message box.</summary>
    Public Function MessageText(ByVal window As Form) As String
        Dim field As FieldInfo = window.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Return If(field Is Nothing, "", CStr(field.GetValue(window)))
    End Function

    ''' <summary>A step that checks a message box's text and answers it.</summary>
    Public Function Answer(ByVal expectedText As String, ByVal result As DialogResult) As Action(Of Form)
        Return Sub(window)
                   Assert.Contains(expectedText, MessageText(window))
                   window.DialogResult = result
               End Sub
    End Function

    ''' <summary>A control of a form by its name.</summary>
    Public Function Find(Of T As Control)(ByVal window As Control, ByVal name As String) As T
        Return CType(window.Controls.Find(name, True).Single(), T)
    End Function

End Module
