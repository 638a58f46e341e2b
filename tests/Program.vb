Imports System.Reflection
Imports PELVETIX

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the installer under Xvfb as a user would: the simulator stand-in from stubs/, the main
''' form as the program starts it, and a timer that answers its message boxes and the first-run
''' folder question. HOME is the test home that tests.runsettings sets.
''' </summary>
Friend Class Program
    Implements IDisposable

    Friend Shared ReadOnly Home As String = Environment.GetEnvironmentVariable("HOME")
    Friend Shared ReadOnly DormelinDir As String = Path.Combine(Home, "dormelin", "DORMELIN")
    Friend Const FSX As FLIGHT_SIMULATORS = FLIGHT_SIMULATORS.FSX

    Friend Form As PELVETIX_Main
    ''' <summary>
    ''' The text of each message box shown, in order.
    ''' </summary>
    Friend Messages As New List(Of String)
    ''' <summary>
    ''' The answer to each Yes/No question, Yes when empty.
    ''' </summary>
    Friend Answers As New Queue(Of DialogResult)
    ''' <summary>
    ''' What is typed in the first-run folder panel, one entry per time it shows it.
    ''' </summary>
    Friend FolderChoices As New Queue(Of String)
    Private WithEvents myTimer As New Timer With {.Interval = 50}
    Private WithEvents myFolderTimer As New Timer With {.Interval = 50}

    ''' <summary>
    ''' A clean machine with the stand-in of the simulators named, then the program's start.
    ''' </summary>
    Friend Sub New(ParamArray simulators() As String)
        If Path.GetFileName(Home) <> "pelvetix_test_home" Then Throw New InvalidOperationException("Run the tests with tests.runsettings.")
        For Each myDir As String In {".config", "simulators", "dormelin", "packages"}
            If Directory.Exists(Path.Combine(Home, myDir)) Then Directory.Delete(Path.Combine(Home, myDir), True)
        Next
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("SOFTWARE\DORMELIN\DORMELIN installer", False)
        If simulators.Length > 0 Then
            Dim myStub As String = Path.Combine(RepoRoot, "stubs", "simulator.sh")
            Process.Start("bash", """" & myStub & """ " & String.Join(" ", simulators)).WaitForExit()
        End If
        Directory.CreateDirectory(Path.Combine(Home, "packages"))
        myTimer.Start()
        myFolderTimer.Start()
    End Sub

    Friend Shared ReadOnly Property RepoRoot As String
        Get
            Dim myDir As String = AppDomain.CurrentDomain.BaseDirectory
            While Not Directory.Exists(Path.Combine(myDir, "stubs"))
                myDir = Path.GetDirectoryName(myDir.TrimEnd("/"c))
            End While
            Return myDir
        End Get
    End Property

    ''' <summary>
    ''' Opens the main window and waits until Init has shown the package list, or the window is
    ''' gone.
    ''' </summary>
    Friend Function Start() As PELVETIX_Main
        Form = New PELVETIX_Main
        Form.Show()
        Pump(Function() Form.IsDisposed OrElse State = "ShowPackages")
        Return Form
    End Function

    ''' <summary>
    ''' The program started on a clean machine with DormelinDir chosen as the DORMELIN folder.
    ''' </summary>
    Friend Shared Function Started(ParamArray simulators() As String) As Program
        Dim myProgram As New Program(simulators)
        myProgram.FolderChoices.Enqueue(DormelinDir)
        myProgram.Start()
        myProgram.Messages.Clear()
        Return myProgram
    End Function

    Friend ReadOnly Property State As String
        Get
            Return Field("myState").ToString
        End Get
    End Property

    Friend Shared Sub Pump(ByVal done As Func(Of Boolean))
        Dim myEnd As Date = Now.AddSeconds(30)
        While Not done()
            If Now > myEnd Then Throw New TimeoutException
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    Friend Function Field(ByVal name As String) As Object
        Dim myField As FieldInfo = GetType(PELVETIX_Main).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance)
        If myField Is Nothing Then Return GetType(PELVETIX_Main).GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Form)
        Return myField.GetValue(Form)
    End Function

    ''' <summary>
    ''' Calls a private member of the main window, as its own event handlers do.
    ''' </summary>
    Friend Function Run(ByVal name As String, ParamArray args() As Object) As Object
        Try
            Return GetType(PELVETIX_Main).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Form, args)
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Function

    Friend Function Packages() As List(Of DORMELIN_scenery_package)
        Return CType(Field("myPackages"), Collection).Cast(Of DORMELIN_scenery_package).ToList
    End Function

    Friend Function Control(Of T As Windows.Forms.Control)(ByVal name As String) As T
        Return CType(Field(name), T)
    End Function

    Private Sub myTimer_Tick(sender As Object, e As EventArgs) Handles myTimer.Tick
        For Each myForm As Form In Application.OpenForms.Cast(Of Form).ToArray
            If myForm.GetType.Name = "MessageBoxForm" Then
                Messages.Add(CStr(myForm.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(myForm)))
                myForm.DialogResult = If(Answers.Count > 0, Answers.Dequeue, DialogResult.Yes)
            End If
        Next
    End Sub

    Private Sub myFolderTimer_Tick(sender As Object, e As EventArgs) Handles myFolderTimer.Tick
        If Form IsNot Nothing AndAlso Not Form.IsDisposed AndAlso FolderChoices.Count > 0 AndAlso
            Control(Of Panel)("Panel_dormelin_directory").Visible Then
            Control(Of TextBox)("TextBox_dormelin_directory").Text = FolderChoices.Dequeue
            Control(Of Button)("Button_select_dormelin_directory").PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Builds a package file as the package builder does: each "folder\file" is written under
    ''' InstallPath\DestDir, listed, and packed by savePackage into cabinets beside the .nl2.
    ''' </summary>
    Friend Shared Function MakePackage(ByVal fileName As String, ByVal name As String, ByVal title As String,
                                       ByVal destDir As String, ParamArray files() As String) As DORMELIN_scenery_package
        Dim myPackage As New DORMELIN_scenery_package
        myPackage.Name = name
        myPackage.Title = title
        myPackage.Comment = "Test package " & name
        myPackage.DestDir = destDir
        myPackage.InstallPath = Path.Combine(Home, "packages", "build")
        myPackage.Bmp = New Drawing.Bitmap(120, 80)
        Dim myFolders As Collection = CType(GetType(DORMELIN_scenery_package).GetField("myFolders", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(myPackage), Collection)
        For Each myFile As String In files
            Dim myFolderPath As String = myFile.Substring(0, Math.Max(0, myFile.LastIndexOf("\")))
            Dim myFolder As DORMELIN_folder = myFolders.Cast(Of DORMELIN_folder).FirstOrDefault(Function(f) f.Path = myFolderPath)
            If myFolder Is Nothing Then
                myFolder = New DORMELIN_folder With {.Path = myFolderPath}
                myFolders.Add(myFolder)
            End If
            myFolder.Files.Add(New DORMELIN_file With {.FileName = Path.GetFileName(myFile.Replace("\", "/"))})
            Dim mySource As String = Path.Combine(myPackage.InstallPath, destDir, myFile.Replace("\", "/"))
            Directory.CreateDirectory(Path.GetDirectoryName(mySource))
            File.WriteAllText(mySource, "content of " & myFile)
        Next
        Directory.CreateDirectory(Path.GetDirectoryName(fileName))
        myPackage.savePackage(fileName, True, 0)
        Return myPackage
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        myTimer.Dispose()
        myFolderTimer.Dispose()
        If Form IsNot Nothing Then
            CType(Field("myLog"), Form).Dispose()
            Form.Dispose()
        End If
    End Sub
End Class
